Partial Public Class frmAboutImpact
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAboutImpact))
        Me.ImageTab = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageListWizard = New System.Windows.Forms.ImageList(Me.components)
        Me.UiChkNewViewWizard = New DevExpress.XtraEditors.CheckEdit()
        Me.ImageListPlusONOFF = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.uiBtnCancel = New System.Windows.Forms.Button()
        Me.uiBtnOK = New System.Windows.Forms.Button()
        Me.lblImpactVersion = New System.Windows.Forms.Label()
        Me.uiBtnApply = New System.Windows.Forms.Button()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.pnlBottom = New DevExpress.XtraEditors.PanelControl()
        Me.imgButtons = New System.Windows.Forms.ImageList(Me.components)
        Me.lnkLoadedAssemblies = New System.Windows.Forms.LinkLabel()
        Me.uiBtnAdminPanel = New DevExpress.XtraEditors.DropDownButton()
        Me.ImageDiagnostics = New System.Windows.Forms.ImageList(Me.components)
        Me.UiChkSeriesMaster = New DevExpress.XtraEditors.CheckEdit()
        Me.UiChkSeriesMasterDocument = New DevExpress.XtraEditors.CheckEdit()
        Me.cboFieldsOppOptions = New System.Windows.Forms.ComboBox()
        Me.cboRememberView = New System.Windows.Forms.ComboBox()
        Me.radStartupSelected = New System.Windows.Forms.RadioButton()
        Me.radStartupLast = New System.Windows.Forms.RadioButton()
        Me.radStartupNone = New System.Windows.Forms.RadioButton()
        Me.cboReportViewStyle = New System.Windows.Forms.ComboBox()
        Me.UiChkUseCategory = New DevExpress.XtraEditors.CheckEdit()
        Me.UiChkbxPhoneButtonSwitch = New DevExpress.XtraEditors.CheckEdit()
        Me.UiChkBigEasySwitch = New DevExpress.XtraEditors.CheckEdit()
        Me.UiChkbxEmailButtonSwitch = New DevExpress.XtraEditors.CheckEdit()
        Me.uiChkOnlyActiveUsers = New DevExpress.XtraEditors.CheckEdit()
        Me.uiChkAlwaysStartupOnToday = New DevExpress.XtraEditors.CheckEdit()
        Me.uitbarTimerInterval = New Janus.Windows.EditControls.UITrackBar()
        Me.chkAutoRefresh = New DevExpress.XtraEditors.CheckEdit()
        Me.lblTimerInterval = New System.Windows.Forms.Label()
        Me.pnlViewNames = New System.Windows.Forms.Panel()
        Me.txtSearchName = New System.Windows.Forms.TextBox()
        Me.txtDashboardName = New System.Windows.Forms.TextBox()
        Me.txtReportname = New System.Windows.Forms.TextBox()
        Me.txtCalendarName = New System.Windows.Forms.TextBox()
        Me.btnImage9 = New DevExpress.XtraEditors.DropDownButton()
        Me.ImageListNav = New System.Windows.Forms.ImageList(Me.components)
        Me.btnImage8 = New DevExpress.XtraEditors.DropDownButton()
        Me.txtActivityName = New System.Windows.Forms.TextBox()
        Me.btnImage7 = New DevExpress.XtraEditors.DropDownButton()
        Me.txtGroupName = New System.Windows.Forms.TextBox()
        Me.btnImage6 = New DevExpress.XtraEditors.DropDownButton()
        Me.txtOpportunityName = New System.Windows.Forms.TextBox()
        Me.btnImage4 = New DevExpress.XtraEditors.DropDownButton()
        Me.btnImage5 = New DevExpress.XtraEditors.DropDownButton()
        Me.txtContactName = New System.Windows.Forms.TextBox()
        Me.txtCompanyName = New System.Windows.Forms.TextBox()
        Me.btnImage3 = New DevExpress.XtraEditors.DropDownButton()
        Me.btnImage2 = New DevExpress.XtraEditors.DropDownButton()
        Me.btnImage1 = New DevExpress.XtraEditors.DropDownButton()
        Me.UiChkbxCustomRenameViews = New DevExpress.XtraEditors.CheckEdit()
        Me.UiChkMathStripNonNumeric = New DevExpress.XtraEditors.CheckEdit()
        Me.GridEX_MathFunctions = New Janus.Windows.GridEX.GridEX()
        Me.chkProjectMasterSwitch = New DevExpress.XtraEditors.CheckEdit()
        Me.cboActivityAttachedTo = New System.Windows.Forms.ComboBox()
        Me.GridEXActivityTypesProjects = New Janus.Windows.GridEX.GridEX()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.GridEXActivityTypesEdit = New Janus.Windows.GridEX.GridEX()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.UiChkExtendedPickerForm = New DevExpress.XtraEditors.CheckEdit()
        Me.UiChkTrackActivityHistory = New DevExpress.XtraEditors.CheckEdit()
        Me.GridEXModules = New Janus.Windows.GridEX.GridEX()
        Me.txtNetWorkPathsGlobal = New System.Windows.Forms.TextBox()
        Me.uiChkSharePreferencesGlobal = New DevExpress.XtraEditors.CheckEdit()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.XtraTabControl1 = New DevExpress.XtraTab.XtraTabControl()
        Me.TabAbout = New DevExpress.XtraTab.XtraTabPage()
        Me.pnlHeader = New System.Windows.Forms.Panel()
        Me.lblProductNameBody = New System.Windows.Forms.Label()
        Me.lblServicePack = New System.Windows.Forms.Label()
        Me.lnkSupprotFiles = New System.Windows.Forms.LinkLabel()
        Me.GroupControl3 = New DevExpress.XtraEditors.GroupControl()
        Me.uibtnInstallImpactDemoDB = New DevExpress.XtraEditors.DropDownButton()
        Me.uibtnDiagnosticsSettings = New DevExpress.XtraEditors.DropDownButton()
        Me.uibtnDiagnosticsRun = New DevExpress.XtraEditors.DropDownButton()
        Me.pnlRegistration = New DevExpress.XtraEditors.GroupControl()
        Me.lblSerialNumber = New System.Windows.Forms.Label()
        Me.lblemail = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblContact = New System.Windows.Forms.Label()
        Me.lnkRegistration = New System.Windows.Forms.LinkLabel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblServer = New System.Windows.Forms.Label()
        Me.lblOSVerions = New System.Windows.Forms.Label()
        Me.TabModules = New DevExpress.XtraTab.XtraTabPage()
        Me.btnModuleDesktop = New DevExpress.XtraEditors.DropDownButton()
        Me.btnModuleSettings = New DevExpress.XtraEditors.DropDownButton()
        Me.imgMenu = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlPreferenceOptions = New DevExpress.XtraEditors.GroupControl()
        Me.uiBtnSyncPackage = New DevExpress.XtraEditors.DropDownButton()
        Me.TabTables = New DevExpress.XtraTab.XtraTabPage()
        Me.GroupControl6 = New DevExpress.XtraEditors.GroupControl()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.uiBtnTableCreateImport = New DevExpress.XtraEditors.DropDownButton()
        Me.uiBtnTableCreateTemplate = New DevExpress.XtraEditors.DropDownButton()
        Me.uiBtnTableCreate = New DevExpress.XtraEditors.DropDownButton()
        Me.btnTablesDesktop = New DevExpress.XtraEditors.DropDownButton()
        Me.btnTableSettings = New DevExpress.XtraEditors.DropDownButton()
        Me.GridEXCustomTables = New Janus.Windows.GridEX.GridEX()
        Me.pnlTablesUserInterface = New DevExpress.XtraEditors.GroupControl()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.uiBtnManageTable = New DevExpress.XtraEditors.DropDownButton()
        Me.pnlAddingRecords = New DevExpress.XtraEditors.GroupControl()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cboAttachContact = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboAttachCompany = New System.Windows.Forms.ComboBox()
        Me.pnlTablesEditOption = New DevExpress.XtraEditors.GroupControl()
        Me.cboEditDetails = New System.Windows.Forms.ComboBox()
        Me.cboEditListViewOpen = New System.Windows.Forms.ComboBox()
        Me.TabActivities = New DevExpress.XtraTab.XtraTabPage()
        Me.GroupControl9 = New DevExpress.XtraEditors.GroupControl()
        Me.lblActivityCalcCustom = New System.Windows.Forms.Label()
        Me.LinkLabel3 = New System.Windows.Forms.LinkLabel()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lstActitityCalcsCustom = New System.Windows.Forms.CheckedListBox()
        Me.GroupControl7 = New DevExpress.XtraEditors.GroupControl()
        Me.lstActitityCalcsDefault = New System.Windows.Forms.CheckedListBox()
        Me.lblActivityCalcDefault = New System.Windows.Forms.Label()
        Me.uiBtnAddDefaultFields = New DevExpress.XtraEditors.DropDownButton()
        Me.GroupControl2 = New DevExpress.XtraEditors.GroupControl()
        Me.pnlActivities = New DevExpress.XtraEditors.GroupControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.uiBtnActivityCalendarOptions = New DevExpress.XtraEditors.DropDownButton()
        Me.uiBtnActivityManage = New DevExpress.XtraEditors.DropDownButton()
        Me.uiBtnActivityEditLayout = New DevExpress.XtraEditors.DropDownButton()
        Me.uiBtnActivityUseEnhanced = New DevExpress.XtraEditors.DropDownButton()
        Me.TabTemplates = New DevExpress.XtraTab.XtraTabPage()
        Me.pnlProjects = New DevExpress.XtraEditors.GroupControl()
        Me.lstTemplates = New DevExpress.XtraEditors.ImageListBoxControl()
        Me.imgTemplateTypes = New System.Windows.Forms.ImageList(Me.components)
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.lblTemplateTypeDescription = New System.Windows.Forms.Label()
        Me.cboTemplateTypes = New DevExpress.XtraEditors.ImageComboBoxEdit()
        Me.uiBtnPreview = New System.Windows.Forms.Button()
        Me.uiBtnTemplateInstall = New DevExpress.XtraEditors.DropDownButton()
        Me.uiBtnDownload = New DevExpress.XtraEditors.DropDownButton()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TabMath = New DevExpress.XtraTab.XtraTabPage()
        Me.GroupControl8 = New DevExpress.XtraEditors.GroupControl()
        Me.uiBtnSchedule = New Janus.Windows.EditControls.UIButton()
        Me.ImageListGeneric = New System.Windows.Forms.ImageList(Me.components)
        Me.chkIsScheduled = New DevExpress.XtraEditors.CheckEdit()
        Me.pnlMathOptions = New DevExpress.XtraEditors.GroupControl()
        Me.cboMathEntityType = New System.Windows.Forms.ComboBox()
        Me.UiBtnMathEdit = New DevExpress.XtraEditors.DropDownButton()
        Me.UiBtnMathColors = New DevExpress.XtraEditors.DropDownButton()
        Me.UiBtnMathNew = New DevExpress.XtraEditors.DropDownButton()
        Me.UiBtnMathDelete = New DevExpress.XtraEditors.DropDownButton()
        Me.TabNavBar = New DevExpress.XtraTab.XtraTabPage()
        Me.GroupControl4 = New DevExpress.XtraEditors.GroupControl()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.cboGeocodeDefault = New System.Windows.Forms.ComboBox()
        Me.cboRadiusDistanceType = New System.Windows.Forms.ComboBox()
        Me.GroupControl5 = New DevExpress.XtraEditors.GroupControl()
        Me.chkDetailTabsEnhanced = New DevExpress.XtraEditors.CheckEdit()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.chkNavBarEnhanced = New DevExpress.XtraEditors.CheckEdit()
        Me.pnlNavBarGeocoding = New DevExpress.XtraEditors.GroupControl()
        Me.btnGeocodeUpdateALL = New DevExpress.XtraEditors.DropDownButton()
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl()
        Me.cboGeocodeInstall = New System.Windows.Forms.ComboBox()
        Me.lblGeoCodeheader = New DevExpress.XtraEditors.LabelControl()
        Me.btnGeocodeAddFields = New DevExpress.XtraEditors.DropDownButton()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.btnGeocodeUpdate = New DevExpress.XtraEditors.DropDownButton()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TabOther = New DevExpress.XtraTab.XtraTabPage()
        Me.pnlAutoRefresh = New DevExpress.XtraEditors.GroupControl()
        Me.pnlReportListOptions = New DevExpress.XtraEditors.GroupControl()
        Me.cboRunReportMode = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.pnlMiscOptions = New DevExpress.XtraEditors.GroupControl()
        Me.UiChkbxCanUsersCustomizeColumnCaptions = New DevExpress.XtraEditors.CheckEdit()
        Me.UiChkTouchScroll = New DevExpress.XtraEditors.CheckEdit()
        Me.UiChkbxSpelling = New DevExpress.XtraEditors.CheckEdit()
        Me.pnlOpportunityOptions = New DevExpress.XtraEditors.GroupControl()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.txtProductName = New System.Windows.Forms.TextBox()
        Me.chkOpportunityEnhanceProductList = New DevExpress.XtraEditors.CheckEdit()
        Me.UiChkAttachCurrentContact = New DevExpress.XtraEditors.CheckEdit()
        Me.pnlCalendarAndTaskOptions = New DevExpress.XtraEditors.GroupControl()
        Me.uiChkRescheduleActivitiesOnTaskList = New DevExpress.XtraEditors.CheckEdit()
        Me.pnlStartUp = New DevExpress.XtraEditors.GroupControl()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.imgListBoxes = New System.Windows.Forms.ImageList(Me.components)
        Me.DefaultLookAndFeel1 = New DevExpress.LookAndFeel.DefaultLookAndFeel(Me.components)
        CType(Me.UiChkNewViewWizard.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBottom.SuspendLayout()
        CType(Me.UiChkSeriesMaster.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiChkSeriesMasterDocument.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiChkUseCategory.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiChkbxPhoneButtonSwitch.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiChkBigEasySwitch.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiChkbxEmailButtonSwitch.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiChkOnlyActiveUsers.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiChkAlwaysStartupOnToday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAutoRefresh.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlViewNames.SuspendLayout()
        CType(Me.UiChkbxCustomRenameViews.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiChkMathStripNonNumeric.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridEX_MathFunctions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkProjectMasterSwitch.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridEXActivityTypesProjects, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridEXActivityTypesEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiChkExtendedPickerForm.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiChkTrackActivityHistory.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridEXModules, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiChkSharePreferencesGlobal.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.XtraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabControl1.SuspendLayout()
        Me.TabAbout.SuspendLayout()
        Me.pnlHeader.SuspendLayout()
        CType(Me.GroupControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl3.SuspendLayout()
        CType(Me.pnlRegistration, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlRegistration.SuspendLayout()
        Me.TabModules.SuspendLayout()
        CType(Me.pnlPreferenceOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPreferenceOptions.SuspendLayout()
        Me.TabTables.SuspendLayout()
        CType(Me.GroupControl6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl6.SuspendLayout()
        CType(Me.GridEXCustomTables, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlTablesUserInterface, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTablesUserInterface.SuspendLayout()
        CType(Me.pnlAddingRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAddingRecords.SuspendLayout()
        CType(Me.pnlTablesEditOption, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTablesEditOption.SuspendLayout()
        Me.TabActivities.SuspendLayout()
        CType(Me.GroupControl9, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl9.SuspendLayout()
        CType(Me.GroupControl7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl7.SuspendLayout()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl2.SuspendLayout()
        CType(Me.pnlActivities, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlActivities.SuspendLayout()
        Me.TabTemplates.SuspendLayout()
        CType(Me.pnlProjects, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlProjects.SuspendLayout()
        CType(Me.lstTemplates, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTemplateTypes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabMath.SuspendLayout()
        CType(Me.GroupControl8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl8.SuspendLayout()
        CType(Me.chkIsScheduled.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlMathOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMathOptions.SuspendLayout()
        Me.TabNavBar.SuspendLayout()
        CType(Me.GroupControl4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl4.SuspendLayout()
        CType(Me.GroupControl5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl5.SuspendLayout()
        CType(Me.chkDetailTabsEnhanced.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNavBarEnhanced.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlNavBarGeocoding, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlNavBarGeocoding.SuspendLayout()
        Me.TabOther.SuspendLayout()
        CType(Me.pnlAutoRefresh, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAutoRefresh.SuspendLayout()
        CType(Me.pnlReportListOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlReportListOptions.SuspendLayout()
        CType(Me.pnlMiscOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMiscOptions.SuspendLayout()
        CType(Me.UiChkbxCanUsersCustomizeColumnCaptions.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiChkTouchScroll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiChkbxSpelling.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlOpportunityOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlOpportunityOptions.SuspendLayout()
        CType(Me.chkOpportunityEnhanceProductList.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiChkAttachCurrentContact.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlCalendarAndTaskOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCalendarAndTaskOptions.SuspendLayout()
        CType(Me.uiChkRescheduleActivitiesOnTaskList.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlStartUp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlStartUp.SuspendLayout()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageTab
        '
        Me.ImageTab.ImageStream = CType(resources.GetObject("ImageTab.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageTab.TransparentColor = System.Drawing.Color.Empty
        Me.ImageTab.Images.SetKeyName(0, "About_About.png")
        Me.ImageTab.Images.SetKeyName(1, "About_Modules.png")
        Me.ImageTab.Images.SetKeyName(2, "About_table.png")
        Me.ImageTab.Images.SetKeyName(3, "About_Activity.png")
        Me.ImageTab.Images.SetKeyName(4, "About_Project.png")
        Me.ImageTab.Images.SetKeyName(5, "About_Math.png")
        Me.ImageTab.Images.SetKeyName(6, "About_Misc.png")
        Me.ImageTab.Images.SetKeyName(7, "About_NavBar.png")
        '
        'ImageListWizard
        '
        Me.ImageListWizard.ImageStream = CType(resources.GetObject("ImageListWizard.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListWizard.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ImageListWizard.Images.SetKeyName(0, "wizard.bmp")
        '
        'UiChkNewViewWizard
        '
        Me.UiChkNewViewWizard.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UiChkNewViewWizard.Location = New System.Drawing.Point(18, 499)
        Me.UiChkNewViewWizard.Name = "UiChkNewViewWizard"
        Me.UiChkNewViewWizard.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.UiChkNewViewWizard.Properties.Appearance.Options.UseBackColor = True
        Me.UiChkNewViewWizard.Properties.Caption = "Hide the ""Impact Template"" navbar icon. "
        Me.UiChkNewViewWizard.Size = New System.Drawing.Size(223, 19)
        Me.UiChkNewViewWizard.TabIndex = 180
        '
        'ImageListPlusONOFF
        '
        Me.ImageListPlusONOFF.ImageStream = CType(resources.GetObject("ImageListPlusONOFF.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListPlusONOFF.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ImageListPlusONOFF.Images.SetKeyName(0, "Check_Off.png")
        Me.ImageListPlusONOFF.Images.SetKeyName(1, "Check_On.png")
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
        Me.ImageList2.Images.SetKeyName(15, "TaskListPlus32.bmp")
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCancel.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnCancel.Location = New System.Drawing.Point(773, 11)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(80, 29)
        Me.uiBtnCancel.TabIndex = 2
        Me.uiBtnCancel.Text = "Cancel"
        Me.uiBtnCancel.UseVisualStyleBackColor = False
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnOK.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnOK.Location = New System.Drawing.Point(601, 11)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(80, 29)
        Me.uiBtnOK.TabIndex = 0
        Me.uiBtnOK.Text = "OK"
        Me.uiBtnOK.UseVisualStyleBackColor = False
        '
        'lblImpactVersion
        '
        Me.lblImpactVersion.BackColor = System.Drawing.Color.Transparent
        Me.lblImpactVersion.Font = New System.Drawing.Font("Verdana", 14.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImpactVersion.ForeColor = System.Drawing.Color.Black
        Me.lblImpactVersion.Location = New System.Drawing.Point(64, 55)
        Me.lblImpactVersion.Name = "lblImpactVersion"
        Me.lblImpactVersion.Size = New System.Drawing.Size(554, 33)
        Me.lblImpactVersion.TabIndex = 109
        Me.lblImpactVersion.Text = "Version x.x.x.x"
        Me.lblImpactVersion.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'uiBtnApply
        '
        Me.uiBtnApply.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnApply.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtnApply.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnApply.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnApply.Location = New System.Drawing.Point(687, 11)
        Me.uiBtnApply.Name = "uiBtnApply"
        Me.uiBtnApply.Size = New System.Drawing.Size(80, 29)
        Me.uiBtnApply.TabIndex = 1
        Me.uiBtnApply.Text = "Apply"
        Me.uiBtnApply.UseVisualStyleBackColor = False
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(44, 484)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(167, 13)
        Me.LinkLabel1.TabIndex = 156
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Copyright Gallanex Computing, Inc."
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Visible = False
        '
        'pnlBottom
        '
        Me.pnlBottom.Controls.Add(Me.uiBtnCancel)
        Me.pnlBottom.Controls.Add(Me.uiBtnOK)
        Me.pnlBottom.Controls.Add(Me.uiBtnApply)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 556)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(868, 50)
        Me.pnlBottom.TabIndex = 198
        '
        'imgButtons
        '
        Me.imgButtons.ImageStream = CType(resources.GetObject("imgButtons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgButtons.TransparentColor = System.Drawing.Color.Magenta
        Me.imgButtons.Images.SetKeyName(0, "tb_New.png")
        Me.imgButtons.Images.SetKeyName(1, "tb_Edit.png")
        Me.imgButtons.Images.SetKeyName(2, "tb_Delete.png")
        Me.imgButtons.Images.SetKeyName(3, "tb_Duplicate.png")
        Me.imgButtons.Images.SetKeyName(4, "tb_checkMark.png")
        Me.imgButtons.Images.SetKeyName(5, "tb_lock_go.png")
        Me.imgButtons.Images.SetKeyName(6, "tb_Pivot.png")
        Me.imgButtons.Images.SetKeyName(7, "tb_Chart.png")
        Me.imgButtons.Images.SetKeyName(8, "tb_Ie.png")
        Me.imgButtons.Images.SetKeyName(9, "tb_project.png")
        Me.imgButtons.Images.SetKeyName(10, "tb_LM_Radius.png")
        Me.imgButtons.Images.SetKeyName(11, "tb_LM_Radius - Selected.png")
        Me.imgButtons.Images.SetKeyName(12, "download_cloud.png")
        Me.imgButtons.Images.SetKeyName(13, "tb_ViewList.png")
        Me.imgButtons.Images.SetKeyName(14, "calendar_edit.png")
        '
        'lnkLoadedAssemblies
        '
        Me.lnkLoadedAssemblies.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkLoadedAssemblies.AutoSize = True
        Me.lnkLoadedAssemblies.BackColor = System.Drawing.Color.Transparent
        Me.lnkLoadedAssemblies.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkLoadedAssemblies.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lnkLoadedAssemblies.Location = New System.Drawing.Point(580, 484)
        Me.lnkLoadedAssemblies.Name = "lnkLoadedAssemblies"
        Me.lnkLoadedAssemblies.Size = New System.Drawing.Size(112, 13)
        Me.lnkLoadedAssemblies.TabIndex = 163
        Me.lnkLoadedAssemblies.TabStop = True
        Me.lnkLoadedAssemblies.Text = "Plugin Information"
        '
        'uiBtnAdminPanel
        '
        Me.uiBtnAdminPanel.ImageIndex = 2
        Me.uiBtnAdminPanel.ImageList = Me.ImageDiagnostics
        Me.uiBtnAdminPanel.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.uiBtnAdminPanel.Location = New System.Drawing.Point(50, 42)
        Me.uiBtnAdminPanel.Name = "uiBtnAdminPanel"
        Me.uiBtnAdminPanel.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnAdminPanel.ShowArrowButton = False
        Me.uiBtnAdminPanel.Size = New System.Drawing.Size(206, 40)
        Me.uiBtnAdminPanel.TabIndex = 200
        Me.uiBtnAdminPanel.Text = "Open Administrator Panel"
        '
        'ImageDiagnostics
        '
        Me.ImageDiagnostics.ImageStream = CType(resources.GetObject("ImageDiagnostics.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageDiagnostics.TransparentColor = System.Drawing.Color.White
        Me.ImageDiagnostics.Images.SetKeyName(0, "InterfaceToolKit.bmp")
        Me.ImageDiagnostics.Images.SetKeyName(1, "database_refresh.png")
        Me.ImageDiagnostics.Images.SetKeyName(2, "group_key.png")
        Me.ImageDiagnostics.Images.SetKeyName(3, "database_gear.png")
        '
        'UiChkSeriesMaster
        '
        Me.UiChkSeriesMaster.Location = New System.Drawing.Point(20, 47)
        Me.UiChkSeriesMaster.Name = "UiChkSeriesMaster"
        Me.UiChkSeriesMaster.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.UiChkSeriesMaster.Properties.Appearance.Options.UseBackColor = True
        Me.UiChkSeriesMaster.Properties.Caption = "Auto increment the opportunity name field."
        Me.UiChkSeriesMaster.Size = New System.Drawing.Size(228, 19)
        Me.UiChkSeriesMaster.TabIndex = 1
        '
        'UiChkSeriesMasterDocument
        '
        Me.UiChkSeriesMasterDocument.Enabled = False
        Me.UiChkSeriesMasterDocument.Location = New System.Drawing.Point(20, 66)
        Me.UiChkSeriesMasterDocument.Name = "UiChkSeriesMasterDocument"
        Me.UiChkSeriesMasterDocument.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.UiChkSeriesMasterDocument.Properties.Appearance.Options.UseBackColor = True
        Me.UiChkSeriesMasterDocument.Properties.Caption = "Increment when creating a document"
        Me.UiChkSeriesMasterDocument.Size = New System.Drawing.Size(200, 19)
        Me.UiChkSeriesMasterDocument.TabIndex = 2
        '
        'cboFieldsOppOptions
        '
        Me.cboFieldsOppOptions.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFieldsOppOptions.DropDownWidth = 250
        Me.cboFieldsOppOptions.Enabled = False
        Me.cboFieldsOppOptions.FormattingEnabled = True
        Me.cboFieldsOppOptions.Location = New System.Drawing.Point(224, 65)
        Me.cboFieldsOppOptions.Name = "cboFieldsOppOptions"
        Me.cboFieldsOppOptions.Size = New System.Drawing.Size(101, 21)
        Me.cboFieldsOppOptions.TabIndex = 3
        '
        'cboRememberView
        '
        Me.cboRememberView.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRememberView.Location = New System.Drawing.Point(124, 66)
        Me.cboRememberView.Name = "cboRememberView"
        Me.cboRememberView.Size = New System.Drawing.Size(196, 21)
        Me.cboRememberView.TabIndex = 3
        '
        'radStartupSelected
        '
        Me.radStartupSelected.AutoSize = True
        Me.radStartupSelected.Location = New System.Drawing.Point(20, 67)
        Me.radStartupSelected.Name = "radStartupSelected"
        Me.radStartupSelected.Size = New System.Drawing.Size(87, 17)
        Me.radStartupSelected.TabIndex = 2
        Me.radStartupSelected.Text = "Always go to"
        Me.radStartupSelected.UseVisualStyleBackColor = True
        '
        'radStartupLast
        '
        Me.radStartupLast.AutoSize = True
        Me.radStartupLast.Location = New System.Drawing.Point(20, 46)
        Me.radStartupLast.Name = "radStartupLast"
        Me.radStartupLast.Size = New System.Drawing.Size(154, 17)
        Me.radStartupLast.TabIndex = 1
        Me.radStartupLast.Text = "Go to the last view opened"
        Me.radStartupLast.UseVisualStyleBackColor = True
        '
        'radStartupNone
        '
        Me.radStartupNone.AutoSize = True
        Me.radStartupNone.Checked = True
        Me.radStartupNone.Location = New System.Drawing.Point(20, 27)
        Me.radStartupNone.Name = "radStartupNone"
        Me.radStartupNone.Size = New System.Drawing.Size(178, 17)
        Me.radStartupNone.TabIndex = 0
        Me.radStartupNone.TabStop = True
        Me.radStartupNone.Text = "Go to ACT! default startup view"
        Me.radStartupNone.UseVisualStyleBackColor = True
        '
        'cboReportViewStyle
        '
        Me.cboReportViewStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboReportViewStyle.FormattingEnabled = True
        Me.cboReportViewStyle.Items.AddRange(New Object() {"Append reports to the bottom", "Replace the native reports view "})
        Me.cboReportViewStyle.Location = New System.Drawing.Point(121, 31)
        Me.cboReportViewStyle.Name = "cboReportViewStyle"
        Me.cboReportViewStyle.Size = New System.Drawing.Size(189, 21)
        Me.cboReportViewStyle.TabIndex = 0
        '
        'UiChkUseCategory
        '
        Me.UiChkUseCategory.Location = New System.Drawing.Point(20, 32)
        Me.UiChkUseCategory.Name = "UiChkUseCategory"
        Me.UiChkUseCategory.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.UiChkUseCategory.Properties.Appearance.Options.UseBackColor = True
        Me.UiChkUseCategory.Properties.Caption = "Group reports :"
        Me.UiChkUseCategory.Size = New System.Drawing.Size(100, 19)
        Me.UiChkUseCategory.TabIndex = 123
        '
        'UiChkbxPhoneButtonSwitch
        '
        Me.UiChkbxPhoneButtonSwitch.EditValue = True
        Me.UiChkbxPhoneButtonSwitch.Location = New System.Drawing.Point(20, 81)
        Me.UiChkbxPhoneButtonSwitch.Name = "UiChkbxPhoneButtonSwitch"
        Me.UiChkbxPhoneButtonSwitch.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.UiChkbxPhoneButtonSwitch.Properties.Appearance.Options.UseBackColor = True
        Me.UiChkbxPhoneButtonSwitch.Properties.Caption = "Add buttons to phone fields to access the record history form."
        Me.UiChkbxPhoneButtonSwitch.Size = New System.Drawing.Size(320, 19)
        Me.UiChkbxPhoneButtonSwitch.TabIndex = 2
        '
        'UiChkBigEasySwitch
        '
        Me.UiChkBigEasySwitch.Location = New System.Drawing.Point(20, 33)
        Me.UiChkBigEasySwitch.Name = "UiChkBigEasySwitch"
        Me.UiChkBigEasySwitch.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.UiChkBigEasySwitch.Properties.Appearance.Options.UseBackColor = True
        Me.UiChkBigEasySwitch.Properties.Caption = "Hide the ""Big Easy"" Toolbar at the top of ACT!"
        Me.UiChkBigEasySwitch.Size = New System.Drawing.Size(242, 19)
        Me.UiChkBigEasySwitch.TabIndex = 0
        '
        'UiChkbxEmailButtonSwitch
        '
        Me.UiChkbxEmailButtonSwitch.EditValue = True
        Me.UiChkbxEmailButtonSwitch.Location = New System.Drawing.Point(20, 57)
        Me.UiChkbxEmailButtonSwitch.Name = "UiChkbxEmailButtonSwitch"
        Me.UiChkbxEmailButtonSwitch.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.UiChkbxEmailButtonSwitch.Properties.Appearance.Options.UseBackColor = True
        Me.UiChkbxEmailButtonSwitch.Properties.Caption = "Add buttons to mail fields to access email templates."
        Me.UiChkbxEmailButtonSwitch.Size = New System.Drawing.Size(315, 19)
        Me.UiChkbxEmailButtonSwitch.TabIndex = 1
        '
        'uiChkOnlyActiveUsers
        '
        Me.uiChkOnlyActiveUsers.Location = New System.Drawing.Point(20, 45)
        Me.uiChkOnlyActiveUsers.Name = "uiChkOnlyActiveUsers"
        Me.uiChkOnlyActiveUsers.Properties.Caption = "Only display active users ( Hide Inactive)"
        Me.uiChkOnlyActiveUsers.Size = New System.Drawing.Size(237, 19)
        Me.uiChkOnlyActiveUsers.TabIndex = 2
        '
        'uiChkAlwaysStartupOnToday
        '
        Me.uiChkAlwaysStartupOnToday.Location = New System.Drawing.Point(20, 24)
        Me.uiChkAlwaysStartupOnToday.Name = "uiChkAlwaysStartupOnToday"
        Me.uiChkAlwaysStartupOnToday.Properties.Caption = "Always start up on Todays's date"
        Me.uiChkAlwaysStartupOnToday.Size = New System.Drawing.Size(186, 19)
        Me.uiChkAlwaysStartupOnToday.TabIndex = 0
        '
        'uitbarTimerInterval
        '
        Me.uitbarTimerInterval.BackColor = System.Drawing.Color.Transparent
        Me.uitbarTimerInterval.Location = New System.Drawing.Point(174, 37)
        Me.uitbarTimerInterval.Maximum = 30
        Me.uitbarTimerInterval.Name = "uitbarTimerInterval"
        Me.uitbarTimerInterval.Size = New System.Drawing.Size(150, 25)
        Me.uitbarTimerInterval.TabIndex = 1
        Me.uitbarTimerInterval.TickStyle = System.Windows.Forms.TickStyle.None
        Me.uitbarTimerInterval.Value = 15
        '
        'chkAutoRefresh
        '
        Me.chkAutoRefresh.Location = New System.Drawing.Point(20, 35)
        Me.chkAutoRefresh.Name = "chkAutoRefresh"
        Me.chkAutoRefresh.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkAutoRefresh.Properties.Appearance.Options.UseBackColor = True
        Me.chkAutoRefresh.Properties.Caption = "Auto Refresh Every "
        Me.chkAutoRefresh.Size = New System.Drawing.Size(132, 19)
        Me.chkAutoRefresh.TabIndex = 1
        '
        'lblTimerInterval
        '
        Me.lblTimerInterval.BackColor = System.Drawing.Color.Transparent
        Me.lblTimerInterval.ForeColor = System.Drawing.Color.Gray
        Me.lblTimerInterval.Location = New System.Drawing.Point(174, 27)
        Me.lblTimerInterval.Name = "lblTimerInterval"
        Me.lblTimerInterval.Size = New System.Drawing.Size(94, 11)
        Me.lblTimerInterval.TabIndex = 0
        Me.lblTimerInterval.Text = "15 Minutes"
        Me.lblTimerInterval.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlViewNames
        '
        Me.pnlViewNames.Controls.Add(Me.txtSearchName)
        Me.pnlViewNames.Controls.Add(Me.txtDashboardName)
        Me.pnlViewNames.Controls.Add(Me.txtReportname)
        Me.pnlViewNames.Controls.Add(Me.txtCalendarName)
        Me.pnlViewNames.Controls.Add(Me.btnImage9)
        Me.pnlViewNames.Controls.Add(Me.btnImage8)
        Me.pnlViewNames.Controls.Add(Me.txtActivityName)
        Me.pnlViewNames.Controls.Add(Me.btnImage7)
        Me.pnlViewNames.Controls.Add(Me.txtGroupName)
        Me.pnlViewNames.Controls.Add(Me.btnImage6)
        Me.pnlViewNames.Controls.Add(Me.txtOpportunityName)
        Me.pnlViewNames.Controls.Add(Me.btnImage4)
        Me.pnlViewNames.Controls.Add(Me.btnImage5)
        Me.pnlViewNames.Controls.Add(Me.txtContactName)
        Me.pnlViewNames.Controls.Add(Me.txtCompanyName)
        Me.pnlViewNames.Controls.Add(Me.btnImage3)
        Me.pnlViewNames.Controls.Add(Me.btnImage2)
        Me.pnlViewNames.Controls.Add(Me.btnImage1)
        Me.pnlViewNames.Enabled = False
        Me.pnlViewNames.Location = New System.Drawing.Point(42, 53)
        Me.pnlViewNames.Name = "pnlViewNames"
        Me.pnlViewNames.Size = New System.Drawing.Size(248, 218)
        Me.pnlViewNames.TabIndex = 127
        '
        'txtSearchName
        '
        Me.txtSearchName.Location = New System.Drawing.Point(174, 188)
        Me.txtSearchName.Name = "txtSearchName"
        Me.txtSearchName.Size = New System.Drawing.Size(69, 21)
        Me.txtSearchName.TabIndex = 225
        '
        'txtDashboardName
        '
        Me.txtDashboardName.Location = New System.Drawing.Point(5, 188)
        Me.txtDashboardName.Name = "txtDashboardName"
        Me.txtDashboardName.Size = New System.Drawing.Size(66, 21)
        Me.txtDashboardName.TabIndex = 224
        '
        'txtReportname
        '
        Me.txtReportname.Location = New System.Drawing.Point(90, 188)
        Me.txtReportname.Name = "txtReportname"
        Me.txtReportname.Size = New System.Drawing.Size(66, 21)
        Me.txtReportname.TabIndex = 226
        '
        'txtCalendarName
        '
        Me.txtCalendarName.Location = New System.Drawing.Point(90, 116)
        Me.txtCalendarName.Name = "txtCalendarName"
        Me.txtCalendarName.Size = New System.Drawing.Size(66, 21)
        Me.txtCalendarName.TabIndex = 223
        '
        'btnImage9
        '
        Me.btnImage9.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnImage9.Appearance.ForeColor = System.Drawing.Color.DimGray
        Me.btnImage9.Appearance.Options.UseBackColor = True
        Me.btnImage9.Appearance.Options.UseForeColor = True
        Me.btnImage9.ImageIndex = 7
        Me.btnImage9.ImageList = Me.ImageListNav
        Me.btnImage9.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnImage9.Location = New System.Drawing.Point(174, 148)
        Me.btnImage9.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnImage9.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnImage9.Name = "btnImage9"
        Me.btnImage9.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnImage9.ShowArrowButton = False
        Me.btnImage9.Size = New System.Drawing.Size(69, 57)
        Me.btnImage9.TabIndex = 222
        Me.btnImage9.Tag = "act-ui://com.act/application/menu/view/search"
        Me.btnImage9.Text = "Search"
        '
        'ImageListNav
        '
        Me.ImageListNav.ImageStream = CType(resources.GetObject("ImageListNav.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListNav.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListNav.Images.SetKeyName(0, "Nav_calendar.png")
        Me.ImageListNav.Images.SetKeyName(1, "Nav_Company.png")
        Me.ImageListNav.Images.SetKeyName(2, "Nav_Contact.png")
        Me.ImageListNav.Images.SetKeyName(3, "Nav_Dashboard.png")
        Me.ImageListNav.Images.SetKeyName(4, "Nav_group.png")
        Me.ImageListNav.Images.SetKeyName(5, "Nav_Opportunity.png")
        Me.ImageListNav.Images.SetKeyName(6, "Nav_report.png")
        Me.ImageListNav.Images.SetKeyName(7, "Nav_search.png")
        Me.ImageListNav.Images.SetKeyName(8, "Nav_Tasks.png")
        Me.ImageListNav.Images.SetKeyName(9, "Nav_ViewCustom.png")
        Me.ImageListNav.Images.SetKeyName(10, "Nav_History.png")
        Me.ImageListNav.Images.SetKeyName(11, "Nav_Notes.png")
        '
        'btnImage8
        '
        Me.btnImage8.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnImage8.Appearance.ForeColor = System.Drawing.Color.DimGray
        Me.btnImage8.Appearance.Options.UseBackColor = True
        Me.btnImage8.Appearance.Options.UseForeColor = True
        Me.btnImage8.ImageIndex = 6
        Me.btnImage8.ImageList = Me.ImageListNav
        Me.btnImage8.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnImage8.Location = New System.Drawing.Point(90, 148)
        Me.btnImage8.LookAndFeel.SkinName = "Office 2010 Silver"
        Me.btnImage8.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnImage8.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnImage8.Name = "btnImage8"
        Me.btnImage8.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnImage8.ShowArrowButton = False
        Me.btnImage8.Size = New System.Drawing.Size(66, 57)
        Me.btnImage8.TabIndex = 221
        Me.btnImage8.Tag = "act-ui://com.act/application/menu/view/reportlist"
        Me.btnImage8.Text = "Reports"
        '
        'txtActivityName
        '
        Me.txtActivityName.Location = New System.Drawing.Point(174, 116)
        Me.txtActivityName.Name = "txtActivityName"
        Me.txtActivityName.Size = New System.Drawing.Size(69, 21)
        Me.txtActivityName.TabIndex = 4
        '
        'btnImage7
        '
        Me.btnImage7.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnImage7.Appearance.ForeColor = System.Drawing.Color.DimGray
        Me.btnImage7.Appearance.Options.UseBackColor = True
        Me.btnImage7.Appearance.Options.UseForeColor = True
        Me.btnImage7.ImageIndex = 3
        Me.btnImage7.ImageList = Me.ImageListNav
        Me.btnImage7.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnImage7.Location = New System.Drawing.Point(5, 148)
        Me.btnImage7.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnImage7.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnImage7.Name = "btnImage7"
        Me.btnImage7.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnImage7.ShowArrowButton = False
        Me.btnImage7.Size = New System.Drawing.Size(66, 57)
        Me.btnImage7.TabIndex = 220
        Me.btnImage7.Tag = "act-ui://com.act/application/menu/view/dashboard"
        Me.btnImage7.Text = "Dashboard"
        '
        'txtGroupName
        '
        Me.txtGroupName.Location = New System.Drawing.Point(174, 45)
        Me.txtGroupName.Name = "txtGroupName"
        Me.txtGroupName.Size = New System.Drawing.Size(69, 21)
        Me.txtGroupName.TabIndex = 1
        '
        'btnImage6
        '
        Me.btnImage6.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnImage6.Appearance.ForeColor = System.Drawing.Color.DimGray
        Me.btnImage6.Appearance.Options.UseBackColor = True
        Me.btnImage6.Appearance.Options.UseForeColor = True
        Me.btnImage6.ImageIndex = 8
        Me.btnImage6.ImageList = Me.ImageListNav
        Me.btnImage6.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnImage6.Location = New System.Drawing.Point(174, 76)
        Me.btnImage6.LookAndFeel.SkinName = "Caramel"
        Me.btnImage6.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnImage6.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnImage6.Name = "btnImage6"
        Me.btnImage6.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnImage6.ShowArrowButton = False
        Me.btnImage6.Size = New System.Drawing.Size(69, 57)
        Me.btnImage6.TabIndex = 219
        Me.btnImage6.Tag = "act-ui://com.act/application/menu/view/tasklist"
        Me.btnImage6.Text = "Task"
        '
        'txtOpportunityName
        '
        Me.txtOpportunityName.Location = New System.Drawing.Point(5, 116)
        Me.txtOpportunityName.Name = "txtOpportunityName"
        Me.txtOpportunityName.Size = New System.Drawing.Size(66, 21)
        Me.txtOpportunityName.TabIndex = 3
        '
        'btnImage4
        '
        Me.btnImage4.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(255, Byte), Integer))
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
    End Sub
End Class
