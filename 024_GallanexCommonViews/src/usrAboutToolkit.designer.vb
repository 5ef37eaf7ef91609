Partial Class usrAboutToolkit
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim GridEX_Functions_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(usrAboutToolkit))
        GridEX_Functions_DesignTimeLayout = New Janus.Windows.GridEX.GridEXLayout
        Me.ImageListGridEx = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.odsViewNamesCustom = New System.Data.DataSet
        Me.DataTable1 = New System.Data.DataTable
        Me.DataColumn6 = New System.Data.DataColumn
        Me.DataColumn7 = New System.Data.DataColumn
        Me.DataColumn8 = New System.Data.DataColumn
        Me.DataColumn9 = New System.Data.DataColumn
        Me.DataColumn10 = New System.Data.DataColumn
        Me.ViewNames = New System.Data.DataTable
        Me.DataColumn1 = New System.Data.DataColumn
        Me.DataColumn2 = New System.Data.DataColumn
        Me.DataColumn3 = New System.Data.DataColumn
        Me.DataColumn4 = New System.Data.DataColumn
        Me.DataColumn5 = New System.Data.DataColumn
        Me.odsViewNames = New System.Data.DataSet
        Me.UiTab3 = New Janus.Windows.UI.Tab.UITab
        Me.ImageListNav = New System.Windows.Forms.ImageList(Me.components)
        Me.tbGeneral = New Janus.Windows.UI.Tab.UITabPage
        Me.UsrPanelUrlGallanex13 = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.UiChkTrackActivityHistory = New Janus.Windows.EditControls.UICheckBox
        Me.UsrPanelUrlGallanex12 = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.UiChkExtendedPickerForm = New Janus.Windows.EditControls.UICheckBox
        Me.UiChkBigEasySwitch = New Janus.Windows.EditControls.UICheckBox
        Me.UsrPanelUrlGallanex3 = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.radStartupNone = New System.Windows.Forms.RadioButton
        Me.radStartupLast = New System.Windows.Forms.RadioButton
        Me.radStartupSelected = New System.Windows.Forms.RadioButton
        Me.cboRememberView = New System.Windows.Forms.ComboBox
        Me.UsrPanelUrlGallanex11 = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.chkAutoRefresh = New System.Windows.Forms.CheckBox
        Me.uitbarTimerInterval = New Janus.Windows.EditControls.UITrackBar
        Me.lblTimerInterval = New System.Windows.Forms.Label
        Me.UsrPanelUrlGallanex4 = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.UiChkSharedPreferences = New Janus.Windows.EditControls.UICheckBox
        Me.txtPreferenceFolderPaths = New System.Windows.Forms.TextBox
        Me.UsrPanelUrlGallanex5 = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.radEditListViewDetails = New System.Windows.Forms.RadioButton
        Me.radEditListViewOpen = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.radEditDetailsViewDetails = New System.Windows.Forms.RadioButton
        Me.radEditDetailsViewOpen = New System.Windows.Forms.RadioButton
        Me.tbTables = New Janus.Windows.UI.Tab.UITabPage
        Me.UsrPanelUrlGallanex10 = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.btnExportView = New System.Windows.Forms.Button
        Me.UiChkMultipleEditFormsSwitch = New Janus.Windows.EditControls.UICheckBox
        Me.btnImportView = New System.Windows.Forms.Button
        Me.btnSyncView = New System.Windows.Forms.Button
        Me.uiBtnImportTemplate = New System.Windows.Forms.Button
        Me.pnlToolkitAdmin = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.GridEXViews = New Janus.Windows.GridEX.GridEX
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label39 = New System.Windows.Forms.Label
        Me.lblCustomTable = New System.Windows.Forms.Label
        Me.Label38 = New System.Windows.Forms.Label
        Me.uiBtnTableStructure = New System.Windows.Forms.Button
        Me.Label33 = New System.Windows.Forms.Label
        Me.uiBtnDesignDataEntry = New System.Windows.Forms.Button
        Me.uiBtnInterfaceOptons = New System.Windows.Forms.Button
        Me.tbViews = New Janus.Windows.UI.Tab.UITabPage
        Me.UsrPanelUrlGallanex14 = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.radAttachCompanyOnNewNone = New System.Windows.Forms.RadioButton
        Me.radAttachCompanyOnNewCurrent = New System.Windows.Forms.RadioButton
        Me.Label3 = New System.Windows.Forms.Label
        Me.radAttachCompanyOnNewAll = New System.Windows.Forms.RadioButton
        Me.UsrPanelUrlGallanex7 = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.Label17 = New System.Windows.Forms.Label
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.UiChkbxPhoneButtonSwitch = New Janus.Windows.EditControls.UICheckBox
        Me.UsrPanelUrlGallanex6 = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.UiChkbxEmailButtonSwitch = New Janus.Windows.EditControls.UICheckBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.UsrPanelUrlGallanex2 = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.UiChkbxCustomRenameViews = New Janus.Windows.EditControls.UICheckBox
        Me.pnlViewNames = New System.Windows.Forms.Panel
        Me.txtActivityName = New System.Windows.Forms.TextBox
        Me.txtOpportunityName = New System.Windows.Forms.TextBox
        Me.txtCompanyName = New System.Windows.Forms.TextBox
        Me.txtGroupName = New System.Windows.Forms.TextBox
        Me.txtContactName = New System.Windows.Forms.TextBox
        Me.blbContacts = New System.Windows.Forms.Label
        Me.lblGroups = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.tbUseForm = New Janus.Windows.UI.Tab.UITabPage
        Me.UsrPanelUrlGallanex8 = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.uiBtnCustomFormDelete = New System.Windows.Forms.Button
        Me.UiTab2 = New Janus.Windows.UI.Tab.UITab
        Me.UiTabPage2 = New Janus.Windows.UI.Tab.UITabPage
        Me.PictureBoxGallanex1 = New System.Windows.Forms.PictureBox
        Me.lbCustomizedForms = New System.Windows.Forms.ListBox
        Me.uiTabFormsEdit = New Janus.Windows.UI.Tab.UITabPage
        Me.uiBtnAddRoleEdit = New System.Windows.Forms.Button
        Me.lbAvailRolesEdit = New System.Windows.Forms.ListBox
        Me.lbAvailUsersEdit = New System.Windows.Forms.ListBox
        Me.lbSelectedUsersEdit = New System.Windows.Forms.ListBox
        Me.uiBtnRemoveRoleEdit = New System.Windows.Forms.Button
        Me.lbAvailTeamsEdit = New System.Windows.Forms.ListBox
        Me.uiBtnAddTeamEdit = New System.Windows.Forms.Button
        Me.uiBtnAddUserEdit = New System.Windows.Forms.Button
        Me.lbSelectedRolesEdit = New System.Windows.Forms.ListBox
        Me.uiBtnRemoveUserEdit = New System.Windows.Forms.Button
        Me.uiBtnRemoveTeamEdit = New System.Windows.Forms.Button
        Me.lbSelectedTeamsEdit = New System.Windows.Forms.ListBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.uiTabFormsConsume = New Janus.Windows.UI.Tab.UITabPage
        Me.lbAvailRoles = New System.Windows.Forms.ListBox
        Me.lbAvailUsers = New System.Windows.Forms.ListBox
        Me.lbSelectedUsers = New System.Windows.Forms.ListBox
        Me.uiBtnRemoveRole = New System.Windows.Forms.Button
        Me.lbAvailTeams = New System.Windows.Forms.ListBox
        Me.uiBtnAddTeam = New System.Windows.Forms.Button
        Me.uiBtnAddUser = New System.Windows.Forms.Button
        Me.lbSelectedRoles = New System.Windows.Forms.ListBox
        Me.uiBtnRemoveUser = New System.Windows.Forms.Button
        Me.uiBtnRemoveTeam = New System.Windows.Forms.Button
        Me.lbSelectedTeams = New System.Windows.Forms.ListBox
        Me.uiBtnAddRole = New System.Windows.Forms.Button
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.UiChkbxCustomFormsSwitch = New Janus.Windows.EditControls.UICheckBox
        Me.uiBtnCustomFormNew = New System.Windows.Forms.Button
        Me.uiBtnCustomForEdit = New System.Windows.Forms.Button
        Me.tbMath = New Janus.Windows.UI.Tab.UITabPage
        Me.UsrPanelUrlGallanex15 = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.UiChkMathStripNonNumeric = New Janus.Windows.EditControls.UICheckBox
        Me.UsrPanelUrlGallanex1 = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.UiChkMathSwitch = New Janus.Windows.EditControls.UICheckBox
        Me.UiBtnMathNew = New System.Windows.Forms.Button
        Me.UiChkMathShowAllFormulas = New Janus.Windows.EditControls.UICheckBox
        Me.UiBtnMathColors = New System.Windows.Forms.Button
        Me.UiBtnMathEdit = New System.Windows.Forms.Button
        Me.UiBtnMathDelete = New System.Windows.Forms.Button
        Me.UsrPanelUrlGallanex9 = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.GridEX_Functions = New Janus.Windows.GridEX.GridEX
        Me.TabRegistration = New Janus.Windows.UI.Tab.UITabPage
        Me.UsrPanelUrlGallanex16 = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.uiBtnAdminPanel = New System.Windows.Forms.Button
        Me.lblRuntimeMode = New System.Windows.Forms.Label
        Me.usrPnlRegistration = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.lnkLoadedAssemblies = New System.Windows.Forms.LinkLabel
        Me.Label32 = New System.Windows.Forms.Label
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.txtSerialNumber = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtemail = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtContact = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.linkPurchase = New System.Windows.Forms.LinkLabel
        CType(Me.odsViewNamesCustom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataTable1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ViewNames, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.odsViewNames, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiTab3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiTab3.SuspendLayout()
        Me.tbGeneral.SuspendLayout()
        Me.UsrPanelUrlGallanex13.SuspendLayout()
        Me.UsrPanelUrlGallanex12.SuspendLayout()
        Me.UsrPanelUrlGallanex3.SuspendLayout()
        Me.UsrPanelUrlGallanex11.SuspendLayout()
        Me.UsrPanelUrlGallanex4.SuspendLayout()
        Me.UsrPanelUrlGallanex5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.tbTables.SuspendLayout()
        Me.UsrPanelUrlGallanex10.SuspendLayout()
        Me.pnlToolkitAdmin.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.GridEXViews, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.tbViews.SuspendLayout()
        Me.UsrPanelUrlGallanex14.SuspendLayout()
        Me.UsrPanelUrlGallanex7.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UsrPanelUrlGallanex6.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UsrPanelUrlGallanex2.SuspendLayout()
        Me.pnlViewNames.SuspendLayout()
        Me.tbUseForm.SuspendLayout()
        Me.UsrPanelUrlGallanex8.SuspendLayout()
        CType(Me.UiTab2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiTab2.SuspendLayout()
        Me.UiTabPage2.SuspendLayout()
        CType(Me.PictureBoxGallanex1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiTabFormsEdit.SuspendLayout()
        Me.uiTabFormsConsume.SuspendLayout()
        Me.tbMath.SuspendLayout()
        Me.UsrPanelUrlGallanex15.SuspendLayout()
        Me.UsrPanelUrlGallanex1.SuspendLayout()
        Me.UsrPanelUrlGallanex9.SuspendLayout()
        CType(Me.GridEX_Functions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabRegistration.SuspendLayout()
        Me.UsrPanelUrlGallanex16.SuspendLayout()
        Me.usrPnlRegistration.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageListGridEx
        '
        Me.ImageListGridEx.ImageStream = CType(resources.GetObject("ImageListGridEx.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListGridEx.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ImageListGridEx.Images.SetKeyName(0, "Gallanex.UI.Toolkit.EditTables.bmp")
        Me.ImageListGridEx.Images.SetKeyName(1, "Gallanex.UI.Toolkit.EditForm.bmp")
        Me.ImageListGridEx.Images.SetKeyName(2, "Gallanex.UI.Toolkit.EditInterface.bmp")
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ImageList1.Images.SetKeyName(0, "ACT.gif")
        Me.ImageList1.Images.SetKeyName(1, "new.gif")
        Me.ImageList1.Images.SetKeyName(2, "16x16_Excell.bmp")
        Me.ImageList1.Images.SetKeyName(3, "16x16_WinZip.bmp")
        Me.ImageList1.Images.SetKeyName(4, "wizard.ico")
        '
        'Label24
        '
        Me.Label24.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label24.Location = New System.Drawing.Point(15, 227)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(712, 14)
        Me.Label24.TabIndex = 125
        Me.Label24.Text = "Select ROLES who CONSUME customized forms."
        '
        'Label23
        '
        Me.Label23.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label23.Location = New System.Drawing.Point(16, 114)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(712, 14)
        Me.Label23.TabIndex = 124
        Me.Label23.Text = "Select TEAMS who CONSUME customized forms."
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label22.Location = New System.Drawing.Point(16, 12)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(350, 14)
        Me.Label22.TabIndex = 123
        Me.Label22.Text = "Select USERS who CONSUME customized forms."
        '
        'odsViewNamesCustom
        '
        Me.odsViewNamesCustom.DataSetName = "odsViewNamesCustom"
        Me.odsViewNamesCustom.Tables.AddRange(New System.Data.DataTable() {Me.DataTable1})
        '
        'DataTable1
        '
        Me.DataTable1.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn6, Me.DataColumn7, Me.DataColumn8, Me.DataColumn9, Me.DataColumn10})
        Me.DataTable1.TableName = "ViewNamesCustom"
        '
        'DataColumn6
        '
        Me.DataColumn6.ColumnName = "Visible"
        Me.DataColumn6.DataType = GetType(Boolean)
        '
        'DataColumn7
        '
        Me.DataColumn7.ColumnName = "icon"
        Me.DataColumn7.DataType = GetType(Object)
        '
        'DataColumn8
        '
        Me.DataColumn8.ColumnName = "ViewName"
        '
        'DataColumn9
        '
        Me.DataColumn9.ColumnName = "ViewKey"
        '
        'DataColumn10
        '
        Me.DataColumn10.ColumnName = "ImageKey"
        '
        'ViewNames
        '
        Me.ViewNames.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn1, Me.DataColumn2, Me.DataColumn3, Me.DataColumn4, Me.DataColumn5})
        Me.ViewNames.TableName = "ViewNames"
        '
        'DataColumn1
        '
        Me.DataColumn1.ColumnName = "Visible"
        Me.DataColumn1.DataType = GetType(Boolean)
        '
        'DataColumn2
        '
        Me.DataColumn2.ColumnName = "icon"
        Me.DataColumn2.DataType = GetType(Object)
        '
        'DataColumn3
        '
        Me.DataColumn3.ColumnName = "ViewName"
        '
        'DataColumn4
        '
        Me.DataColumn4.ColumnName = "ViewKey"
        '
        'DataColumn5
        '
        Me.DataColumn5.ColumnName = "ImageKey"
        '
        'odsViewNames
        '
        Me.odsViewNames.DataSetName = "odsViewNames"
        Me.odsViewNames.Tables.AddRange(New System.Data.DataTable() {Me.ViewNames})
        '
        'UiTab3
        '
        Me.UiTab3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UiTab3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiTab3.ImageList = Me.ImageListNav
        Me.UiTab3.ItemSize = New System.Drawing.Size(110, 30)
        Me.UiTab3.Location = New System.Drawing.Point(0, 0)
        Me.UiTab3.Name = "UiTab3"
        Me.UiTab3.Office2007ColorScheme = Janus.Windows.UI.Office2007ColorScheme.Custom
        Me.UiTab3.Office2007CustomColor = System.Drawing.Color.White
        Me.UiTab3.PageBorder = Janus.Windows.UI.Tab.PageBorder.RoundedCornersWithFill
        Me.UiTab3.Size = New System.Drawing.Size(800, 500)
        Me.UiTab3.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.UiTab3.TabIndex = 178
        Me.UiTab3.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.tbGeneral, Me.tbTables, Me.tbViews, Me.tbUseForm, Me.tbMath, Me.TabRegistration})
        Me.UiTab3.TabStripAlignment = Janus.Windows.UI.Tab.TabStripAlignment.Far
        Me.UiTab3.TextOrientation = Janus.Windows.UI.Tab.TextOrientation.VerticalRotated180
        Me.UiTab3.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2007
        '
        'ImageListNav
        '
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
        Me.ImageListNav.Images.SetKeyName(8, "scheduling.bmp")
        Me.ImageListNav.Images.SetKeyName(9, "Appointment_InvitationGreenCircle.bmp")
        Me.ImageListNav.Images.SetKeyName(10, "Columns.bmp")
        Me.ImageListNav.Images.SetKeyName(11, "Math.bmp")
        Me.ImageListNav.Images.SetKeyName(12, "ACT.bmp")
        Me.ImageListNav.Images.SetKeyName(13, "Tables.bmp")
        Me.ImageListNav.Images.SetKeyName(14, "Form.bmp")
        Me.ImageListNav.Images.SetKeyName(15, "account.gif")
        '
        'tbGeneral
        '
        Me.tbGeneral.Controls.Add(Me.UsrPanelUrlGallanex13)
        Me.tbGeneral.Controls.Add(Me.UsrPanelUrlGallanex12)
        Me.tbGeneral.Controls.Add(Me.UsrPanelUrlGallanex3)
        Me.tbGeneral.Controls.Add(Me.UsrPanelUrlGallanex11)
        Me.tbGeneral.Controls.Add(Me.UsrPanelUrlGallanex4)
        Me.tbGeneral.Controls.Add(Me.UsrPanelUrlGallanex5)
        Me.tbGeneral.ImageKey = "General.bmp"
        Me.tbGeneral.Key = "tbGeneral"
        Me.tbGeneral.Location = New System.Drawing.Point(112, 0)
        Me.tbGeneral.Name = "tbGeneral"
        Me.tbGeneral.Size = New System.Drawing.Size(688, 500)
        Me.tbGeneral.TabStop = True
        Me.tbGeneral.Text = "General"
        '
        'UsrPanelUrlGallanex13
        '
        Me.UsrPanelUrlGallanex13.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UsrPanelUrlGallanex13.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex13.Controls.Add(Me.UiChkTrackActivityHistory)
        Me.UsrPanelUrlGallanex13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex13.Location = New System.Drawing.Point(0, 414)
        Me.UsrPanelUrlGallanex13.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex13.Name = "UsrPanelUrlGallanex13"
        Me.UsrPanelUrlGallanex13.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex13.PanelHelpURL = "http://www.vendor-help.example/help.aspx"
        Me.UsrPanelUrlGallanex13.PanelShowHelp = False
        Me.UsrPanelUrlGallanex13.PanelShowVideo = False
        Me.UsrPanelUrlGallanex13.PanelTitle = "Extended Activity History Tracking"
        Me.UsrPanelUrlGallanex13.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex13.Size = New System.Drawing.Size(688, 74)
        Me.UsrPanelUrlGallanex13.TabIndex = 182
        '
        'UiChkTrackActivityHistory
        '
        Me.UiChkTrackActivityHistory.AutoSize = True
        Me.UiChkTrackActivityHistory.BackColor = System.Drawing.Color.Transparent
        Me.UiChkTrackActivityHistory.Location = New System.Drawing.Point(30, 43)
        Me.UiChkTrackActivityHistory.Name = "UiChkTrackActivityHistory"
        Me.UiChkTrackActivityHistory.Size = New System.Drawing.Size(552, 18)
        Me.UiChkTrackActivityHistory.TabIndex = 127
        Me.UiChkTrackActivityHistory.Text = "Track cleared activities including extended activity fields in the custom table n" & _
            "amed ""ActivityHistory"""
        '
        'UsrPanelUrlGallanex12
        '
        Me.UsrPanelUrlGallanex12.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UsrPanelUrlGallanex12.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex12.Controls.Add(Me.UiChkExtendedPickerForm)
        Me.UsrPanelUrlGallanex12.Controls.Add(Me.UiChkBigEasySwitch)
        Me.UsrPanelUrlGallanex12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex12.Location = New System.Drawing.Point(0, 307)
        Me.UsrPanelUrlGallanex12.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex12.Name = "UsrPanelUrlGallanex12"
        Me.UsrPanelUrlGallanex12.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex12.PanelHelpURL = "http://www.vendor-help.example/help.aspx"
        Me.UsrPanelUrlGallanex12.PanelShowHelp = False
        Me.UsrPanelUrlGallanex12.PanelShowVideo = False
        Me.UsrPanelUrlGallanex12.PanelTitle = "User Interface Options"
        Me.UsrPanelUrlGallanex12.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex12.Size = New System.Drawing.Size(688, 108)
        Me.UsrPanelUrlGallanex12.TabIndex = 180
        '
        'UiChkExtendedPickerForm
        '
        Me.UiChkExtendedPickerForm.AutoSize = True
        Me.UiChkExtendedPickerForm.BackColor = System.Drawing.Color.Transparent
        Me.UiChkExtendedPickerForm.Location = New System.Drawing.Point(30, 46)
        Me.UiChkExtendedPickerForm.Name = "UiChkExtendedPickerForm"
        Me.UiChkExtendedPickerForm.Size = New System.Drawing.Size(609, 18)
        Me.UiChkExtendedPickerForm.TabIndex = 127
        Me.UiChkExtendedPickerForm.Text = "Use the extended picker when attaching contacts, companies, groups and/or opportu" & _
            "nities to a custom table."
        '
        'UiChkBigEasySwitch
        '
        Me.UiChkBigEasySwitch.AutoSize = True
        Me.UiChkBigEasySwitch.BackColor = System.Drawing.Color.Transparent
        Me.UiChkBigEasySwitch.Location = New System.Drawing.Point(30, 72)
        Me.UiChkBigEasySwitch.Name = "UiChkBigEasySwitch"
        Me.UiChkBigEasySwitch.Size = New System.Drawing.Size(264, 18)
        Me.UiChkBigEasySwitch.TabIndex = 125
        Me.UiChkBigEasySwitch.Text = "Hide the ""Big Easy"" Toolbar at the top of ACT!"
        '
        'UsrPanelUrlGallanex3
        '
        Me.UsrPanelUrlGallanex3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UsrPanelUrlGallanex3.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.radStartupNone)
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.radStartupLast)
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.radStartupSelected)
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.cboRememberView)
        Me.UsrPanelUrlGallanex3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex3.Location = New System.Drawing.Point(358, 186)
        Me.UsrPanelUrlGallanex3.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex3.Name = "UsrPanelUrlGallanex3"
        Me.UsrPanelUrlGallanex3.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex3.PanelHelpURL = "http://www.vendor-help.example/help.aspx"
        Me.UsrPanelUrlGallanex3.PanelShowHelp = False
        Me.UsrPanelUrlGallanex3.PanelShowVideo = False
        Me.UsrPanelUrlGallanex3.PanelTitle = "On Startup"
        Me.UsrPanelUrlGallanex3.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex3.Size = New System.Drawing.Size(330, 122)
        Me.UsrPanelUrlGallanex3.TabIndex = 179
        '
        'radStartupNone
        '
        Me.radStartupNone.AutoSize = True
        Me.radStartupNone.Checked = True
        Me.radStartupNone.Font = New System.Drawing.Font("Verdana", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radStartupNone.Location = New System.Drawing.Point(21, 40)
        Me.radStartupNone.Name = "radStartupNone"
        Me.radStartupNone.Size = New System.Drawing.Size(205, 17)
        Me.radStartupNone.TabIndex = 118
        Me.radStartupNone.TabStop = True
        Me.radStartupNone.Text = "Go to ACT! default startup view"
        Me.radStartupNone.UseVisualStyleBackColor = True
        '
        'radStartupLast
        '
        Me.radStartupLast.AutoSize = True
        Me.radStartupLast.Font = New System.Drawing.Font("Verdana", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radStartupLast.Location = New System.Drawing.Point(21, 63)
        Me.radStartupLast.Name = "radStartupLast"
        Me.radStartupLast.Size = New System.Drawing.Size(178, 17)
        Me.radStartupLast.TabIndex = 119
        Me.radStartupLast.Text = "Go to the last view opened"
        Me.radStartupLast.UseVisualStyleBackColor = True
        '
        'radStartupSelected
        '
        Me.radStartupSelected.AutoSize = True
        Me.radStartupSelected.Font = New System.Drawing.Font("Verdana", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radStartupSelected.Location = New System.Drawing.Point(21, 86)
        Me.radStartupSelected.Name = "radStartupSelected"
        Me.radStartupSelected.Size = New System.Drawing.Size(98, 17)
        Me.radStartupSelected.TabIndex = 120
        Me.radStartupSelected.Text = "Always go to"
        Me.radStartupSelected.UseVisualStyleBackColor = True
        '
        'cboRememberView
        '
        Me.cboRememberView.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRememberView.Location = New System.Drawing.Point(144, 85)
        Me.cboRememberView.Name = "cboRememberView"
        Me.cboRememberView.Size = New System.Drawing.Size(140, 23)
        Me.cboRememberView.TabIndex = 117
        '
        'UsrPanelUrlGallanex11
        '
        Me.UsrPanelUrlGallanex11.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UsrPanelUrlGallanex11.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex11.Controls.Add(Me.chkAutoRefresh)
        Me.UsrPanelUrlGallanex11.Controls.Add(Me.uitbarTimerInterval)
        Me.UsrPanelUrlGallanex11.Controls.Add(Me.lblTimerInterval)
        Me.UsrPanelUrlGallanex11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex11.Location = New System.Drawing.Point(0, 186)
        Me.UsrPanelUrlGallanex11.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex11.Name = "UsrPanelUrlGallanex11"
        Me.UsrPanelUrlGallanex11.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex11.PanelHelpURL = "http://www.vendor-help.example/help.aspx"
        Me.UsrPanelUrlGallanex11.PanelShowHelp = False
        Me.UsrPanelUrlGallanex11.PanelShowVideo = False
        Me.UsrPanelUrlGallanex11.PanelTitle = "Auto refresh"
        Me.UsrPanelUrlGallanex11.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex11.Size = New System.Drawing.Size(359, 122)
        Me.UsrPanelUrlGallanex11.TabIndex = 180
        '
        'chkAutoRefresh
        '
        Me.chkAutoRefresh.AutoSize = True
        Me.chkAutoRefresh.BackColor = System.Drawing.Color.Transparent
        Me.chkAutoRefresh.Location = New System.Drawing.Point(20, 45)
        Me.chkAutoRefresh.Name = "chkAutoRefresh"
        Me.chkAutoRefresh.Size = New System.Drawing.Size(179, 19)
        Me.chkAutoRefresh.TabIndex = 1
        Me.chkAutoRefresh.Text = "Automatically Refresh Every "
        Me.chkAutoRefresh.UseVisualStyleBackColor = False
        '
        'uitbarTimerInterval
        '
        Me.uitbarTimerInterval.BackColor = System.Drawing.Color.Transparent
        Me.uitbarTimerInterval.Location = New System.Drawing.Point(66, 85)
        Me.uitbarTimerInterval.Maximum = 30
        Me.uitbarTimerInterval.Name = "uitbarTimerInterval"
        Me.uitbarTimerInterval.Size = New System.Drawing.Size(150, 25)
        Me.uitbarTimerInterval.TabIndex = 44
        Me.uitbarTimerInterval.ThumbColor = System.Drawing.SystemColors.Control
        Me.uitbarTimerInterval.TickStyle = System.Windows.Forms.TickStyle.None
        Me.uitbarTimerInterval.Value = 15
        '
        'lblTimerInterval
        '
        Me.lblTimerInterval.BackColor = System.Drawing.Color.Transparent
        Me.lblTimerInterval.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTimerInterval.ForeColor = System.Drawing.Color.Gray
        Me.lblTimerInterval.Location = New System.Drawing.Point(66, 67)
        Me.lblTimerInterval.Name = "lblTimerInterval"
        Me.lblTimerInterval.Size = New System.Drawing.Size(94, 16)
        Me.lblTimerInterval.TabIndex = 45
        Me.lblTimerInterval.Text = "15 Minutes"
        Me.lblTimerInterval.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UsrPanelUrlGallanex4
        '
        Me.UsrPanelUrlGallanex4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UsrPanelUrlGallanex4.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex4.Controls.Add(Me.UiChkSharedPreferences)
        Me.UsrPanelUrlGallanex4.Controls.Add(Me.txtPreferenceFolderPaths)
        Me.UsrPanelUrlGallanex4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex4.Location = New System.Drawing.Point(0, 87)
        Me.UsrPanelUrlGallanex4.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex4.Name = "UsrPanelUrlGallanex4"
        Me.UsrPanelUrlGallanex4.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex4.PanelHelpURL = "http://www.vendor-help.example/help.aspx"
        Me.UsrPanelUrlGallanex4.PanelShowHelp = False
        Me.UsrPanelUrlGallanex4.PanelShowVideo = False
        Me.UsrPanelUrlGallanex4.PanelTitle = "Preference location"
        Me.UsrPanelUrlGallanex4.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex4.Size = New System.Drawing.Size(688, 100)
        Me.UsrPanelUrlGallanex4.TabIndex = 178
        '
        'UiChkSharedPreferences
        '
        Me.UiChkSharedPreferences.AutoSize = True
        Me.UiChkSharedPreferences.BackColor = System.Drawing.Color.Transparent
        Me.UiChkSharedPreferences.Location = New System.Drawing.Point(20, 45)
        Me.UiChkSharedPreferences.Name = "UiChkSharedPreferences"
        Me.UiChkSharedPreferences.Size = New System.Drawing.Size(156, 18)
        Me.UiChkSharedPreferences.TabIndex = 115
        Me.UiChkSharedPreferences.Text = "User shared preferences"
        '
        'txtPreferenceFolderPaths
        '
        Me.txtPreferenceFolderPaths.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPreferenceFolderPaths.Location = New System.Drawing.Point(182, 40)
        Me.txtPreferenceFolderPaths.Multiline = True
        Me.txtPreferenceFolderPaths.Name = "txtPreferenceFolderPaths"
        Me.txtPreferenceFolderPaths.ReadOnly = True
        Me.txtPreferenceFolderPaths.Size = New System.Drawing.Size(479, 40)
        Me.txtPreferenceFolderPaths.TabIndex = 31
        '
        'UsrPanelUrlGallanex5
        '
        Me.UsrPanelUrlGallanex5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UsrPanelUrlGallanex5.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex5.Controls.Add(Me.Panel4)
        Me.UsrPanelUrlGallanex5.Controls.Add(Me.Panel3)
        Me.UsrPanelUrlGallanex5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex5.Location = New System.Drawing.Point(0, 0)
        Me.UsrPanelUrlGallanex5.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex5.Name = "UsrPanelUrlGallanex5"
        Me.UsrPanelUrlGallanex5.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex5.PanelHelpURL = "http://www.vendor-help.example/help.aspx"
        Me.UsrPanelUrlGallanex5.PanelShowHelp = False
        Me.UsrPanelUrlGallanex5.PanelShowVideo = False
        Me.UsrPanelUrlGallanex5.PanelTitle = "Custom Views"
        Me.UsrPanelUrlGallanex5.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex5.Size = New System.Drawing.Size(688, 88)
        Me.UsrPanelUrlGallanex5.TabIndex = 177
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.radEditListViewDetails)
        Me.Panel4.Controls.Add(Me.radEditListViewOpen)
        Me.Panel4.Controls.Add(Me.Label1)
        Me.Panel4.Location = New System.Drawing.Point(4, 26)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(325, 59)
        Me.Panel4.TabIndex = 131
        '
        'radEditListViewDetails
        '
        Me.radEditListViewDetails.AutoSize = True
        Me.radEditListViewDetails.Location = New System.Drawing.Point(164, 28)
        Me.radEditListViewDetails.Name = "radEditListViewDetails"
        Me.radEditListViewDetails.Size = New System.Drawing.Size(144, 19)
        Me.radEditListViewDetails.TabIndex = 129
        Me.radEditListViewDetails.Text = "Go to the details page"
        Me.radEditListViewDetails.UseVisualStyleBackColor = True
        '
        'radEditListViewOpen
        '
        Me.radEditListViewOpen.AutoSize = True
        Me.radEditListViewOpen.Checked = True
        Me.radEditListViewOpen.Location = New System.Drawing.Point(164, 11)
        Me.radEditListViewOpen.Name = "radEditListViewOpen"
        Me.radEditListViewOpen.Size = New System.Drawing.Size(136, 19)
        Me.radEditListViewOpen.TabIndex = 128
        Me.radEditListViewOpen.TabStop = True
        Me.radEditListViewOpen.Text = "Open a new window"
        Me.radEditListViewOpen.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(13, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(146, 15)
        Me.Label1.TabIndex = 127
        Me.Label1.Text = "Edit a record in 'List View'"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Controls.Add(Me.Panel5)
        Me.Panel3.Controls.Add(Me.radEditDetailsViewDetails)
        Me.Panel3.Controls.Add(Me.radEditDetailsViewOpen)
        Me.Panel3.Location = New System.Drawing.Point(328, 26)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(356, 59)
        Me.Panel3.TabIndex = 130
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(24, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(165, 15)
        Me.Label2.TabIndex = 130
        Me.Label2.Text = "Edit a record in 'Details View'"
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Location = New System.Drawing.Point(9, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(1, 60)
        Me.Panel5.TabIndex = 116
        '
        'radEditDetailsViewDetails
        '
        Me.radEditDetailsViewDetails.AutoSize = True
        Me.radEditDetailsViewDetails.Location = New System.Drawing.Point(195, 28)
        Me.radEditDetailsViewDetails.Name = "radEditDetailsViewDetails"
        Me.radEditDetailsViewDetails.Size = New System.Drawing.Size(144, 19)
        Me.radEditDetailsViewDetails.TabIndex = 129
        Me.radEditDetailsViewDetails.Text = "Go to the details page"
        Me.radEditDetailsViewDetails.UseVisualStyleBackColor = True
        '
        'radEditDetailsViewOpen
        '
        Me.radEditDetailsViewOpen.AutoSize = True
        Me.radEditDetailsViewOpen.Checked = True
        Me.radEditDetailsViewOpen.Location = New System.Drawing.Point(195, 10)
        Me.radEditDetailsViewOpen.Name = "radEditDetailsViewOpen"
        Me.radEditDetailsViewOpen.Size = New System.Drawing.Size(136, 19)
        Me.radEditDetailsViewOpen.TabIndex = 128
        Me.radEditDetailsViewOpen.TabStop = True
        Me.radEditDetailsViewOpen.Text = "Open a new window"
        Me.radEditDetailsViewOpen.UseVisualStyleBackColor = True
        '
        'tbTables
        '
        Me.tbTables.Controls.Add(Me.UsrPanelUrlGallanex10)
        Me.tbTables.Controls.Add(Me.pnlToolkitAdmin)
        Me.tbTables.ImageKey = "Tables.bmp"
        Me.tbTables.Key = "tbTables"
        Me.tbTables.Location = New System.Drawing.Point(112, 0)
        Me.tbTables.Name = "tbTables"
        Me.tbTables.Size = New System.Drawing.Size(688, 500)
        Me.tbTables.TabStop = True
        Me.tbTables.TabVisible = False
        Me.tbTables.Text = "Tables"
        '
        'UsrPanelUrlGallanex10
        '
        Me.UsrPanelUrlGallanex10.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UsrPanelUrlGallanex10.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex10.Controls.Add(Me.btnExportView)
        Me.UsrPanelUrlGallanex10.Controls.Add(Me.UiChkMultipleEditFormsSwitch)
        Me.UsrPanelUrlGallanex10.Controls.Add(Me.btnImportView)
        Me.UsrPanelUrlGallanex10.Controls.Add(Me.btnSyncView)
        Me.UsrPanelUrlGallanex10.Controls.Add(Me.uiBtnImportTemplate)
        Me.UsrPanelUrlGallanex10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex10.Location = New System.Drawing.Point(0, 411)
        Me.UsrPanelUrlGallanex10.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex10.Name = "UsrPanelUrlGallanex10"
        Me.UsrPanelUrlGallanex10.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex10.PanelHelpURL = "http://www.vendor-help.example/help.aspx"
        Me.UsrPanelUrlGallanex10.PanelShowHelp = False
        Me.UsrPanelUrlGallanex10.PanelShowVideo = False
        Me.UsrPanelUrlGallanex10.PanelTitle = "Options"
        Me.UsrPanelUrlGallanex10.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex10.Size = New System.Drawing.Size(687, 86)
        Me.UsrPanelUrlGallanex10.TabIndex = 179
        '
        'btnExportView
        '
        Me.btnExportView.BackColor = System.Drawing.SystemColors.Control
        Me.btnExportView.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExportView.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExportView.ImageKey = "16x16_WinZip.bmp"
        Me.btnExportView.ImageList = Me.ImageList1
        Me.btnExportView.Location = New System.Drawing.Point(307, 38)
        Me.btnExportView.Name = "btnExportView"
        Me.btnExportView.Size = New System.Drawing.Size(123, 32)
        Me.btnExportView.TabIndex = 155
        Me.btnExportView.Text = "Export Tables"
        Me.btnExportView.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnExportView.UseVisualStyleBackColor = False
        '
        'UiChkMultipleEditFormsSwitch
        '
        Me.UiChkMultipleEditFormsSwitch.BackColor = System.Drawing.Color.Transparent
        Me.UiChkMultipleEditFormsSwitch.Location = New System.Drawing.Point(587, 44)
        Me.UiChkMultipleEditFormsSwitch.Name = "UiChkMultipleEditFormsSwitch"
        Me.UiChkMultipleEditFormsSwitch.Size = New System.Drawing.Size(218, 18)
        Me.UiChkMultipleEditFormsSwitch.TabIndex = 153
        Me.UiChkMultipleEditFormsSwitch.Text = "Allow multiple edit windows"
        Me.UiChkMultipleEditFormsSwitch.Visible = False
        '
        'btnImportView
        '
        Me.btnImportView.BackColor = System.Drawing.SystemColors.Control
        Me.btnImportView.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnImportView.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImportView.ImageKey = "16x16_WinZip.bmp"
        Me.btnImportView.ImageList = Me.ImageList1
        Me.btnImportView.Location = New System.Drawing.Point(165, 38)
        Me.btnImportView.Name = "btnImportView"
        Me.btnImportView.Size = New System.Drawing.Size(128, 32)
        Me.btnImportView.TabIndex = 154
        Me.btnImportView.Text = "Import Tables"
        Me.btnImportView.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnImportView.UseVisualStyleBackColor = False
        '
        'btnSyncView
        '
        Me.btnSyncView.BackColor = System.Drawing.SystemColors.Control
        Me.btnSyncView.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSyncView.Location = New System.Drawing.Point(452, 38)
        Me.btnSyncView.Name = "btnSyncView"
        Me.btnSyncView.Size = New System.Drawing.Size(120, 32)
        Me.btnSyncView.TabIndex = 157
        Me.btnSyncView.Text = "Update Settings"
        Me.btnSyncView.UseVisualStyleBackColor = False
        '
        'uiBtnImportTemplate
        '
        Me.uiBtnImportTemplate.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtnImportTemplate.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnImportTemplate.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.uiBtnImportTemplate.ImageKey = "Tables.bmp"
        Me.uiBtnImportTemplate.ImageList = Me.ImageListNav
        Me.uiBtnImportTemplate.Location = New System.Drawing.Point(11, 38)
        Me.uiBtnImportTemplate.Name = "uiBtnImportTemplate"
        Me.uiBtnImportTemplate.Size = New System.Drawing.Size(141, 32)
        Me.uiBtnImportTemplate.TabIndex = 150
        Me.uiBtnImportTemplate.Text = "Table Wizard"
        Me.uiBtnImportTemplate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.uiBtnImportTemplate.UseVisualStyleBackColor = False
        '
        'pnlToolkitAdmin
        '
        Me.pnlToolkitAdmin.BackColor = System.Drawing.Color.White
        Me.pnlToolkitAdmin.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlToolkitAdmin.Controls.Add(Me.Panel2)
        Me.pnlToolkitAdmin.Controls.Add(Me.Panel1)
        Me.pnlToolkitAdmin.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlToolkitAdmin.Location = New System.Drawing.Point(0, 0)
        Me.pnlToolkitAdmin.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlToolkitAdmin.Name = "pnlToolkitAdmin"
        Me.pnlToolkitAdmin.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.pnlToolkitAdmin.PanelHelpURL = "http://www.vendor-help.example/help.aspx"
        Me.pnlToolkitAdmin.PanelShowHelp = False
        Me.pnlToolkitAdmin.PanelShowVideo = False
        Me.pnlToolkitAdmin.PanelTitle = "Custom Tables"
        Me.pnlToolkitAdmin.PanelTooltip = "Use this button to open the help video"
        Me.pnlToolkitAdmin.Size = New System.Drawing.Size(688, 412)
        Me.pnlToolkitAdmin.TabIndex = 178
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.Controls.Add(Me.GridEXViews)
        Me.Panel2.Location = New System.Drawing.Point(0, 27)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(451, 383)
        Me.Panel2.TabIndex = 162
        '
        'GridEXViews
        '
        Me.GridEXViews.AllowCardSizing = False
        Me.GridEXViews.AllowColumnDrag = False
        Me.GridEXViews.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.GridEXViews.ColumnAutoResize = True
        Me.GridEXViews.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEXViews.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GridEXViews.GridLines = Janus.Windows.GridEX.GridLines.Both
        Me.GridEXViews.GroupByBoxVisible = False
        Me.GridEXViews.HeaderFormatStyle.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.GridEXViews.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
        Me.GridEXViews.ImageList = Me.ImageListGridEx
        Me.GridEXViews.Location = New System.Drawing.Point(0, 0)
        Me.GridEXViews.Name = "GridEXViews"
        Me.GridEXViews.Size = New System.Drawing.Size(451, 383)
        Me.GridEXViews.TabIndex = 5
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label39)
        Me.Panel1.Controls.Add(Me.lblCustomTable)
        Me.Panel1.Controls.Add(Me.Label38)
        Me.Panel1.Controls.Add(Me.uiBtnTableStructure)
        Me.Panel1.Controls.Add(Me.Label33)
        Me.Panel1.Controls.Add(Me.uiBtnDesignDataEntry)
        Me.Panel1.Controls.Add(Me.uiBtnInterfaceOptons)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel1.Location = New System.Drawing.Point(451, 1)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(234, 409)
        Me.Panel1.TabIndex = 161
        '
        'Label39
        '
        Me.Label39.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label39.Location = New System.Drawing.Point(15, 218)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(196, 56)
        Me.Label39.TabIndex = 169
        Me.Label39.Text = "Use the ""Design Data-Entry"" button to modify the data-entry form. This is the for" & _
            "m that opens when you click [NEW]."
        '
        'lblCustomTable
        '
        Me.lblCustomTable.AutoSize = True
        Me.lblCustomTable.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCustomTable.Location = New System.Drawing.Point(14, 31)
        Me.lblCustomTable.Name = "lblCustomTable"
        Me.lblCustomTable.Size = New System.Drawing.Size(193, 18)
        Me.lblCustomTable.TabIndex = 162
        Me.lblCustomTable.Text = "CUSTOMTABLENAME"
        '
        'Label38
        '
        Me.Label38.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label38.Location = New System.Drawing.Point(15, 327)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(196, 56)
        Me.Label38.TabIndex = 168
        Me.Label38.Text = "Use the ""ACT! Interface Options"" button to add your custom view to the menus."
        '
        'uiBtnTableStructure
        '
        Me.uiBtnTableStructure.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtnTableStructure.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnTableStructure.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.uiBtnTableStructure.ImageKey = "Gallanex.UI.Toolkit.EditTables.bmp"
        Me.uiBtnTableStructure.ImageList = Me.ImageListGridEx
        Me.uiBtnTableStructure.Location = New System.Drawing.Point(16, 66)
        Me.uiBtnTableStructure.Name = "uiBtnTableStructure"
        Me.uiBtnTableStructure.Size = New System.Drawing.Size(194, 38)
        Me.uiBtnTableStructure.TabIndex = 159
        Me.uiBtnTableStructure.Text = "Table Structure"
        Me.uiBtnTableStructure.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.uiBtnTableStructure.UseVisualStyleBackColor = False
        '
        'Label33
        '
        Me.Label33.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label33.Location = New System.Drawing.Point(15, 107)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(196, 52)
        Me.Label33.TabIndex = 163
        Me.Label33.Text = "Use the ""Table Structure"" button to add or modify fields in your custom views."
        '
        'uiBtnDesignDataEntry
        '
        Me.uiBtnDesignDataEntry.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtnDesignDataEntry.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnDesignDataEntry.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.uiBtnDesignDataEntry.ImageKey = "Gallanex.UI.Toolkit.EditForm.bmp"
        Me.uiBtnDesignDataEntry.ImageList = Me.ImageListGridEx
        Me.uiBtnDesignDataEntry.Location = New System.Drawing.Point(16, 176)
        Me.uiBtnDesignDataEntry.Name = "uiBtnDesignDataEntry"
        Me.uiBtnDesignDataEntry.Size = New System.Drawing.Size(194, 38)
        Me.uiBtnDesignDataEntry.TabIndex = 160
        Me.uiBtnDesignDataEntry.Text = "Design Data-Entry form"
        Me.uiBtnDesignDataEntry.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.uiBtnDesignDataEntry.UseVisualStyleBackColor = False
        '
        'uiBtnInterfaceOptons
        '
        Me.uiBtnInterfaceOptons.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtnInterfaceOptons.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnInterfaceOptons.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.uiBtnInterfaceOptons.ImageKey = "Gallanex.UI.Toolkit.EditInterface.bmp"
        Me.uiBtnInterfaceOptons.ImageList = Me.ImageListGridEx
        Me.uiBtnInterfaceOptons.Location = New System.Drawing.Point(16, 289)
        Me.uiBtnInterfaceOptons.Name = "uiBtnInterfaceOptons"
        Me.uiBtnInterfaceOptons.Size = New System.Drawing.Size(193, 38)
        Me.uiBtnInterfaceOptons.TabIndex = 161
        Me.uiBtnInterfaceOptons.Text = "ACT! Interface Options"
        Me.uiBtnInterfaceOptons.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.uiBtnInterfaceOptons.UseVisualStyleBackColor = False
        '
        'tbViews
        '
        Me.tbViews.Controls.Add(Me.UsrPanelUrlGallanex14)
        Me.tbViews.Controls.Add(Me.UsrPanelUrlGallanex7)
        Me.tbViews.Controls.Add(Me.UsrPanelUrlGallanex6)
        Me.tbViews.Controls.Add(Me.UsrPanelUrlGallanex2)
        Me.tbViews.ImageKey = "ACT.bmp"
        Me.tbViews.Key = "tbViews"
        Me.tbViews.Location = New System.Drawing.Point(112, 0)
        Me.tbViews.Name = "tbViews"
        Me.tbViews.Size = New System.Drawing.Size(688, 500)
        Me.tbViews.TabStop = True
        Me.tbViews.Text = "Views"
        '
        'UsrPanelUrlGallanex14
        '
        Me.UsrPanelUrlGallanex14.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UsrPanelUrlGallanex14.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex14.Controls.Add(Me.radAttachCompanyOnNewNone)
        Me.UsrPanelUrlGallanex14.Controls.Add(Me.radAttachCompanyOnNewCurrent)
        Me.UsrPanelUrlGallanex14.Controls.Add(Me.Label3)
        Me.UsrPanelUrlGallanex14.Controls.Add(Me.radAttachCompanyOnNewAll)
        Me.UsrPanelUrlGallanex14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex14.Location = New System.Drawing.Point(0, 335)
        Me.UsrPanelUrlGallanex14.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex14.Name = "UsrPanelUrlGallanex14"
        Me.UsrPanelUrlGallanex14.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex14.PanelHelpURL = "http://www.vendor-help.example/help.aspx"
        Me.UsrPanelUrlGallanex14.PanelShowHelp = False
        Me.UsrPanelUrlGallanex14.PanelShowVideo = False
        Me.UsrPanelUrlGallanex14.PanelTitle = "Adding New Record"
        Me.UsrPanelUrlGallanex14.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex14.Size = New System.Drawing.Size(688, 165)
        Me.UsrPanelUrlGallanex14.TabIndex = 180
        '
        'radAttachCompanyOnNewNone
        '
        Me.radAttachCompanyOnNewNone.AutoSize = True
        Me.radAttachCompanyOnNewNone.Checked = True
        Me.radAttachCompanyOnNewNone.Location = New System.Drawing.Point(326, 38)
        Me.radAttachCompanyOnNewNone.Name = "radAttachCompanyOnNewNone"
        Me.radAttachCompanyOnNewNone.Size = New System.Drawing.Size(201, 19)
        Me.radAttachCompanyOnNewNone.TabIndex = 0
        Me.radAttachCompanyOnNewNone.TabStop = True
        Me.radAttachCompanyOnNewNone.Text = "Do not attach contact's company"
        Me.radAttachCompanyOnNewNone.UseVisualStyleBackColor = True
        '
        'radAttachCompanyOnNewCurrent
        '
        Me.radAttachCompanyOnNewCurrent.AutoSize = True
        Me.radAttachCompanyOnNewCurrent.Location = New System.Drawing.Point(326, 58)
        Me.radAttachCompanyOnNewCurrent.Name = "radAttachCompanyOnNewCurrent"
        Me.radAttachCompanyOnNewCurrent.Size = New System.Drawing.Size(200, 19)
        Me.radAttachCompanyOnNewCurrent.TabIndex = 1
        Me.radAttachCompanyOnNewCurrent.Text = "Attach only the primary company"
        Me.radAttachCompanyOnNewCurrent.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label3.Location = New System.Drawing.Point(17, 40)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(272, 51)
        Me.Label3.TabIndex = 130
        Me.Label3.Text = "When adding a new custom record from the ""Contact Detail"" view and the current co" & _
            "ntacts attached to a company."
        '
        'radAttachCompanyOnNewAll
        '
        Me.radAttachCompanyOnNewAll.AutoSize = True
        Me.radAttachCompanyOnNewAll.Location = New System.Drawing.Point(326, 77)
        Me.radAttachCompanyOnNewAll.Name = "radAttachCompanyOnNewAll"
        Me.radAttachCompanyOnNewAll.Size = New System.Drawing.Size(278, 19)
        Me.radAttachCompanyOnNewAll.TabIndex = 2
        Me.radAttachCompanyOnNewAll.Text = "Attach alll companies the contact is attached to"
        Me.radAttachCompanyOnNewAll.UseVisualStyleBackColor = True
        '
        'UsrPanelUrlGallanex7
        '
        Me.UsrPanelUrlGallanex7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UsrPanelUrlGallanex7.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex7.Controls.Add(Me.Label17)
        Me.UsrPanelUrlGallanex7.Controls.Add(Me.PictureBox3)
        Me.UsrPanelUrlGallanex7.Controls.Add(Me.UiChkbxPhoneButtonSwitch)
        Me.UsrPanelUrlGallanex7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex7.Location = New System.Drawing.Point(0, 240)
        Me.UsrPanelUrlGallanex7.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex7.Name = "UsrPanelUrlGallanex7"
        Me.UsrPanelUrlGallanex7.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex7.PanelHelpURL = "http://www.vendor-help.example/help.aspx"
        Me.UsrPanelUrlGallanex7.PanelShowHelp = False
        Me.UsrPanelUrlGallanex7.PanelShowVideo = False
        Me.UsrPanelUrlGallanex7.PanelTitle = "Phone Buttons"
        Me.UsrPanelUrlGallanex7.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex7.Size = New System.Drawing.Size(688, 96)
        Me.UsrPanelUrlGallanex7.TabIndex = 179
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label17.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label17.Location = New System.Drawing.Point(42, 58)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(414, 36)
        Me.Label17.TabIndex = 130
        Me.Label17.Text = "This button bring forward a self contained ""Record History"" window with a start/st" & _
            "op timer capability."
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(461, 33)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(221, 35)
        Me.PictureBox3.TabIndex = 133
        Me.PictureBox3.TabStop = False
        '
        'UiChkbxPhoneButtonSwitch
        '
        Me.UiChkbxPhoneButtonSwitch.AutoSize = True
        Me.UiChkbxPhoneButtonSwitch.BackColor = System.Drawing.Color.Transparent
        Me.UiChkbxPhoneButtonSwitch.Checked = True
        Me.UiChkbxPhoneButtonSwitch.CheckState = System.Windows.Forms.CheckState.Checked
        Me.UiChkbxPhoneButtonSwitch.Location = New System.Drawing.Point(20, 40)
        Me.UiChkbxPhoneButtonSwitch.Name = "UiChkbxPhoneButtonSwitch"
        Me.UiChkbxPhoneButtonSwitch.Size = New System.Drawing.Size(399, 18)
        Me.UiChkbxPhoneButtonSwitch.TabIndex = 121
        Me.UiChkbxPhoneButtonSwitch.Text = "Add buttons next to all phone number field to access the phone dialer."
        '
        'UsrPanelUrlGallanex6
        '
        Me.UsrPanelUrlGallanex6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UsrPanelUrlGallanex6.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex6.Controls.Add(Me.UiChkbxEmailButtonSwitch)
        Me.UsrPanelUrlGallanex6.Controls.Add(Me.PictureBox2)
        Me.UsrPanelUrlGallanex6.Controls.Add(Me.Label19)
        Me.UsrPanelUrlGallanex6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex6.Location = New System.Drawing.Point(0, 147)
        Me.UsrPanelUrlGallanex6.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex6.Name = "UsrPanelUrlGallanex6"
        Me.UsrPanelUrlGallanex6.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex6.PanelHelpURL = "http://www.vendor-help.example/help.aspx"
        Me.UsrPanelUrlGallanex6.PanelShowHelp = False
        Me.UsrPanelUrlGallanex6.PanelShowVideo = False
        Me.UsrPanelUrlGallanex6.PanelTitle = "Email Template Buttons"
        Me.UsrPanelUrlGallanex6.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex6.Size = New System.Drawing.Size(688, 94)
        Me.UsrPanelUrlGallanex6.TabIndex = 179
        '
        'UiChkbxEmailButtonSwitch
        '
        Me.UiChkbxEmailButtonSwitch.AutoSize = True
        Me.UiChkbxEmailButtonSwitch.BackColor = System.Drawing.Color.Transparent
        Me.UiChkbxEmailButtonSwitch.Checked = True
        Me.UiChkbxEmailButtonSwitch.CheckState = System.Windows.Forms.CheckState.Checked
        Me.UiChkbxEmailButtonSwitch.Location = New System.Drawing.Point(20, 36)
        Me.UiChkbxEmailButtonSwitch.Name = "UiChkbxEmailButtonSwitch"
        Me.UiChkbxEmailButtonSwitch.Size = New System.Drawing.Size(354, 18)
        Me.UiChkbxEmailButtonSwitch.TabIndex = 121
        Me.UiChkbxEmailButtonSwitch.Text = "Add buttons next to all email fields to access email templates."
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(461, 33)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(221, 35)
        Me.PictureBox2.TabIndex = 132
        Me.PictureBox2.TabStop = False
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label19.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label19.Location = New System.Drawing.Point(42, 54)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(394, 37)
        Me.Label19.TabIndex = 131
        Me.Label19.Text = "This button will opens a popup menu. Selecting a template will open a new email to" & _
            " the current contact using the template."
        '
        'UsrPanelUrlGallanex2
        '
        Me.UsrPanelUrlGallanex2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UsrPanelUrlGallanex2.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.UiChkbxCustomRenameViews)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.pnlViewNames)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.Label21)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.Label20)
        Me.UsrPanelUrlGallanex2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex2.Location = New System.Drawing.Point(0, 0)
        Me.UsrPanelUrlGallanex2.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex2.Name = "UsrPanelUrlGallanex2"
        Me.UsrPanelUrlGallanex2.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex2.PanelHelpURL = "http://www.vendor-help.example/help.aspx"
        Me.UsrPanelUrlGallanex2.PanelShowHelp = False
        Me.UsrPanelUrlGallanex2.PanelShowVideo = False
        Me.UsrPanelUrlGallanex2.PanelTitle = "Rename ACT's Native Views"
        Me.UsrPanelUrlGallanex2.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex2.Size = New System.Drawing.Size(688, 148)
        Me.UsrPanelUrlGallanex2.TabIndex = 178
        '
        'UiChkbxCustomRenameViews
        '
        Me.UiChkbxCustomRenameViews.AutoSize = True
        Me.UiChkbxCustomRenameViews.BackColor = System.Drawing.Color.Transparent
        Me.UiChkbxCustomRenameViews.Checked = True
        Me.UiChkbxCustomRenameViews.CheckState = System.Windows.Forms.CheckState.Checked
        Me.UiChkbxCustomRenameViews.Location = New System.Drawing.Point(20, 45)
        Me.UiChkbxCustomRenameViews.Name = "UiChkbxCustomRenameViews"
        Me.UiChkbxCustomRenameViews.Size = New System.Drawing.Size(130, 18)
        Me.UiChkbxCustomRenameViews.TabIndex = 121
        Me.UiChkbxCustomRenameViews.Text = "Rename ACT! views"
        '
        'pnlViewNames
        '
        Me.pnlViewNames.Controls.Add(Me.txtActivityName)
        Me.pnlViewNames.Controls.Add(Me.txtOpportunityName)
        Me.pnlViewNames.Controls.Add(Me.txtCompanyName)
        Me.pnlViewNames.Controls.Add(Me.txtGroupName)
        Me.pnlViewNames.Controls.Add(Me.txtContactName)
        Me.pnlViewNames.Controls.Add(Me.blbContacts)
        Me.pnlViewNames.Controls.Add(Me.lblGroups)
        Me.pnlViewNames.Controls.Add(Me.Label15)
        Me.pnlViewNames.Controls.Add(Me.Label16)
        Me.pnlViewNames.Controls.Add(Me.Label13)
        Me.pnlViewNames.Location = New System.Drawing.Point(25, 65)
        Me.pnlViewNames.Name = "pnlViewNames"
        Me.pnlViewNames.Size = New System.Drawing.Size(650, 53)
        Me.pnlViewNames.TabIndex = 127
        '
        'txtActivityName
        '
        Me.txtActivityName.Location = New System.Drawing.Point(540, 22)
        Me.txtActivityName.Name = "txtActivityName"
        Me.txtActivityName.Size = New System.Drawing.Size(100, 21)
        Me.txtActivityName.TabIndex = 4
        '
        'txtOpportunityName
        '
        Me.txtOpportunityName.Location = New System.Drawing.Point(412, 22)
        Me.txtOpportunityName.Name = "txtOpportunityName"
        Me.txtOpportunityName.Size = New System.Drawing.Size(100, 21)
        Me.txtOpportunityName.TabIndex = 3
        '
        'txtCompanyName
        '
        Me.txtCompanyName.Location = New System.Drawing.Point(283, 22)
        Me.txtCompanyName.Name = "txtCompanyName"
        Me.txtCompanyName.Size = New System.Drawing.Size(100, 21)
        Me.txtCompanyName.TabIndex = 2
        '
        'txtGroupName
        '
        Me.txtGroupName.Location = New System.Drawing.Point(153, 22)
        Me.txtGroupName.Name = "txtGroupName"
        Me.txtGroupName.Size = New System.Drawing.Size(100, 21)
        Me.txtGroupName.TabIndex = 1
        '
        'txtContactName
        '
        Me.txtContactName.Location = New System.Drawing.Point(24, 22)
        Me.txtContactName.Name = "txtContactName"
        Me.txtContactName.Size = New System.Drawing.Size(100, 21)
        Me.txtContactName.TabIndex = 0
        '
        'blbContacts
        '
        Me.blbContacts.AutoSize = True
        Me.blbContacts.BackColor = System.Drawing.Color.Transparent
        Me.blbContacts.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.blbContacts.Location = New System.Drawing.Point(21, 4)
        Me.blbContacts.Name = "blbContacts"
        Me.blbContacts.Size = New System.Drawing.Size(54, 15)
        Me.blbContacts.TabIndex = 5
        Me.blbContacts.Text = "Contact :"
        '
        'lblGroups
        '
        Me.lblGroups.AutoSize = True
        Me.lblGroups.BackColor = System.Drawing.Color.Transparent
        Me.lblGroups.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblGroups.Location = New System.Drawing.Point(150, 4)
        Me.lblGroups.Name = "lblGroups"
        Me.lblGroups.Size = New System.Drawing.Size(47, 15)
        Me.lblGroups.TabIndex = 6
        Me.lblGroups.Text = "Group :"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label15.Location = New System.Drawing.Point(537, 4)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(83, 15)
        Me.Label15.TabIndex = 9
        Me.Label15.Text = "Activity / Task :"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label16.Location = New System.Drawing.Point(409, 4)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(75, 15)
        Me.Label16.TabIndex = 8
        Me.Label16.Text = "Opportunity :"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label13.Location = New System.Drawing.Point(280, 4)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(65, 15)
        Me.Label13.TabIndex = 7
        Me.Label13.Text = "Company :"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label21.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label21.Location = New System.Drawing.Point(22, 118)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(308, 15)
        Me.Label21.TabIndex = 110
        Me.Label21.Text = "Use the dropdowns or enter your view names manually."
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label20.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label20.Location = New System.Drawing.Point(337, 119)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(334, 15)
        Me.Label20.TabIndex = 109
        Me.Label20.Text = "You can change the entity names on almost any view in ACT!"
        '
        'tbUseForm
        '
        Me.tbUseForm.Controls.Add(Me.UsrPanelUrlGallanex8)
        Me.tbUseForm.ImageKey = "Form.bmp"
        Me.tbUseForm.Key = "tbUseForm"
        Me.tbUseForm.Location = New System.Drawing.Point(112, 0)
        Me.tbUseForm.Name = "tbUseForm"
        Me.tbUseForm.Size = New System.Drawing.Size(914, 790)
        Me.tbUseForm.TabStop = True
        Me.tbUseForm.TabVisible = False
        Me.tbUseForm.Text = "Forms"
        '
        'UsrPanelUrlGallanex8
        '
        Me.UsrPanelUrlGallanex8.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex8.Controls.Add(Me.uiBtnCustomFormDelete)
        Me.UsrPanelUrlGallanex8.Controls.Add(Me.UiTab2)
        Me.UsrPanelUrlGallanex8.Controls.Add(Me.UiChkbxCustomFormsSwitch)
        Me.UsrPanelUrlGallanex8.Controls.Add(Me.uiBtnCustomFormNew)
        Me.UsrPanelUrlGallanex8.Controls.Add(Me.uiBtnCustomForEdit)
        Me.UsrPanelUrlGallanex8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex8.Location = New System.Drawing.Point(0, 9)
        Me.UsrPanelUrlGallanex8.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex8.Name = "UsrPanelUrlGallanex8"
        Me.UsrPanelUrlGallanex8.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex8.PanelHelpURL = "http://www.vendor-help.example/help.aspx"
        Me.UsrPanelUrlGallanex8.PanelShowHelp = False
        Me.UsrPanelUrlGallanex8.PanelShowVideo = False
        Me.UsrPanelUrlGallanex8.PanelTitle = "Custom Forms"
        Me.UsrPanelUrlGallanex8.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex8.Size = New System.Drawing.Size(745, 396)
        Me.UsrPanelUrlGallanex8.TabIndex = 178
        '
        'uiBtnCustomFormDelete
        '
        Me.uiBtnCustomFormDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCustomFormDelete.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtnCustomFormDelete.Enabled = False
        Me.uiBtnCustomFormDelete.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnCustomFormDelete.Location = New System.Drawing.Point(538, 322)
        Me.uiBtnCustomFormDelete.Name = "uiBtnCustomFormDelete"
        Me.uiBtnCustomFormDelete.Size = New System.Drawing.Size(120, 32)
        Me.uiBtnCustomFormDelete.TabIndex = 145
        Me.uiBtnCustomFormDelete.Text = "Delete"
        Me.uiBtnCustomFormDelete.UseVisualStyleBackColor = True
        '
        'UiTab2
        '
        Me.UiTab2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiTab2.BackColor = System.Drawing.Color.Transparent
        Me.UiTab2.ImageList = Me.ImageListGridEx
        Me.UiTab2.Location = New System.Drawing.Point(29, 43)
        Me.UiTab2.Name = "UiTab2"
        Me.UiTab2.Size = New System.Drawing.Size(672, 265)
        Me.UiTab2.TabIndex = 126
        Me.UiTab2.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.UiTabPage2, Me.uiTabFormsEdit, Me.uiTabFormsConsume})
        '
        'UiTabPage2
        '
        Me.UiTabPage2.Controls.Add(Me.PictureBoxGallanex1)
        Me.UiTabPage2.Controls.Add(Me.lbCustomizedForms)
        Me.UiTabPage2.ImageKey = "Gallanex.UI.Toolkit.EditForm.bmp"
        Me.UiTabPage2.Location = New System.Drawing.Point(1, 23)
        Me.UiTabPage2.Name = "UiTabPage2"
        Me.UiTabPage2.Size = New System.Drawing.Size(668, 239)
        Me.UiTabPage2.TabStop = True
        Me.UiTabPage2.Text = "Custom Forms"
        '
        'PictureBoxGallanex1
        '
        Me.PictureBoxGallanex1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBoxGallanex1.Location = New System.Drawing.Point(316, 20)
        Me.PictureBoxGallanex1.Name = "PictureBoxGallanex1"
        Me.PictureBoxGallanex1.Size = New System.Drawing.Size(338, 197)
        Me.PictureBoxGallanex1.TabIndex = 9
        Me.PictureBoxGallanex1.TabStop = False
        '
        'lbCustomizedForms
        '
        Me.lbCustomizedForms.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbCustomizedForms.ItemHeight = 15
        Me.lbCustomizedForms.Location = New System.Drawing.Point(15, 20)
        Me.lbCustomizedForms.Name = "lbCustomizedForms"
        Me.lbCustomizedForms.Size = New System.Drawing.Size(295, 124)
        Me.lbCustomizedForms.TabIndex = 8
        '
        'uiTabFormsEdit
        '
        Me.uiTabFormsEdit.Controls.Add(Me.uiBtnAddRoleEdit)
        Me.uiTabFormsEdit.Controls.Add(Me.lbAvailRolesEdit)
        Me.uiTabFormsEdit.Controls.Add(Me.lbAvailUsersEdit)
        Me.uiTabFormsEdit.Controls.Add(Me.lbSelectedUsersEdit)
        Me.uiTabFormsEdit.Controls.Add(Me.uiBtnRemoveRoleEdit)
        Me.uiTabFormsEdit.Controls.Add(Me.lbAvailTeamsEdit)
        Me.uiTabFormsEdit.Controls.Add(Me.uiBtnAddTeamEdit)
        Me.uiTabFormsEdit.Controls.Add(Me.uiBtnAddUserEdit)
        Me.uiTabFormsEdit.Controls.Add(Me.lbSelectedRolesEdit)
        Me.uiTabFormsEdit.Controls.Add(Me.uiBtnRemoveUserEdit)
        Me.uiTabFormsEdit.Controls.Add(Me.uiBtnRemoveTeamEdit)
        Me.uiTabFormsEdit.Controls.Add(Me.lbSelectedTeamsEdit)
        Me.uiTabFormsEdit.Controls.Add(Me.Label25)
        Me.uiTabFormsEdit.Controls.Add(Me.Label26)
        Me.uiTabFormsEdit.Controls.Add(Me.Label27)
        Me.uiTabFormsEdit.Image = CType(resources.GetObject("uiTabFormsEdit.Image"), System.Drawing.Image)
        Me.uiTabFormsEdit.Location = New System.Drawing.Point(1, 23)
        Me.uiTabFormsEdit.Name = "uiTabFormsEdit"
        Me.uiTabFormsEdit.Size = New System.Drawing.Size(823, 478)
        Me.uiTabFormsEdit.TabStop = True
        Me.uiTabFormsEdit.Text = "Permission"
        '
        'uiBtnAddRoleEdit
        '
        Me.uiBtnAddRoleEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uiBtnAddRoleEdit.Enabled = False
        Me.uiBtnAddRoleEdit.Location = New System.Drawing.Point(322, 400)
        Me.uiBtnAddRoleEdit.Name = "uiBtnAddRoleEdit"
        Me.uiBtnAddRoleEdit.Size = New System.Drawing.Size(65, 23)
        Me.uiBtnAddRoleEdit.TabIndex = 8
        Me.uiBtnAddRoleEdit.Text = "Add -->"
        '
        'lbAvailRolesEdit
        '
        Me.lbAvailRolesEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbAvailRolesEdit.ItemHeight = 15
        Me.lbAvailRolesEdit.Location = New System.Drawing.Point(12, 400)
        Me.lbAvailRolesEdit.Name = "lbAvailRolesEdit"
        Me.lbAvailRolesEdit.Size = New System.Drawing.Size(300, 49)
        Me.lbAvailRolesEdit.TabIndex = 7
        '
        'lbAvailUsersEdit
        '
        Me.lbAvailUsersEdit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbAvailUsersEdit.ItemHeight = 15
        Me.lbAvailUsersEdit.Location = New System.Drawing.Point(12, 30)
        Me.lbAvailUsersEdit.Name = "lbAvailUsersEdit"
        Me.lbAvailUsersEdit.Size = New System.Drawing.Size(300, 214)
        Me.lbAvailUsersEdit.TabIndex = 7
        '
        'lbSelectedUsersEdit
        '
        Me.lbSelectedUsersEdit.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbSelectedUsersEdit.ItemHeight = 15
        Me.lbSelectedUsersEdit.Location = New System.Drawing.Point(395, 30)
        Me.lbSelectedUsersEdit.Name = "lbSelectedUsersEdit"
        Me.lbSelectedUsersEdit.Size = New System.Drawing.Size(418, 214)
        Me.lbSelectedUsersEdit.TabIndex = 10
        '
        'uiBtnRemoveRoleEdit
        '
        Me.uiBtnRemoveRoleEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uiBtnRemoveRoleEdit.Enabled = False
        Me.uiBtnRemoveRoleEdit.Location = New System.Drawing.Point(322, 425)
        Me.uiBtnRemoveRoleEdit.Name = "uiBtnRemoveRoleEdit"
        Me.uiBtnRemoveRoleEdit.Size = New System.Drawing.Size(65, 23)
        Me.uiBtnRemoveRoleEdit.TabIndex = 9
        Me.uiBtnRemoveRoleEdit.Text = "<- Remove"
        '
        'lbAvailTeamsEdit
        '
        Me.lbAvailTeamsEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbAvailTeamsEdit.ItemHeight = 15
        Me.lbAvailTeamsEdit.Location = New System.Drawing.Point(12, 310)
        Me.lbAvailTeamsEdit.Name = "lbAvailTeamsEdit"
        Me.lbAvailTeamsEdit.Size = New System.Drawing.Size(300, 49)
        Me.lbAvailTeamsEdit.TabIndex = 7
        '
        'uiBtnAddTeamEdit
        '
        Me.uiBtnAddTeamEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uiBtnAddTeamEdit.Enabled = False
        Me.uiBtnAddTeamEdit.Location = New System.Drawing.Point(322, 310)
        Me.uiBtnAddTeamEdit.Name = "uiBtnAddTeamEdit"
        Me.uiBtnAddTeamEdit.Size = New System.Drawing.Size(65, 23)
        Me.uiBtnAddTeamEdit.TabIndex = 8
        Me.uiBtnAddTeamEdit.Text = "Add -->"
        '
        'uiBtnAddUserEdit
        '
        Me.uiBtnAddUserEdit.Enabled = False
        Me.uiBtnAddUserEdit.Location = New System.Drawing.Point(322, 30)
        Me.uiBtnAddUserEdit.Name = "uiBtnAddUserEdit"
        Me.uiBtnAddUserEdit.Size = New System.Drawing.Size(65, 23)
        Me.uiBtnAddUserEdit.TabIndex = 8
        Me.uiBtnAddUserEdit.Text = "Add -->"
        '
        'lbSelectedRolesEdit
        '
        Me.lbSelectedRolesEdit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbSelectedRolesEdit.ItemHeight = 15
        Me.lbSelectedRolesEdit.Location = New System.Drawing.Point(395, 400)
        Me.lbSelectedRolesEdit.Name = "lbSelectedRolesEdit"
        Me.lbSelectedRolesEdit.Size = New System.Drawing.Size(418, 49)
        Me.lbSelectedRolesEdit.TabIndex = 10
        '
        'uiBtnRemoveUserEdit
        '
        Me.uiBtnRemoveUserEdit.Enabled = False
        Me.uiBtnRemoveUserEdit.Location = New System.Drawing.Point(322, 55)
        Me.uiBtnRemoveUserEdit.Name = "uiBtnRemoveUserEdit"
        Me.uiBtnRemoveUserEdit.Size = New System.Drawing.Size(65, 23)
        Me.uiBtnRemoveUserEdit.TabIndex = 9
        Me.uiBtnRemoveUserEdit.Text = "<- Remove"
        '
        'uiBtnRemoveTeamEdit
        '
        Me.uiBtnRemoveTeamEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uiBtnRemoveTeamEdit.Enabled = False
        Me.uiBtnRemoveTeamEdit.Location = New System.Drawing.Point(322, 335)
        Me.uiBtnRemoveTeamEdit.Name = "uiBtnRemoveTeamEdit"
        Me.uiBtnRemoveTeamEdit.Size = New System.Drawing.Size(65, 23)
        Me.uiBtnRemoveTeamEdit.TabIndex = 9
        Me.uiBtnRemoveTeamEdit.Text = "<- Remove"
        '
        'lbSelectedTeamsEdit
        '
        Me.lbSelectedTeamsEdit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbSelectedTeamsEdit.ItemHeight = 15
        Me.lbSelectedTeamsEdit.Location = New System.Drawing.Point(395, 310)
        Me.lbSelectedTeamsEdit.Name = "lbSelectedTeamsEdit"
        Me.lbSelectedTeamsEdit.Size = New System.Drawing.Size(418, 49)
        Me.lbSelectedTeamsEdit.TabIndex = 10
        '
        'Label25
        '
        Me.Label25.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label25.Location = New System.Drawing.Point(12, 386)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(350, 14)
        Me.Label25.TabIndex = 128
        Me.Label25.Text = "Select ROLES who can customize forms."
        '
        'Label26
        '
        Me.Label26.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label26.Location = New System.Drawing.Point(12, 296)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(350, 14)
        Me.Label26.TabIndex = 127
        Me.Label26.Text = "Select TEAMS who can customize forms."
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label27.Location = New System.Drawing.Point(12, 16)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(450, 14)
        Me.Label27.TabIndex = 126
        Me.Label27.Text = "Select USERS who can customize forms."
        '
        'uiTabFormsConsume
        '
        Me.uiTabFormsConsume.Controls.Add(Me.lbAvailRoles)
        Me.uiTabFormsConsume.Controls.Add(Me.lbAvailUsers)
        Me.uiTabFormsConsume.Controls.Add(Me.lbSelectedUsers)
        Me.uiTabFormsConsume.Controls.Add(Me.uiBtnRemoveRole)
        Me.uiTabFormsConsume.Controls.Add(Me.lbAvailTeams)
        Me.uiTabFormsConsume.Controls.Add(Me.uiBtnAddTeam)
        Me.uiTabFormsConsume.Controls.Add(Me.uiBtnAddUser)
        Me.uiTabFormsConsume.Controls.Add(Me.lbSelectedRoles)
        Me.uiTabFormsConsume.Controls.Add(Me.uiBtnRemoveUser)
        Me.uiTabFormsConsume.Controls.Add(Me.uiBtnRemoveTeam)
        Me.uiTabFormsConsume.Controls.Add(Me.lbSelectedTeams)
        Me.uiTabFormsConsume.Controls.Add(Me.uiBtnAddRole)
        Me.uiTabFormsConsume.Controls.Add(Me.Label28)
        Me.uiTabFormsConsume.Controls.Add(Me.Label29)
        Me.uiTabFormsConsume.Controls.Add(Me.Label30)
        Me.uiTabFormsConsume.Icon = CType(resources.GetObject("uiTabFormsConsume.Icon"), System.Drawing.Icon)
        Me.uiTabFormsConsume.Location = New System.Drawing.Point(1, 23)
        Me.uiTabFormsConsume.Name = "uiTabFormsConsume"
        Me.uiTabFormsConsume.Size = New System.Drawing.Size(823, 478)
        Me.uiTabFormsConsume.TabStop = True
        Me.uiTabFormsConsume.Text = "Consumer"
        '
        'lbAvailRoles
        '
        Me.lbAvailRoles.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbAvailRoles.ItemHeight = 15
        Me.lbAvailRoles.Location = New System.Drawing.Point(12, 400)
        Me.lbAvailRoles.Name = "lbAvailRoles"
        Me.lbAvailRoles.Size = New System.Drawing.Size(300, 49)
        Me.lbAvailRoles.TabIndex = 7
        '
        'lbAvailUsers
        '
        Me.lbAvailUsers.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbAvailUsers.ItemHeight = 15
        Me.lbAvailUsers.Location = New System.Drawing.Point(12, 30)
        Me.lbAvailUsers.Name = "lbAvailUsers"
        Me.lbAvailUsers.Size = New System.Drawing.Size(300, 214)
        Me.lbAvailUsers.TabIndex = 7
        '
        'lbSelectedUsers
        '
        Me.lbSelectedUsers.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbSelectedUsers.ItemHeight = 15
        Me.lbSelectedUsers.Location = New System.Drawing.Point(395, 30)
        Me.lbSelectedUsers.Name = "lbSelectedUsers"
        Me.lbSelectedUsers.Size = New System.Drawing.Size(418, 214)
        Me.lbSelectedUsers.TabIndex = 10
        '
        'uiBtnRemoveRole
        '
        Me.uiBtnRemoveRole.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uiBtnRemoveRole.Enabled = False
        Me.uiBtnRemoveRole.Location = New System.Drawing.Point(322, 425)
        Me.uiBtnRemoveRole.Name = "uiBtnRemoveRole"
        Me.uiBtnRemoveRole.Size = New System.Drawing.Size(65, 23)
        Me.uiBtnRemoveRole.TabIndex = 9
        Me.uiBtnRemoveRole.Text = "<- Remove"
        '
        'lbAvailTeams
        '
        Me.lbAvailTeams.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbAvailTeams.ItemHeight = 15
        Me.lbAvailTeams.Location = New System.Drawing.Point(12, 310)
        Me.lbAvailTeams.Name = "lbAvailTeams"
        Me.lbAvailTeams.Size = New System.Drawing.Size(300, 49)
        Me.lbAvailTeams.TabIndex = 7
        '
        'uiBtnAddTeam
        '
        Me.uiBtnAddTeam.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uiBtnAddTeam.Enabled = False
        Me.uiBtnAddTeam.Location = New System.Drawing.Point(322, 310)
        Me.uiBtnAddTeam.Name = "uiBtnAddTeam"
        Me.uiBtnAddTeam.Size = New System.Drawing.Size(65, 23)
        Me.uiBtnAddTeam.TabIndex = 8
        Me.uiBtnAddTeam.Text = "Add -->"
        '
        'uiBtnAddUser
        '
        Me.uiBtnAddUser.Enabled = False
        Me.uiBtnAddUser.Location = New System.Drawing.Point(322, 30)
        Me.uiBtnAddUser.Name = "uiBtnAddUser"
        Me.uiBtnAddUser.Size = New System.Drawing.Size(65, 23)
        Me.uiBtnAddUser.TabIndex = 8
        Me.uiBtnAddUser.Text = "Add -->"
        '
        'lbSelectedRoles
        '
        Me.lbSelectedRoles.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbSelectedRoles.ItemHeight = 15
        Me.lbSelectedRoles.Location = New System.Drawing.Point(395, 400)
        Me.lbSelectedRoles.Name = "lbSelectedRoles"
        Me.lbSelectedRoles.Size = New System.Drawing.Size(418, 49)
        Me.lbSelectedRoles.TabIndex = 10
        '
        'uiBtnRemoveUser
        '
        Me.uiBtnRemoveUser.Enabled = False
        Me.uiBtnRemoveUser.Location = New System.Drawing.Point(322, 55)
        Me.uiBtnRemoveUser.Name = "uiBtnRemoveUser"
        Me.uiBtnRemoveUser.Size = New System.Drawing.Size(65, 23)
        Me.uiBtnRemoveUser.TabIndex = 9
        Me.uiBtnRemoveUser.Text = "<- Remove"
        '
        'uiBtnRemoveTeam
        '
        Me.uiBtnRemoveTeam.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uiBtnRemoveTeam.Enabled = False
        Me.uiBtnRemoveTeam.Location = New System.Drawing.Point(322, 335)
        Me.uiBtnRemoveTeam.Name = "uiBtnRemoveTeam"
        Me.uiBtnRemoveTeam.Size = New System.Drawing.Size(65, 23)
        Me.uiBtnRemoveTeam.TabIndex = 9
        Me.uiBtnRemoveTeam.Text = "<- Remove"
        '
        'lbSelectedTeams
        '
        Me.lbSelectedTeams.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbSelectedTeams.ItemHeight = 15
        Me.lbSelectedTeams.Location = New System.Drawing.Point(395, 310)
        Me.lbSelectedTeams.Name = "lbSelectedTeams"
        Me.lbSelectedTeams.Size = New System.Drawing.Size(418, 49)
        Me.lbSelectedTeams.TabIndex = 10
        '
        'uiBtnAddRole
        '
        Me.uiBtnAddRole.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uiBtnAddRole.Enabled = False
        Me.uiBtnAddRole.Location = New System.Drawing.Point(322, 400)
        Me.uiBtnAddRole.Name = "uiBtnAddRole"
        Me.uiBtnAddRole.Size = New System.Drawing.Size(65, 23)
        Me.uiBtnAddRole.TabIndex = 8
        Me.uiBtnAddRole.Text = "Add -->"
        '
        'Label28
        '
        Me.Label28.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label28.Location = New System.Drawing.Point(12, 386)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(292, 12)
        Me.Label28.TabIndex = 131
        Me.Label28.Text = "Select ROLES who consume customized forms."
        '
        'Label29
        '
        Me.Label29.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label29.Location = New System.Drawing.Point(12, 296)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(293, 13)
        Me.Label29.TabIndex = 130
        Me.Label29.Text = "Select TEAMS who consume customized forms."
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.Color.Transparent
        Me.Label30.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label30.Location = New System.Drawing.Point(12, 16)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(450, 12)
        Me.Label30.TabIndex = 129
        Me.Label30.Text = "Select USERS who consume customized forms."
        '
        'UiChkbxCustomFormsSwitch
        '
        Me.UiChkbxCustomFormsSwitch.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UiChkbxCustomFormsSwitch.BackColor = System.Drawing.Color.Transparent
        Me.UiChkbxCustomFormsSwitch.Checked = True
        Me.UiChkbxCustomFormsSwitch.CheckState = System.Windows.Forms.CheckState.Checked
        Me.UiChkbxCustomFormsSwitch.Location = New System.Drawing.Point(31, 331)
        Me.UiChkbxCustomFormsSwitch.Name = "UiChkbxCustomFormsSwitch"
        Me.UiChkbxCustomFormsSwitch.Size = New System.Drawing.Size(218, 18)
        Me.UiChkbxCustomFormsSwitch.TabIndex = 121
        Me.UiChkbxCustomFormsSwitch.Text = "Edit and use customized forms"
        '
        'uiBtnCustomFormNew
        '
        Me.uiBtnCustomFormNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCustomFormNew.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtnCustomFormNew.Enabled = False
        Me.uiBtnCustomFormNew.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnCustomFormNew.Location = New System.Drawing.Point(298, 322)
        Me.uiBtnCustomFormNew.Name = "uiBtnCustomFormNew"
        Me.uiBtnCustomFormNew.Size = New System.Drawing.Size(120, 32)
        Me.uiBtnCustomFormNew.TabIndex = 143
        Me.uiBtnCustomFormNew.Text = "New"
        Me.uiBtnCustomFormNew.UseVisualStyleBackColor = True
        Me.uiBtnCustomFormNew.Visible = False
        '
        'uiBtnCustomForEdit
        '
        Me.uiBtnCustomForEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCustomForEdit.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtnCustomForEdit.Enabled = False
        Me.uiBtnCustomForEdit.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnCustomForEdit.ImageKey = "(none)"
        Me.uiBtnCustomForEdit.ImageList = Me.ImageListGridEx
        Me.uiBtnCustomForEdit.Location = New System.Drawing.Point(418, 322)
        Me.uiBtnCustomForEdit.Name = "uiBtnCustomForEdit"
        Me.uiBtnCustomForEdit.Size = New System.Drawing.Size(120, 32)
        Me.uiBtnCustomForEdit.TabIndex = 142
        Me.uiBtnCustomForEdit.Text = "Edit Form"
        Me.uiBtnCustomForEdit.UseVisualStyleBackColor = True
        '
        'tbMath
        '
        Me.tbMath.Controls.Add(Me.UsrPanelUrlGallanex15)
        Me.tbMath.Controls.Add(Me.UsrPanelUrlGallanex1)
        Me.tbMath.Controls.Add(Me.UsrPanelUrlGallanex9)
        Me.tbMath.ImageKey = "Math.bmp"
        Me.tbMath.Key = "tbMath"
        Me.tbMath.Location = New System.Drawing.Point(112, 0)
        Me.tbMath.Name = "tbMath"
        Me.tbMath.Size = New System.Drawing.Size(688, 500)
        Me.tbMath.TabStop = True
        Me.tbMath.Text = "Math"
        '
        'UsrPanelUrlGallanex15
        '
        Me.UsrPanelUrlGallanex15.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UsrPanelUrlGallanex15.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex15.Controls.Add(Me.UiChkMathStripNonNumeric)
        Me.UsrPanelUrlGallanex15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex15.Location = New System.Drawing.Point(0, 417)
        Me.UsrPanelUrlGallanex15.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex15.Name = "UsrPanelUrlGallanex15"
        Me.UsrPanelUrlGallanex15.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex15.PanelHelpURL = "http://www.vendor-help.example/help.aspx"
        Me.UsrPanelUrlGallanex15.PanelShowHelp = False
        Me.UsrPanelUrlGallanex15.PanelShowVideo = False
        Me.UsrPanelUrlGallanex15.PanelTitle = "Formula Fields"
        Me.UsrPanelUrlGallanex15.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex15.Size = New System.Drawing.Size(688, 71)
        Me.UsrPanelUrlGallanex15.TabIndex = 181
        '
        'UiChkMathStripNonNumeric
        '
        Me.UiChkMathStripNonNumeric.AutoSize = True
        Me.UiChkMathStripNonNumeric.BackColor = System.Drawing.Color.Transparent
        Me.UiChkMathStripNonNumeric.Location = New System.Drawing.Point(20, 37)
        Me.UiChkMathStripNonNumeric.Name = "UiChkMathStripNonNumeric"
        Me.UiChkMathStripNonNumeric.Size = New System.Drawing.Size(365, 18)
        Me.UiChkMathStripNonNumeric.TabIndex = 121
        Me.UiChkMathStripNonNumeric.Text = "Math Strip non-numeric values from the field (requires a restart)"
        '
        'UsrPanelUrlGallanex1
        '
        Me.UsrPanelUrlGallanex1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UsrPanelUrlGallanex1.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.UiChkMathSwitch)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.UiBtnMathNew)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.UiChkMathShowAllFormulas)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.UiBtnMathColors)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.UiBtnMathEdit)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.UiBtnMathDelete)
        Me.UsrPanelUrlGallanex1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex1.Location = New System.Drawing.Point(0, 333)
        Me.UsrPanelUrlGallanex1.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex1.Name = "UsrPanelUrlGallanex1"
        Me.UsrPanelUrlGallanex1.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex1.PanelHelpURL = "http://www.vendor-help.example/help.aspx"
        Me.UsrPanelUrlGallanex1.PanelShowHelp = False
        Me.UsrPanelUrlGallanex1.PanelShowVideo = False
        Me.UsrPanelUrlGallanex1.PanelTitle = "Options"
        Me.UsrPanelUrlGallanex1.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex1.Size = New System.Drawing.Size(688, 85)
        Me.UsrPanelUrlGallanex1.TabIndex = 180
        '
        'UiChkMathSwitch
        '
        Me.UiChkMathSwitch.BackColor = System.Drawing.Color.Transparent
        Me.UiChkMathSwitch.Location = New System.Drawing.Point(461, 36)
        Me.UiChkMathSwitch.Name = "UiChkMathSwitch"
        Me.UiChkMathSwitch.Size = New System.Drawing.Size(230, 18)
        Me.UiChkMathSwitch.TabIndex = 121
        Me.UiChkMathSwitch.Text = "Math Functions Master Switch"
        '
        'UiBtnMathNew
        '
        Me.UiBtnMathNew.BackColor = System.Drawing.SystemColors.Control
        Me.UiBtnMathNew.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.UiBtnMathNew.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiBtnMathNew.Location = New System.Drawing.Point(20, 36)
        Me.UiBtnMathNew.Name = "UiBtnMathNew"
        Me.UiBtnMathNew.Size = New System.Drawing.Size(98, 32)
        Me.UiBtnMathNew.TabIndex = 135
        Me.UiBtnMathNew.Text = "&New"
        Me.UiBtnMathNew.UseVisualStyleBackColor = True
        '
        'UiChkMathShowAllFormulas
        '
        Me.UiChkMathShowAllFormulas.BackColor = System.Drawing.Color.Transparent
        Me.UiChkMathShowAllFormulas.Location = New System.Drawing.Point(461, 56)
        Me.UiChkMathShowAllFormulas.Name = "UiChkMathShowAllFormulas"
        Me.UiChkMathShowAllFormulas.Size = New System.Drawing.Size(190, 17)
        Me.UiChkMathShowAllFormulas.TabIndex = 138
        Me.UiChkMathShowAllFormulas.Text = "Show all formulas"
        '
        'UiBtnMathColors
        '
        Me.UiBtnMathColors.BackColor = System.Drawing.SystemColors.Control
        Me.UiBtnMathColors.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.UiBtnMathColors.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiBtnMathColors.Location = New System.Drawing.Point(332, 36)
        Me.UiBtnMathColors.Name = "UiBtnMathColors"
        Me.UiBtnMathColors.Size = New System.Drawing.Size(120, 32)
        Me.UiBtnMathColors.TabIndex = 137
        Me.UiBtnMathColors.Text = "Formula Colors"
        Me.UiBtnMathColors.UseVisualStyleBackColor = True
        '
        'UiBtnMathEdit
        '
        Me.UiBtnMathEdit.BackColor = System.Drawing.SystemColors.Control
        Me.UiBtnMathEdit.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.UiBtnMathEdit.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiBtnMathEdit.Location = New System.Drawing.Point(124, 36)
        Me.UiBtnMathEdit.Name = "UiBtnMathEdit"
        Me.UiBtnMathEdit.Size = New System.Drawing.Size(98, 32)
        Me.UiBtnMathEdit.TabIndex = 134
        Me.UiBtnMathEdit.Text = "&Edit"
        Me.UiBtnMathEdit.UseVisualStyleBackColor = True
        '
        'UiBtnMathDelete
        '
        Me.UiBtnMathDelete.BackColor = System.Drawing.SystemColors.Control
        Me.UiBtnMathDelete.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.UiBtnMathDelete.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiBtnMathDelete.Location = New System.Drawing.Point(228, 36)
        Me.UiBtnMathDelete.Name = "UiBtnMathDelete"
        Me.UiBtnMathDelete.Size = New System.Drawing.Size(98, 32)
        Me.UiBtnMathDelete.TabIndex = 136
        Me.UiBtnMathDelete.Text = "Delete"
        Me.UiBtnMathDelete.UseVisualStyleBackColor = True
        '
        'UsrPanelUrlGallanex9
        '
        Me.UsrPanelUrlGallanex9.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex9.Controls.Add(Me.GridEX_Functions)
        Me.UsrPanelUrlGallanex9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex9.Location = New System.Drawing.Point(0, 0)
        Me.UsrPanelUrlGallanex9.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex9.Name = "UsrPanelUrlGallanex9"
        Me.UsrPanelUrlGallanex9.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex9.PanelHelpURL = "http://www.vendor-help.example/help.aspx"
        Me.UsrPanelUrlGallanex9.PanelShowHelp = False
        Me.UsrPanelUrlGallanex9.PanelShowVideo = False
        Me.UsrPanelUrlGallanex9.PanelTitle = "Math"
        Me.UsrPanelUrlGallanex9.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex9.Size = New System.Drawing.Size(727, 334)
        Me.UsrPanelUrlGallanex9.TabIndex = 178
        '
        'GridEX_Functions
        '
        Me.GridEX_Functions.AllowCardSizing = False
        Me.GridEX_Functions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridEX_Functions.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.GridEX_Functions.ColumnAutoResize = True
        GridEX_Functions_DesignTimeLayout.LayoutString = resources.GetString("GridEX_Functions_DesignTimeLayout.LayoutString")
        Me.GridEX_Functions.DesignTimeLayout = GridEX_Functions_DesignTimeLayout
        Me.GridEX_Functions.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GridEX_Functions.GroupByBoxVisible = False
        Me.GridEX_Functions.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
        Me.GridEX_Functions.Location = New System.Drawing.Point(-1, 28)
        Me.GridEX_Functions.Name = "GridEX_Functions"
        Me.GridEX_Functions.Size = New System.Drawing.Size(686, 304)
        Me.GridEX_Functions.TabIndex = 133
        '
        'TabRegistration
        '
        Me.TabRegistration.Controls.Add(Me.UsrPanelUrlGallanex16)
        Me.TabRegistration.Controls.Add(Me.usrPnlRegistration)
        Me.TabRegistration.ImageKey = "account.gif"
        Me.TabRegistration.Key = "TabRegistration"
        Me.TabRegistration.Location = New System.Drawing.Point(112, 0)
        Me.TabRegistration.Name = "TabRegistration"
        Me.TabRegistration.Size = New System.Drawing.Size(688, 500)
        Me.TabRegistration.TabStop = True
        Me.TabRegistration.Text = "Registration"
        '
        'UsrPanelUrlGallanex16
        '
        Me.UsrPanelUrlGallanex16.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UsrPanelUrlGallanex16.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex16.Controls.Add(Me.uiBtnAdminPanel)
        Me.UsrPanelUrlGallanex16.Controls.Add(Me.lblRuntimeMode)
        Me.UsrPanelUrlGallanex16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex16.Location = New System.Drawing.Point(0, 340)
        Me.UsrPanelUrlGallanex16.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex16.Name = "UsrPanelUrlGallanex16"
        Me.UsrPanelUrlGallanex16.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex16.PanelHelpURL = "http://www.vendor-help.example/help.aspx"
        Me.UsrPanelUrlGallanex16.PanelShowHelp = False
        Me.UsrPanelUrlGallanex16.PanelShowVideo = False
        Me.UsrPanelUrlGallanex16.PanelTitle = "Administration Options"
        Me.UsrPanelUrlGallanex16.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex16.Size = New System.Drawing.Size(688, 140)
        Me.UsrPanelUrlGallanex16.TabIndex = 188
        '
        'uiBtnAdminPanel
        '
        Me.uiBtnAdminPanel.BackColor = System.Drawing.Color.White
        Me.uiBtnAdminPanel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnAdminPanel.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnAdminPanel.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.uiBtnAdminPanel.ImageIndex = 1
        Me.uiBtnAdminPanel.Location = New System.Drawing.Point(13, 43)
        Me.uiBtnAdminPanel.Name = "uiBtnAdminPanel"
        Me.uiBtnAdminPanel.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnAdminPanel.Size = New System.Drawing.Size(255, 34)
        Me.uiBtnAdminPanel.TabIndex = 183
        Me.uiBtnAdminPanel.Text = "Open Administration Panel"
        Me.uiBtnAdminPanel.UseVisualStyleBackColor = True
        '
        'lblRuntimeMode
        '
        Me.lblRuntimeMode.BackColor = System.Drawing.Color.White
        Me.lblRuntimeMode.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRuntimeMode.ForeColor = System.Drawing.Color.Red
        Me.lblRuntimeMode.Location = New System.Drawing.Point(285, 26)
        Me.lblRuntimeMode.Name = "lblRuntimeMode"
        Me.lblRuntimeMode.Size = New System.Drawing.Size(397, 69)
        Me.lblRuntimeMode.TabIndex = 182
        Me.lblRuntimeMode.Text = "You are in 'Runtime' mode and can not change some options." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "To mak" & _
            "e changes please contact your ACT! database administrator."
        Me.lblRuntimeMode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblRuntimeMode.Visible = False
        '
        'usrPnlRegistration
        '
        Me.usrPnlRegistration.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.usrPnlRegistration.BackColor = System.Drawing.Color.White
        Me.usrPnlRegistration.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.usrPnlRegistration.Controls.Add(Me.lnkLoadedAssemblies)
        Me.usrPnlRegistration.Controls.Add(Me.Label32)
        Me.usrPnlRegistration.Controls.Add(Me.Panel6)
        Me.usrPnlRegistration.Controls.Add(Me.Label10)
        Me.usrPnlRegistration.Controls.Add(Me.linkPurchase)
        Me.usrPnlRegistration.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.usrPnlRegistration.Location = New System.Drawing.Point(0, 0)
        Me.usrPnlRegistration.Margin = New System.Windows.Forms.Padding(0)
        Me.usrPnlRegistration.Name = "usrPnlRegistration"
        Me.usrPnlRegistration.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.usrPnlRegistration.PanelHelpURL = "http://www.vendor-help.example/help.aspx"
        Me.usrPnlRegistration.PanelShowHelp = False
        Me.usrPnlRegistration.PanelShowVideo = False
        Me.usrPnlRegistration.PanelTitle = "Registration Information"
        Me.usrPnlRegistration.PanelTooltip = "Use this button to open the help video"
        Me.usrPnlRegistration.Size = New System.Drawing.Size(688, 341)
        Me.usrPnlRegistration.TabIndex = 181
        '
        'lnkLoadedAssemblies
        '
        Me.lnkLoadedAssemblies.AutoSize = True
        Me.lnkLoadedAssemblies.BackColor = System.Drawing.Color.Transparent
        Me.lnkLoadedAssemblies.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkLoadedAssemblies.Location = New System.Drawing.Point(33, 294)
        Me.lnkLoadedAssemblies.Name = "lnkLoadedAssemblies"
        Me.lnkLoadedAssemblies.Size = New System.Drawing.Size(112, 13)
        Me.lnkLoadedAssemblies.TabIndex = 164
        Me.lnkLoadedAssemblies.TabStop = True
        Me.lnkLoadedAssemblies.Text = "Plugin Information"
        '
        'Label32
        '
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        Me.Label32.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(33, 220)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(441, 40)
        Me.Label32.TabIndex = 159
        Me.Label32.Text = "To register this module please restart ACT! and enter your activation code on the" & _
            " startup screen."
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel6.Controls.Add(Me.txtSerialNumber)
        Me.Panel6.Controls.Add(Me.Label4)
        Me.Panel6.Controls.Add(Me.Label5)
        Me.Panel6.Controls.Add(Me.txtemail)
        Me.Panel6.Controls.Add(Me.Label6)
        Me.Panel6.Controls.Add(Me.Label7)
        Me.Panel6.Controls.Add(Me.txtContact)
        Me.Panel6.Controls.Add(Me.Label8)
        Me.Panel6.Controls.Add(Me.Label9)
        Me.Panel6.Location = New System.Drawing.Point(36, 38)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(438, 93)
        Me.Panel6.TabIndex = 135
        '
        'txtSerialNumber
        '
        Me.txtSerialNumber.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txtSerialNumber.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSerialNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSerialNumber.Location = New System.Drawing.Point(95, 10)
        Me.txtSerialNumber.Name = "txtSerialNumber"
        Me.txtSerialNumber.ReadOnly = True
        Me.txtSerialNumber.Size = New System.Drawing.Size(211, 23)
        Me.txtSerialNumber.TabIndex = 124
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(95, 17)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 15)
        Me.Label4.TabIndex = 130
        Me.Label4.Text = "SEE INIT"
        Me.Label4.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(53, 68)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(41, 15)
        Me.Label5.TabIndex = 129
        Me.Label5.Text = "email:"
        '
        'txtemail
        '
        Me.txtemail.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txtemail.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtemail.Location = New System.Drawing.Point(95, 62)
        Me.txtemail.Name = "txtemail"
        Me.txtemail.ReadOnly = True
        Me.txtemail.Size = New System.Drawing.Size(211, 23)
        Me.txtemail.TabIndex = 126
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(42, 41)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(51, 15)
        Me.Label6.TabIndex = 127
        Me.Label6.Text = "Contact:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(95, 67)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 15)
        Me.Label7.TabIndex = 132
        Me.Label7.Text = "SEE INIT"
        Me.Label7.Visible = False
        '
        'txtContact
        '
        Me.txtContact.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txtContact.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtContact.Location = New System.Drawing.Point(95, 36)
        Me.txtContact.Name = "txtContact"
        Me.txtContact.ReadOnly = True
        Me.txtContact.Size = New System.Drawing.Size(211, 23)
        Me.txtContact.TabIndex = 125
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(4, 16)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(90, 15)
        Me.Label8.TabIndex = 128
        Me.Label8.Text = "Serial Number:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(95, 43)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(56, 15)
        Me.Label9.TabIndex = 131
        Me.Label9.Text = "SEE INIT"
        Me.Label9.Visible = False
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label10.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label10.Location = New System.Drawing.Point(33, 137)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(441, 58)
        Me.Label10.TabIndex = 138
        Me.Label10.Text = resources.GetString("Label10.Text")
        '
        'linkPurchase
        '
        Me.linkPurchase.AutoSize = True
        Me.linkPurchase.BackColor = System.Drawing.Color.White
        Me.linkPurchase.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.linkPurchase.Location = New System.Drawing.Point(259, 289)
        Me.linkPurchase.Name = "linkPurchase"
        Me.linkPurchase.Size = New System.Drawing.Size(215, 18)
        Me.linkPurchase.TabIndex = 158
        Me.linkPurchase.TabStop = True
        Me.linkPurchase.Text = "Purchase a serial number"
        '
        'usrAboutToolkit
        '
        Me.Controls.Add(Me.UiTab3)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "usrAboutToolkit"
        Me.Size = New System.Drawing.Size(800, 500)
        CType(Me.odsViewNamesCustom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataTable1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ViewNames, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.odsViewNames, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiTab3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiTab3.ResumeLayout(False)
        Me.tbGeneral.ResumeLayout(False)
        Me.UsrPanelUrlGallanex13.ResumeLayout(False)
        Me.UsrPanelUrlGallanex12.ResumeLayout(False)
        Me.UsrPanelUrlGallanex3.ResumeLayout(False)
        Me.UsrPanelUrlGallanex3.PerformLayout()
        Me.UsrPanelUrlGallanex11.ResumeLayout(False)
        Me.UsrPanelUrlGallanex11.PerformLayout()
        Me.UsrPanelUrlGallanex4.ResumeLayout(False)
        Me.UsrPanelUrlGallanex4.PerformLayout()
        Me.UsrPanelUrlGallanex5.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.tbTables.ResumeLayout(False)
        Me.UsrPanelUrlGallanex10.ResumeLayout(False)
        Me.pnlToolkitAdmin.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        CType(Me.GridEXViews, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.tbViews.ResumeLayout(False)
        Me.UsrPanelUrlGallanex14.ResumeLayout(False)
        Me.UsrPanelUrlGallanex14.PerformLayout()
        Me.UsrPanelUrlGallanex7.ResumeLayout(False)
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UsrPanelUrlGallanex6.ResumeLayout(False)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UsrPanelUrlGallanex2.ResumeLayout(False)
        Me.UsrPanelUrlGallanex2.PerformLayout()
        Me.pnlViewNames.ResumeLayout(False)
        Me.pnlViewNames.PerformLayout()
        Me.tbUseForm.ResumeLayout(False)
        Me.UsrPanelUrlGallanex8.ResumeLayout(False)
        CType(Me.UiTab2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiTab2.ResumeLayout(False)
        Me.UiTabPage2.ResumeLayout(False)
        CType(Me.PictureBoxGallanex1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiTabFormsEdit.ResumeLayout(False)
        Me.uiTabFormsConsume.ResumeLayout(False)
        Me.tbMath.ResumeLayout(False)
        Me.UsrPanelUrlGallanex15.ResumeLayout(False)
        Me.UsrPanelUrlGallanex1.ResumeLayout(False)
        Me.UsrPanelUrlGallanex9.ResumeLayout(False)
        CType(Me.GridEX_Functions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabRegistration.ResumeLayout(False)
        Me.UsrPanelUrlGallanex16.ResumeLayout(False)
        Me.usrPnlRegistration.ResumeLayout(False)
        Me.usrPnlRegistration.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
