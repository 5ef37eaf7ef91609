Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Janus.Windows.ButtonBar
Imports Janus.Windows.GridEX

Partial Class usrAboutTasks
  Inherits System.Windows.Forms.UserControl

  'UserControl overrides dispose to clean up the component list.
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing Then
      If Not (components Is Nothing) Then
        components.Dispose()
      End If
    End If
    MyBase.Dispose(disposing)
  End Sub

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(usrAboutTasks))
    Dim GridEXActivityTypesEdit_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
    Dim GridEXActivityTypesProjects_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
    Me.UiChkFloat = New Janus.Windows.EditControls.UICheckBox()
    Me.btnAddTable = New System.Windows.Forms.Button()
    Me.ImageListWizard = New System.Windows.Forms.ImageList(Me.components)
    Me.ImageListGridEx = New System.Windows.Forms.ImageList(Me.components)
    Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
    Me.UiTab2 = New Janus.Windows.UI.Tab.UITab()
    Me.ImageListNav = New System.Windows.Forms.ImageList(Me.components)
    Me.UiTabPage1 = New Janus.Windows.UI.Tab.UITabPage()
    Me.UsrPanelUrlGallanex1 = New Gallanex.Common.Classes.usrPanelUrlGallanex()
    Me.uiChkOnlyActiveUsers = New System.Windows.Forms.CheckBox()
    Me.UsrPanelUrlGallanex3 = New Gallanex.Common.Classes.usrPanelUrlGallanex()
    Me.lblTimerInterval = New System.Windows.Forms.Label()
    Me.chkAutoRefresh = New System.Windows.Forms.CheckBox()
    Me.uitbarTimerInterval = New Janus.Windows.EditControls.UITrackBar()
    Me.UsrPanelUrlGallanex4 = New Gallanex.Common.Classes.usrPanelUrlGallanex()
    Me.UiChkSharedPreferences = New Janus.Windows.EditControls.UICheckBox()
    Me.txtPreferenceFolderPaths = New System.Windows.Forms.TextBox()
    Me.UsrPanelUrlGallanex5 = New Gallanex.Common.Classes.usrPanelUrlGallanex()
    Me.UiChkMasterSwitch = New Janus.Windows.EditControls.UICheckBox()
    Me.UiTabPage2 = New Janus.Windows.UI.Tab.UITabPage()
    Me.gpBoxProjectEditActivity = New Gallanex.Common.Classes.usrPanelUrlGallanex()
    Me.GridEXActivityTypesEdit = New Janus.Windows.GridEX.GridEX()
    Me.Label26 = New System.Windows.Forms.Label()
    Me.uiBtnManageActivities = New System.Windows.Forms.Button()
    Me.Label62 = New System.Windows.Forms.Label()
    Me.uiBtnDesignDataEntry = New System.Windows.Forms.Button()
    Me.Label38 = New System.Windows.Forms.Label()
    Me.Label68 = New System.Windows.Forms.Label()
    Me.gpBoxProjectTable = New Gallanex.Common.Classes.usrPanelUrlGallanex()
    Me.GridEXActivityTypesProjects = New Janus.Windows.GridEX.GridEX()
    Me.cboProjectCustomTable = New System.Windows.Forms.ComboBox()
    Me.chkProjectMasterSwitch = New System.Windows.Forms.CheckBox()
    Me.uiBtnInterfaceOptons = New System.Windows.Forms.Button()
    Me.uiBtnDataEntry = New System.Windows.Forms.Button()
    Me.Label27 = New System.Windows.Forms.Label()
    Me.uiBtnTableStructure = New System.Windows.Forms.Button()
    Me.Label67 = New System.Windows.Forms.Label()
    Me.Label55 = New System.Windows.Forms.Label()
    Me.TabRegistration = New Janus.Windows.UI.Tab.UITabPage()
    Me.usrPnlRegistration = New Gallanex.Common.Classes.usrPanelUrlGallanex()
    Me.lnkLoadedAssemblies = New System.Windows.Forms.LinkLabel()
    Me.Label32 = New System.Windows.Forms.Label()
    Me.Panel2 = New System.Windows.Forms.Panel()
    Me.txtSerialNumber = New System.Windows.Forms.TextBox()
    Me.Label17 = New System.Windows.Forms.Label()
    Me.Label22 = New System.Windows.Forms.Label()
    Me.txtemail = New System.Windows.Forms.TextBox()
    Me.Label23 = New System.Windows.Forms.Label()
    Me.Label24 = New System.Windows.Forms.Label()
    Me.txtContact = New System.Windows.Forms.TextBox()
    Me.Label25 = New System.Windows.Forms.Label()
    Me.Label29 = New System.Windows.Forms.Label()
    Me.Label30 = New System.Windows.Forms.Label()
    Me.linkPurchase = New System.Windows.Forms.LinkLabel()
    Me.UsrPanelUrlGallanex2 = New Gallanex.Common.Classes.usrPanelUrlGallanex()
    Me.uiBtnAdminPanel = New System.Windows.Forms.Button()
    Me.lblRuntimeMode = New System.Windows.Forms.Label()
    Me.ImageListPlusMinus = New System.Windows.Forms.ImageList(Me.components)
    Me.uiChkAlwaysStartupOnToday = New System.Windows.Forms.CheckBox()
    Me.Label1 = New System.Windows.Forms.Label()
    CType(Me.UiTab2, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.UiTab2.SuspendLayout()
    Me.UiTabPage1.SuspendLayout()
    Me.UsrPanelUrlGallanex1.SuspendLayout()
    Me.UsrPanelUrlGallanex3.SuspendLayout()
    Me.UsrPanelUrlGallanex4.SuspendLayout()
    Me.UsrPanelUrlGallanex5.SuspendLayout()
    Me.UiTabPage2.SuspendLayout()
    Me.gpBoxProjectEditActivity.SuspendLayout()
    CType(Me.GridEXActivityTypesEdit, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.gpBoxProjectTable.SuspendLayout()
    CType(Me.GridEXActivityTypesProjects, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.TabRegistration.SuspendLayout()
    Me.usrPnlRegistration.SuspendLayout()
    Me.Panel2.SuspendLayout()
    Me.UsrPanelUrlGallanex2.SuspendLayout()
    Me.SuspendLayout()
    '
    'UiChkFloat
    '
    Me.UiChkFloat.AutoSize = True
    Me.UiChkFloat.BackColor = System.Drawing.Color.Transparent
    Me.UiChkFloat.Location = New System.Drawing.Point(309, 44)
    Me.UiChkFloat.Name = "UiChkFloat"
    Me.UiChkFloat.Size = New System.Drawing.Size(316, 18)
    Me.UiChkFloat.TabIndex = 116
    Me.UiChkFloat.Text = "Open this view on a second monitor. (Requires restart)"
    '
    'btnAddTable
    '
    Me.btnAddTable.BackColor = System.Drawing.Color.Transparent
    Me.btnAddTable.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.btnAddTable.ImageKey = "wizard.bmp"
    Me.btnAddTable.ImageList = Me.ImageListWizard
    Me.btnAddTable.Location = New System.Drawing.Point(46, 181)
    Me.btnAddTable.Name = "btnAddTable"
    Me.btnAddTable.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
    Me.btnAddTable.Size = New System.Drawing.Size(225, 52)
    Me.btnAddTable.TabIndex = 128
    Me.btnAddTable.Text = """Project Tracking""                Installation Wizard"
    Me.btnAddTable.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.btnAddTable.UseVisualStyleBackColor = False
    '
    'ImageListWizard
    '
    Me.ImageListWizard.ImageStream = CType(resources.GetObject("ImageListWizard.ImageStream"), System.Windows.Forms.ImageListStreamer)
    Me.ImageListWizard.TransparentColor = System.Drawing.Color.Fuchsia
    Me.ImageListWizard.Images.SetKeyName(0, "wizard.bmp")
    '
    'ImageListGridEx
    '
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
    Me.ImageListGridEx.Images.SetKeyName(9, "wizard.bmp")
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
    'UiTab2
    '
    Me.UiTab2.Dock = System.Windows.Forms.DockStyle.Fill
    Me.UiTab2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.UiTab2.ImageList = Me.ImageListNav
    Me.UiTab2.ItemSize = New System.Drawing.Size(110, 30)
    Me.UiTab2.Location = New System.Drawing.Point(0, 0)
    Me.UiTab2.Name = "UiTab2"
    Me.UiTab2.Office2007ColorScheme = Janus.Windows.UI.Office2007ColorScheme.Custom
    Me.UiTab2.Office2007CustomColor = System.Drawing.Color.White
    Me.UiTab2.PageBorder = CType(2, Janus.Windows.UI.Tab.PageBorder)
    Me.UiTab2.Size = New System.Drawing.Size(800, 500)
    Me.UiTab2.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
    Me.UiTab2.TabIndex = 178
    Me.UiTab2.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.UiTabPage1, Me.UiTabPage2, Me.TabRegistration})
    Me.UiTab2.TabStripAlignment = CType(1, Janus.Windows.UI.Tab.TabStripAlignment)
    Me.UiTab2.TextOrientation = CType(2, Janus.Windows.UI.Tab.TextOrientation)
    Me.UiTab2.VisualStyle = CType(5, Janus.Windows.UI.Tab.TabVisualStyle)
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
    Me.ImageListNav.Images.SetKeyName(11, "account.gif")
    '
    'UiTabPage1
    '
    Me.UiTabPage1.Controls.Add(Me.UsrPanelUrlGallanex1)
    Me.UiTabPage1.Controls.Add(Me.UsrPanelUrlGallanex3)
    Me.UiTabPage1.Controls.Add(Me.UsrPanelUrlGallanex4)
    Me.UiTabPage1.Controls.Add(Me.UsrPanelUrlGallanex5)
    Me.UiTabPage1.ImageKey = "General.bmp"
    Me.UiTabPage1.Key = "TabAbout"
    Me.UiTabPage1.Location = New System.Drawing.Point(112, 0)
    Me.UiTabPage1.Name = "UiTabPage1"
    Me.UiTabPage1.Size = New System.Drawing.Size(688, 500)
    Me.UiTabPage1.TabStop = True
    Me.UiTabPage1.Text = "General"
    '
    'UsrPanelUrlGallanex1
    '
    Me.UsrPanelUrlGallanex1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.UsrPanelUrlGallanex1.BackColor = System.Drawing.Color.White
    Me.UsrPanelUrlGallanex1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.UsrPanelUrlGallanex1.Controls.Add(Me.Label1)
    Me.UsrPanelUrlGallanex1.Controls.Add(Me.uiChkAlwaysStartupOnToday)
    Me.UsrPanelUrlGallanex1.Controls.Add(Me.uiChkOnlyActiveUsers)
    Me.UsrPanelUrlGallanex1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.UsrPanelUrlGallanex1.Location = New System.Drawing.Point(0, 285)
    Me.UsrPanelUrlGallanex1.Margin = New System.Windows.Forms.Padding(0)
    Me.UsrPanelUrlGallanex1.Name = "UsrPanelUrlGallanex1"
    Me.UsrPanelUrlGallanex1.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
    Me.UsrPanelUrlGallanex1.PanelHelpURL = "http://vendor.example/help.aspx"
    Me.UsrPanelUrlGallanex1.PanelShowHelp = False
    Me.UsrPanelUrlGallanex1.PanelShowVideo = False
    Me.UsrPanelUrlGallanex1.PanelTitle = "Users and Date Range"
    Me.UsrPanelUrlGallanex1.PanelTooltip = "Use this button to open the help video"
    Me.UsrPanelUrlGallanex1.Size = New System.Drawing.Size(688, 100)
    Me.UsrPanelUrlGallanex1.TabIndex = 180
    '
    'uiChkOnlyActiveUsers
    '
    Me.uiChkOnlyActiveUsers.AutoSize = True
    Me.uiChkOnlyActiveUsers.Location = New System.Drawing.Point(21, 50)
    Me.uiChkOnlyActiveUsers.Name = "uiChkOnlyActiveUsers"
    Me.uiChkOnlyActiveUsers.Size = New System.Drawing.Size(158, 19)
    Me.uiChkOnlyActiveUsers.TabIndex = 180
    Me.uiChkOnlyActiveUsers.Text = "Only display active users"
    Me.uiChkOnlyActiveUsers.UseVisualStyleBackColor = True
    '
    'UsrPanelUrlGallanex3
    '
    Me.UsrPanelUrlGallanex3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.UsrPanelUrlGallanex3.BackColor = System.Drawing.Color.White
    Me.UsrPanelUrlGallanex3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.UsrPanelUrlGallanex3.Controls.Add(Me.lblTimerInterval)
    Me.UsrPanelUrlGallanex3.Controls.Add(Me.chkAutoRefresh)
    Me.UsrPanelUrlGallanex3.Controls.Add(Me.uitbarTimerInterval)
    Me.UsrPanelUrlGallanex3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.UsrPanelUrlGallanex3.Location = New System.Drawing.Point(0, 186)
    Me.UsrPanelUrlGallanex3.Margin = New System.Windows.Forms.Padding(0)
    Me.UsrPanelUrlGallanex3.Name = "UsrPanelUrlGallanex3"
    Me.UsrPanelUrlGallanex3.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
    Me.UsrPanelUrlGallanex3.PanelHelpURL = "http://vendor.example/help.aspx"
    Me.UsrPanelUrlGallanex3.PanelShowHelp = False
    Me.UsrPanelUrlGallanex3.PanelShowVideo = False
    Me.UsrPanelUrlGallanex3.PanelTitle = "Auto refresh"
    Me.UsrPanelUrlGallanex3.PanelTooltip = "Use this button to open the help video"
    Me.UsrPanelUrlGallanex3.Size = New System.Drawing.Size(688, 100)
    Me.UsrPanelUrlGallanex3.TabIndex = 179
    '
    'lblTimerInterval
    '
    Me.lblTimerInterval.BackColor = System.Drawing.Color.Transparent
    Me.lblTimerInterval.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblTimerInterval.ForeColor = System.Drawing.Color.Gray
    Me.lblTimerInterval.Location = New System.Drawing.Point(250, 40)
    Me.lblTimerInterval.Name = "lblTimerInterval"
    Me.lblTimerInterval.Size = New System.Drawing.Size(94, 11)
    Me.lblTimerInterval.TabIndex = 45
    Me.lblTimerInterval.Text = "15 Minutes"
    Me.lblTimerInterval.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'chkAutoRefresh
    '
    Me.chkAutoRefresh.BackColor = System.Drawing.Color.Transparent
    Me.chkAutoRefresh.Location = New System.Drawing.Point(20, 45)
    Me.chkAutoRefresh.Name = "chkAutoRefresh"
    Me.chkAutoRefresh.Size = New System.Drawing.Size(227, 20)
    Me.chkAutoRefresh.TabIndex = 1
    Me.chkAutoRefresh.Text = "Automatically Refresh Every "
    Me.chkAutoRefresh.UseVisualStyleBackColor = False
    '
    'uitbarTimerInterval
    '
    Me.uitbarTimerInterval.BackColor = System.Drawing.Color.Transparent
    Me.uitbarTimerInterval.Location = New System.Drawing.Point(250, 50)
    Me.uitbarTimerInterval.Maximum = 30
    Me.uitbarTimerInterval.Name = "uitbarTimerInterval"
    Me.uitbarTimerInterval.Size = New System.Drawing.Size(150, 25)
    Me.uitbarTimerInterval.TabIndex = 44
    Me.uitbarTimerInterval.ThumbColor = System.Drawing.SystemColors.Control
    Me.uitbarTimerInterval.TickStyle = System.Windows.Forms.TickStyle.None
    Me.uitbarTimerInterval.Value = 15
    '
    'UsrPanelUrlGallanex4
    '
    Me.UsrPanelUrlGallanex4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.UsrPanelUrlGallanex4.BackColor = System.Drawing.Color.White
    Me.UsrPanelUrlGallanex4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.UsrPanelUrlGallanex4.Controls.Add(Me.UiChkSharedPreferences)
    Me.UsrPanelUrlGallanex4.Controls.Add(Me.txtPreferenceFolderPaths)
    Me.UsrPanelUrlGallanex4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.UsrPanelUrlGallanex4.Location = New System.Drawing.Point(0, 87)
    Me.UsrPanelUrlGallanex4.Margin = New System.Windows.Forms.Padding(0)
    Me.UsrPanelUrlGallanex4.Name = "UsrPanelUrlGallanex4"
    Me.UsrPanelUrlGallanex4.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
    Me.UsrPanelUrlGallanex4.PanelHelpURL = "http://vendor.example/help.aspx"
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
    Me.UiChkSharedPreferences.TabIndex = 129
    Me.UiChkSharedPreferences.Text = "User shared preferences"
    '
    'txtPreferenceFolderPaths
    '
    Me.txtPreferenceFolderPaths.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.txtPreferenceFolderPaths.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
    Me.txtPreferenceFolderPaths.Location = New System.Drawing.Point(185, 40)
    Me.txtPreferenceFolderPaths.Multiline = True
    Me.txtPreferenceFolderPaths.Name = "txtPreferenceFolderPaths"
    Me.txtPreferenceFolderPaths.ReadOnly = True
    Me.txtPreferenceFolderPaths.Size = New System.Drawing.Size(485, 40)
    Me.txtPreferenceFolderPaths.TabIndex = 126
    '
    'UsrPanelUrlGallanex5
    '
    Me.UsrPanelUrlGallanex5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.UsrPanelUrlGallanex5.BackColor = System.Drawing.Color.White
    Me.UsrPanelUrlGallanex5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.UsrPanelUrlGallanex5.Controls.Add(Me.UiChkMasterSwitch)
    Me.UsrPanelUrlGallanex5.Controls.Add(Me.UiChkFloat)
    Me.UsrPanelUrlGallanex5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.UsrPanelUrlGallanex5.Location = New System.Drawing.Point(0, 0)
    Me.UsrPanelUrlGallanex5.Margin = New System.Windows.Forms.Padding(0)
    Me.UsrPanelUrlGallanex5.Name = "UsrPanelUrlGallanex5"
    Me.UsrPanelUrlGallanex5.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
    Me.UsrPanelUrlGallanex5.PanelHelpURL = "http://vendor.example/help.aspx"
    Me.UsrPanelUrlGallanex5.PanelShowHelp = False
    Me.UsrPanelUrlGallanex5.PanelShowVideo = False
    Me.UsrPanelUrlGallanex5.PanelTitle = "Task List View"
    Me.UsrPanelUrlGallanex5.PanelTooltip = "Use this button to open the help video"
    Me.UsrPanelUrlGallanex5.Size = New System.Drawing.Size(688, 88)
    Me.UsrPanelUrlGallanex5.TabIndex = 177
    '
    'UiChkMasterSwitch
    '
    Me.UiChkMasterSwitch.AutoSize = True
    Me.UiChkMasterSwitch.BackColor = System.Drawing.Color.Transparent
    Me.UiChkMasterSwitch.Location = New System.Drawing.Point(20, 44)
    Me.UiChkMasterSwitch.Name = "UiChkMasterSwitch"
    Me.UiChkMasterSwitch.Size = New System.Drawing.Size(242, 18)
    Me.UiChkMasterSwitch.TabIndex = 121
    Me.UiChkMasterSwitch.Text = "Activate task list module ( Master switch )"
    '
    'UiTabPage2
    '
    Me.UiTabPage2.Controls.Add(Me.gpBoxProjectEditActivity)
    Me.UiTabPage2.Controls.Add(Me.gpBoxProjectTable)
    Me.UiTabPage2.ImageKey = "Projects.jpg"
    Me.UiTabPage2.Key = "TabProjects"
    Me.UiTabPage2.Location = New System.Drawing.Point(112, 0)
    Me.UiTabPage2.Name = "UiTabPage2"
    Me.UiTabPage2.Size = New System.Drawing.Size(688, 500)
    Me.UiTabPage2.TabStop = True
    Me.UiTabPage2.Text = "Projects"
    '
    'gpBoxProjectEditActivity
    '
    Me.gpBoxProjectEditActivity.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.gpBoxProjectEditActivity.BackColor = System.Drawing.Color.White
    Me.gpBoxProjectEditActivity.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.gpBoxProjectEditActivity.Controls.Add(Me.GridEXActivityTypesEdit)
    Me.gpBoxProjectEditActivity.Controls.Add(Me.Label26)
    Me.gpBoxProjectEditActivity.Controls.Add(Me.uiBtnManageActivities)
    Me.gpBoxProjectEditActivity.Controls.Add(Me.Label62)
    Me.gpBoxProjectEditActivity.Controls.Add(Me.uiBtnDesignDataEntry)
    Me.gpBoxProjectEditActivity.Controls.Add(Me.Label38)
    Me.gpBoxProjectEditActivity.Controls.Add(Me.Label68)
    Me.gpBoxProjectEditActivity.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.gpBoxProjectEditActivity.Location = New System.Drawing.Point(0, 256)
    Me.gpBoxProjectEditActivity.Margin = New System.Windows.Forms.Padding(0)
    Me.gpBoxProjectEditActivity.Name = "gpBoxProjectEditActivity"
    Me.gpBoxProjectEditActivity.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
    Me.gpBoxProjectEditActivity.PanelHelpURL = "http://vendor.example/help.aspx"
    Me.gpBoxProjectEditActivity.PanelShowHelp = False
    Me.gpBoxProjectEditActivity.PanelShowVideo = False
    Me.gpBoxProjectEditActivity.PanelTitle = "Edit Activity Options"
    Me.gpBoxProjectEditActivity.PanelTooltip = "Use this button to open the help video"
    Me.gpBoxProjectEditActivity.Size = New System.Drawing.Size(688, 201)
    Me.gpBoxProjectEditActivity.TabIndex = 173
    '
    'GridEXActivityTypesEdit
    '
    Me.GridEXActivityTypesEdit.BorderStyle = CType(1, Janus.Windows.GridEX.BorderStyle)
    Me.GridEXActivityTypesEdit.ColumnAutoResize = True
    Me.GridEXActivityTypesEdit.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
    GridEXActivityTypesEdit_DesignTimeLayout.LayoutString = resources.GetString("GridEXActivityTypesEdit_DesignTimeLayout.LayoutString")
    Me.GridEXActivityTypesEdit.DesignTimeLayout = GridEXActivityTypesEdit_DesignTimeLayout
    Me.GridEXActivityTypesEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
    Me.GridEXActivityTypesEdit.GridLineColor = System.Drawing.SystemColors.ActiveBorder
    Me.GridEXActivityTypesEdit.GridLines = CType(1, Janus.Windows.GridEX.GridLines)
    Me.GridEXActivityTypesEdit.GridLineStyle = CType(2, Janus.Windows.GridEX.GridLineStyle)
    Me.GridEXActivityTypesEdit.GroupByBoxVisible = False
    Me.GridEXActivityTypesEdit.HideSelection = CType(1, Janus.Windows.GridEX.HideSelection)
    Me.GridEXActivityTypesEdit.Location = New System.Drawing.Point(298, 62)
    Me.GridEXActivityTypesEdit.Name = "GridEXActivityTypesEdit"
    Me.GridEXActivityTypesEdit.Size = New System.Drawing.Size(184, 123)
    Me.GridEXActivityTypesEdit.TabIndex = 177
    '
    'Label26
    '
    Me.Label26.BackColor = System.Drawing.Color.Transparent
    Me.Label26.Location = New System.Drawing.Point(36, 66)
    Me.Label26.Name = "Label26"
    Me.Label26.Size = New System.Drawing.Size(238, 41)
    Me.Label26.TabIndex = 182
    Me.Label26.Text = "Design your own 'Edit Activity"" forms for any activity type."
    '
    'uiBtnManageActivities
    '
    Me.uiBtnManageActivities.BackColor = System.Drawing.SystemColors.Control
    Me.uiBtnManageActivities.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.uiBtnManageActivities.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.uiBtnManageActivities.ImageKey = "Act.UI.ITaskView.ico"
    Me.uiBtnManageActivities.ImageList = Me.ImageListGridEx
    Me.uiBtnManageActivities.Location = New System.Drawing.Point(503, 116)
    Me.uiBtnManageActivities.Name = "uiBtnManageActivities"
    Me.uiBtnManageActivities.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
    Me.uiBtnManageActivities.Size = New System.Drawing.Size(203, 38)
    Me.uiBtnManageActivities.TabIndex = 187
    Me.uiBtnManageActivities.Text = "Manage Activity Types"
    Me.uiBtnManageActivities.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.uiBtnManageActivities.UseVisualStyleBackColor = False
    '
    'Label62
    '
    Me.Label62.AutoSize = True
    Me.Label62.BackColor = System.Drawing.Color.Transparent
    Me.Label62.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label62.Location = New System.Drawing.Point(36, 44)
    Me.Label62.Name = "Label62"
    Me.Label62.Size = New System.Drawing.Size(173, 13)
    Me.Label62.TabIndex = 184
    Me.Label62.Text = "Activity data-entry forms"
    '
    'uiBtnDesignDataEntry
    '
    Me.uiBtnDesignDataEntry.BackColor = System.Drawing.SystemColors.Control
    Me.uiBtnDesignDataEntry.Enabled = False
    Me.uiBtnDesignDataEntry.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.uiBtnDesignDataEntry.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.uiBtnDesignDataEntry.ImageKey = "Gallanex.UI.Toolkit.EditForm.bmp"
    Me.uiBtnDesignDataEntry.ImageList = Me.ImageListGridEx
    Me.uiBtnDesignDataEntry.Location = New System.Drawing.Point(503, 62)
    Me.uiBtnDesignDataEntry.Name = "uiBtnDesignDataEntry"
    Me.uiBtnDesignDataEntry.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
    Me.uiBtnDesignDataEntry.Size = New System.Drawing.Size(203, 38)
    Me.uiBtnDesignDataEntry.TabIndex = 185
    Me.uiBtnDesignDataEntry.Text = "Design ""Edit Activity"" form"
    Me.uiBtnDesignDataEntry.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.uiBtnDesignDataEntry.UseVisualStyleBackColor = False
    '
    'Label38
    '
    Me.Label38.BackColor = System.Drawing.Color.Transparent
    Me.Label38.Location = New System.Drawing.Point(36, 116)
    Me.Label38.Name = "Label38"
    Me.Label38.Size = New System.Drawing.Size(232, 69)
    Me.Label38.TabIndex = 183
    Me.Label38.Text = "Your customized ""Edit Activity"" forms can hold information such as ""Billing Amount"" or ""Actual Hours"" for a specific activity."
    '
    'Label68
    '
    Me.Label68.BackColor = System.Drawing.Color.Transparent
    Me.Label68.Location = New System.Drawing.Point(295, 44)
    Me.Label68.Name = "Label68"
    Me.Label68.Size = New System.Drawing.Size(202, 15)
    Me.Label68.TabIndex = 181
    Me.Label68.Text = "Select the activities to customize:"
    '
    'gpBoxProjectTable
    '
    Me.gpBoxProjectTable.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.gpBoxProjectTable.BackColor = System.Drawing.Color.White
    Me.gpBoxProjectTable.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.gpBoxProjectTable.Controls.Add(Me.GridEXActivityTypesProjects)
    Me.gpBoxProjectTable.Controls.Add(Me.cboProjectCustomTable)
    Me.gpBoxProjectTable.Controls.Add(Me.chkProjectMasterSwitch)
    Me.gpBoxProjectTable.Controls.Add(Me.uiBtnInterfaceOptons)
    Me.gpBoxProjectTable.Controls.Add(Me.btnAddTable)
    Me.gpBoxProjectTable.Controls.Add(Me.uiBtnDataEntry)
    Me.gpBoxProjectTable.Controls.Add(Me.Label27)
    Me.gpBoxProjectTable.Controls.Add(Me.uiBtnTableStructure)
    Me.gpBoxProjectTable.Controls.Add(Me.Label67)
    Me.gpBoxProjectTable.Controls.Add(Me.Label55)
    Me.gpBoxProjectTable.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.gpBoxProjectTable.Location = New System.Drawing.Point(0, 0)
    Me.gpBoxProjectTable.Margin = New System.Windows.Forms.Padding(0)
    Me.gpBoxProjectTable.Name = "gpBoxProjectTable"
    Me.gpBoxProjectTable.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
    Me.gpBoxProjectTable.PanelHelpURL = "http://vendor.example/help.aspx"
    Me.gpBoxProjectTable.PanelShowHelp = False
    Me.gpBoxProjectTable.PanelShowVideo = False
    Me.gpBoxProjectTable.PanelTitle = "Project Tracking"
    Me.gpBoxProjectTable.PanelTooltip = "Use this button to open the help video"
    Me.gpBoxProjectTable.Size = New System.Drawing.Size(688, 257)
    Me.gpBoxProjectTable.TabIndex = 174
    '
    'GridEXActivityTypesProjects
    '
    Me.GridEXActivityTypesProjects.BorderStyle = CType(1, Janus.Windows.GridEX.BorderStyle)
    Me.GridEXActivityTypesProjects.ColumnAutoResize = True
    Me.GridEXActivityTypesProjects.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
    GridEXActivityTypesProjects_DesignTimeLayout.LayoutString = resources.GetString("GridEXActivityTypesProjects_DesignTimeLayout.LayoutString")
    Me.GridEXActivityTypesProjects.DesignTimeLayout = GridEXActivityTypesProjects_DesignTimeLayout
    Me.GridEXActivityTypesProjects.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
    Me.GridEXActivityTypesProjects.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.GridEXActivityTypesProjects.GridLineColor = System.Drawing.SystemColors.ActiveBorder
    Me.GridEXActivityTypesProjects.GridLines = CType(1, Janus.Windows.GridEX.GridLines)
    Me.GridEXActivityTypesProjects.GridLineStyle = CType(2, Janus.Windows.GridEX.GridLineStyle)
    Me.GridEXActivityTypesProjects.GroupByBoxVisible = False
    Me.GridEXActivityTypesProjects.Location = New System.Drawing.Point(298, 59)
    Me.GridEXActivityTypesProjects.Name = "GridEXActivityTypesProjects"
    Me.GridEXActivityTypesProjects.Size = New System.Drawing.Size(184, 176)
    Me.GridEXActivityTypesProjects.TabIndex = 21
    '
    'cboProjectCustomTable
    '
    Me.cboProjectCustomTable.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cboProjectCustomTable.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.cboProjectCustomTable.FormattingEnabled = True
    Me.cboProjectCustomTable.Location = New System.Drawing.Point(43, 83)
    Me.cboProjectCustomTable.Name = "cboProjectCustomTable"
    Me.cboProjectCustomTable.Size = New System.Drawing.Size(226, 23)
    Me.cboProjectCustomTable.TabIndex = 3
    '
    'chkProjectMasterSwitch
    '
    Me.chkProjectMasterSwitch.AutoSize = True
    Me.chkProjectMasterSwitch.BackColor = System.Drawing.Color.Transparent
    Me.chkProjectMasterSwitch.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.chkProjectMasterSwitch.Location = New System.Drawing.Point(21, 40)
    Me.chkProjectMasterSwitch.Name = "chkProjectMasterSwitch"
    Me.chkProjectMasterSwitch.Size = New System.Drawing.Size(261, 17)
    Me.chkProjectMasterSwitch.TabIndex = 2
    Me.chkProjectMasterSwitch.Text = "Attach activities into a project table"
    Me.chkProjectMasterSwitch.UseVisualStyleBackColor = False
    '
    'uiBtnInterfaceOptons
    '
    Me.uiBtnInterfaceOptons.BackColor = System.Drawing.SystemColors.Control
    Me.uiBtnInterfaceOptons.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.uiBtnInterfaceOptons.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.uiBtnInterfaceOptons.ImageKey = "Gallanex.UI.CalendarProjects.ico"
    Me.uiBtnInterfaceOptons.ImageList = Me.ImageListGridEx
    Me.uiBtnInterfaceOptons.Location = New System.Drawing.Point(503, 186)
    Me.uiBtnInterfaceOptons.Name = "uiBtnInterfaceOptons"
    Me.uiBtnInterfaceOptons.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
    Me.uiBtnInterfaceOptons.Size = New System.Drawing.Size(203, 38)
    Me.uiBtnInterfaceOptons.TabIndex = 180
    Me.uiBtnInterfaceOptons.Text = "Calendar Options"
    Me.uiBtnInterfaceOptons.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.uiBtnInterfaceOptons.UseVisualStyleBackColor = False
    '
    'uiBtnDataEntry
    '
    Me.uiBtnDataEntry.BackColor = System.Drawing.SystemColors.Control
    Me.uiBtnDataEntry.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.uiBtnDataEntry.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.uiBtnDataEntry.ImageKey = "Gallanex.UI.Toolkit.EditForm2.bmp"
    Me.uiBtnDataEntry.ImageList = Me.ImageListGridEx
    Me.uiBtnDataEntry.Location = New System.Drawing.Point(503, 126)
    Me.uiBtnDataEntry.Name = "uiBtnDataEntry"
    Me.uiBtnDataEntry.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
    Me.uiBtnDataEntry.Size = New System.Drawing.Size(203, 38)
    Me.uiBtnDataEntry.TabIndex = 177
    Me.uiBtnDataEntry.Text = "Design Data-Entry"
    Me.uiBtnDataEntry.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.uiBtnDataEntry.UseVisualStyleBackColor = False
    '
    'Label27
    '
    Me.Label27.BackColor = System.Drawing.Color.Transparent
    Me.Label27.Location = New System.Drawing.Point(43, 116)
    Me.Label27.Name = "Label27"
    Me.Label27.Size = New System.Drawing.Size(229, 61)
    Me.Label27.TabIndex = 129
    Me.Label27.Text = "When you create or edit an exisitng activity you will be asked to attach these types of activities to your selected project. "
    '
    'uiBtnTableStructure
    '
    Me.uiBtnTableStructure.BackColor = System.Drawing.SystemColors.Control
    Me.uiBtnTableStructure.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.uiBtnTableStructure.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.uiBtnTableStructure.ImageKey = "Gallanex.UI.Toolkit.EditTables.bmp"
    Me.uiBtnTableStructure.ImageList = Me.ImageListGridEx
    Me.uiBtnTableStructure.Location = New System.Drawing.Point(503, 59)
    Me.uiBtnTableStructure.Name = "uiBtnTableStructure"
    Me.uiBtnTableStructure.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
    Me.uiBtnTableStructure.Size = New System.Drawing.Size(203, 38)
    Me.uiBtnTableStructure.TabIndex = 176
    Me.uiBtnTableStructure.Text = "Table Structure"
    Me.uiBtnTableStructure.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.uiBtnTableStructure.UseVisualStyleBackColor = False
    '
    'Label67
    '
    Me.Label67.BackColor = System.Drawing.Color.Transparent
    Me.Label67.Location = New System.Drawing.Point(43, 63)
    Me.Label67.Name = "Label67"
    Me.Label67.Size = New System.Drawing.Size(222, 15)
    Me.Label67.TabIndex = 130
    Me.Label67.Text = "Select your project table to track into:"
    '
    'Label55
    '
    Me.Label55.BackColor = System.Drawing.Color.Transparent
    Me.Label55.Location = New System.Drawing.Point(295, 41)
    Me.Label55.Name = "Label55"
    Me.Label55.Size = New System.Drawing.Size(179, 15)
    Me.Label55.TabIndex = 22
    Me.Label55.Text = "Select the activities to attach:"
    '
    'TabRegistration
    '
    Me.TabRegistration.Controls.Add(Me.usrPnlRegistration)
    Me.TabRegistration.Controls.Add(Me.UsrPanelUrlGallanex2)
    Me.TabRegistration.ImageKey = "account.gif"
    Me.TabRegistration.Key = "TabRegistration"
    Me.TabRegistration.Location = New System.Drawing.Point(112, 0)
    Me.TabRegistration.Name = "TabRegistration"
    Me.TabRegistration.Size = New System.Drawing.Size(688, 500)
    Me.TabRegistration.TabStop = True
    Me.TabRegistration.Text = "Registration"
    '
    'usrPnlRegistration
    '
    Me.usrPnlRegistration.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.usrPnlRegistration.BackColor = System.Drawing.Color.White
    Me.usrPnlRegistration.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.usrPnlRegistration.Controls.Add(Me.lnkLoadedAssemblies)
    Me.usrPnlRegistration.Controls.Add(Me.Label32)
    Me.usrPnlRegistration.Controls.Add(Me.Panel2)
    Me.usrPnlRegistration.Controls.Add(Me.Label30)
    Me.usrPnlRegistration.Controls.Add(Me.linkPurchase)
    Me.usrPnlRegistration.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.usrPnlRegistration.Location = New System.Drawing.Point(0, 0)
    Me.usrPnlRegistration.Margin = New System.Windows.Forms.Padding(0)
    Me.usrPnlRegistration.Name = "usrPnlRegistration"
    Me.usrPnlRegistration.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
    Me.usrPnlRegistration.PanelHelpURL = "http://vendor.example/help.aspx"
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
    Me.lnkLoadedAssemblies.Location = New System.Drawing.Point(40, 294)
    Me.lnkLoadedAssemblies.Name = "lnkLoadedAssemblies"
    Me.lnkLoadedAssemblies.Size = New System.Drawing.Size(112, 13)
    Me.lnkLoadedAssemblies.TabIndex = 179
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
    Me.Label32.Text = "To register this module please restart ACT! and enter your activation code on the startup screen."
    '
    'Panel2
    '
    Me.Panel2.BackColor = System.Drawing.Color.FromArgb(153, 204, 255)
    Me.Panel2.Controls.Add(Me.txtSerialNumber)
    Me.Panel2.Controls.Add(Me.Label17)
    Me.Panel2.Controls.Add(Me.Label22)
    Me.Panel2.Controls.Add(Me.txtemail)
    Me.Panel2.Controls.Add(Me.Label23)
    Me.Panel2.Controls.Add(Me.Label24)
    Me.Panel2.Controls.Add(Me.txtContact)
    Me.Panel2.Controls.Add(Me.Label25)
    Me.Panel2.Controls.Add(Me.Label29)
    Me.Panel2.Location = New System.Drawing.Point(36, 38)
    Me.Panel2.Name = "Panel2"
    Me.Panel2.Size = New System.Drawing.Size(438, 93)
    Me.Panel2.TabIndex = 135
    '
    'txtSerialNumber
    '
    Me.txtSerialNumber.BackColor = System.Drawing.Color.FromArgb(224, 224, 224)
    Me.txtSerialNumber.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
    Me.txtSerialNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txtSerialNumber.Location = New System.Drawing.Point(95, 10)
    Me.txtSerialNumber.Name = "txtSerialNumber"
    Me.txtSerialNumber.ReadOnly = True
    Me.txtSerialNumber.Size = New System.Drawing.Size(211, 23)
    Me.txtSerialNumber.TabIndex = 124
    '
    'Label17
    '
    Me.Label17.AutoSize = True
    Me.Label17.BackColor = System.Drawing.Color.Transparent
    Me.Label17.Location = New System.Drawing.Point(95, 17)
    Me.Label17.Name = "Label17"
    Me.Label17.Size = New System.Drawing.Size(56, 15)
    Me.Label17.TabIndex = 130
    Me.Label17.Text = "SEE INIT"
    Me.Label17.Visible = False
    '
    'Label22
    '
    Me.Label22.AutoSize = True
    Me.Label22.BackColor = System.Drawing.Color.Transparent
    Me.Label22.Location = New System.Drawing.Point(53, 68)
    Me.Label22.Name = "Label22"
    Me.Label22.Size = New System.Drawing.Size(41, 15)
    Me.Label22.TabIndex = 129
    Me.Label22.Text = "email:"
    '
    'txtemail
    '
    Me.txtemail.BackColor = System.Drawing.Color.FromArgb(224, 224, 224)
    Me.txtemail.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txtemail.Location = New System.Drawing.Point(95, 62)
    Me.txtemail.Name = "txtemail"
    Me.txtemail.ReadOnly = True
    Me.txtemail.Size = New System.Drawing.Size(211, 23)
    Me.txtemail.TabIndex = 126
    '
    'Label23
    '
    Me.Label23.AutoSize = True
    Me.Label23.BackColor = System.Drawing.Color.Transparent
    Me.Label23.Location = New System.Drawing.Point(42, 41)
    Me.Label23.Name = "Label23"
    Me.Label23.Size = New System.Drawing.Size(51, 15)
    Me.Label23.TabIndex = 127
    Me.Label23.Text = "Contact:"
    '
    'Label24
    '
    Me.Label24.AutoSize = True
    Me.Label24.BackColor = System.Drawing.Color.Transparent
    Me.Label24.Location = New System.Drawing.Point(95, 67)
    Me.Label24.Name = "Label24"
    Me.Label24.Size = New System.Drawing.Size(56, 15)
    Me.Label24.TabIndex = 132
    Me.Label24.Text = "SEE INIT"
    Me.Label24.Visible = False
    '
    'txtContact
    '
    Me.txtContact.BackColor = System.Drawing.Color.FromArgb(224, 224, 224)
    Me.txtContact.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txtContact.Location = New System.Drawing.Point(95, 36)
    Me.txtContact.Name = "txtContact"
    Me.txtContact.ReadOnly = True
    Me.txtContact.Size = New System.Drawing.Size(211, 23)
    Me.txtContact.TabIndex = 125
    '
    'Label25
    '
    Me.Label25.AutoSize = True
    Me.Label25.BackColor = System.Drawing.Color.Transparent
    Me.Label25.Location = New System.Drawing.Point(4, 16)
    Me.Label25.Name = "Label25"
    Me.Label25.Size = New System.Drawing.Size(90, 15)
    Me.Label25.TabIndex = 128
    Me.Label25.Text = "Serial Number:"
    '
    'Label29
    '
    Me.Label29.AutoSize = True
    Me.Label29.BackColor = System.Drawing.Color.Transparent
    Me.Label29.Location = New System.Drawing.Point(95, 43)
    Me.Label29.Name = "Label29"
    Me.Label29.Size = New System.Drawing.Size(56, 15)
    Me.Label29.TabIndex = 131
    Me.Label29.Text = "SEE INIT"
    Me.Label29.Visible = False
    '
    'Label30
    '
    Me.Label30.BackColor = System.Drawing.Color.Transparent
    Me.Label30.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label30.ForeColor = System.Drawing.Color.FromArgb(64, 64, 64)
    Me.Label30.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.Label30.Location = New System.Drawing.Point(33, 137)
    Me.Label30.Name = "Label30"
    Me.Label30.Size = New System.Drawing.Size(441, 58)
    Me.Label30.TabIndex = 138
    Me.Label30.Text = resources.GetString("Label30.Text")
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
    'UsrPanelUrlGallanex2
    '
    Me.UsrPanelUrlGallanex2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.UsrPanelUrlGallanex2.BackColor = System.Drawing.Color.White
    Me.UsrPanelUrlGallanex2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.UsrPanelUrlGallanex2.Controls.Add(Me.uiBtnAdminPanel)
    Me.UsrPanelUrlGallanex2.Controls.Add(Me.lblRuntimeMode)
    Me.UsrPanelUrlGallanex2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.UsrPanelUrlGallanex2.Location = New System.Drawing.Point(0, 340)
    Me.UsrPanelUrlGallanex2.Margin = New System.Windows.Forms.Padding(0)
    Me.UsrPanelUrlGallanex2.Name = "UsrPanelUrlGallanex2"
    Me.UsrPanelUrlGallanex2.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
    Me.UsrPanelUrlGallanex2.PanelHelpURL = "http://vendor.example/help.aspx"
    Me.UsrPanelUrlGallanex2.PanelShowHelp = False
    Me.UsrPanelUrlGallanex2.PanelShowVideo = False
    Me.UsrPanelUrlGallanex2.PanelTitle = "Administration Options"
    Me.UsrPanelUrlGallanex2.PanelTooltip = "Use this button to open the help video"
    Me.UsrPanelUrlGallanex2.Size = New System.Drawing.Size(688, 140)
    Me.UsrPanelUrlGallanex2.TabIndex = 187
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
    Me.lblRuntimeMode.Text = "You are in 'Runtime' mode and can not change some options." & vbCrLf & vbCrLf & "To make changes please contact your ACT! database administrator."
    Me.lblRuntimeMode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    Me.lblRuntimeMode.Visible = False
    '
    'ImageListPlusMinus
    '
    Me.ImageListPlusMinus.ImageStream = CType(resources.GetObject("ImageListPlusMinus.ImageStream"), System.Windows.Forms.ImageListStreamer)
    Me.ImageListPlusMinus.TransparentColor = System.Drawing.Color.Fuchsia
    Me.ImageListPlusMinus.Images.SetKeyName(0, "PlusSign.bmp")
    Me.ImageListPlusMinus.Images.SetKeyName(1, "MinusSign.bmp")
    '
    'uiChkAlwaysStartupOnToday
    '
    Me.uiChkAlwaysStartupOnToday.AutoSize = True
    Me.uiChkAlwaysStartupOnToday.Location = New System.Drawing.Point(264, 50)
    Me.uiChkAlwaysStartupOnToday.Name = "uiChkAlwaysStartupOnToday"
    Me.uiChkAlwaysStartupOnToday.Size = New System.Drawing.Size(201, 19)
    Me.uiChkAlwaysStartupOnToday.TabIndex = 181
    Me.uiChkAlwaysStartupOnToday.Text = "Always start up on Todays's date"
    Me.uiChkAlwaysStartupOnToday.UseVisualStyleBackColor = True
    '
    'Label1
    '
    Me.Label1.BackColor = System.Drawing.Color.Transparent
    Me.Label1.Location = New System.Drawing.Point(282, 72)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(222, 15)
    Me.Label1.TabIndex = 182
    Me.Label1.Text = "OFF starts up on the last selected range "
    '
    'usrAboutTasks
    '
    Me.BackColor = System.Drawing.Color.White
    Me.Controls.Add(Me.UiTab2)
    Me.Name = "usrAboutTasks"
    Me.Size = New System.Drawing.Size(800, 500)
    CType(Me.UiTab2, System.ComponentModel.ISupportInitialize).EndInit()
    Me.UiTab2.ResumeLayout(False)
    Me.UiTabPage1.ResumeLayout(False)
    Me.UsrPanelUrlGallanex1.ResumeLayout(False)
    Me.UsrPanelUrlGallanex1.PerformLayout()
    Me.UsrPanelUrlGallanex3.ResumeLayout(False)
    Me.UsrPanelUrlGallanex4.ResumeLayout(False)
    Me.UsrPanelUrlGallanex4.PerformLayout()
    Me.UsrPanelUrlGallanex5.ResumeLayout(False)
    Me.UiTabPage2.ResumeLayout(False)
    Me.gpBoxProjectEditActivity.ResumeLayout(False)
    Me.gpBoxProjectEditActivity.PerformLayout()
    CType(Me.GridEXActivityTypesEdit, System.ComponentModel.ISupportInitialize).EndInit()
    Me.gpBoxProjectTable.ResumeLayout(False)
    Me.gpBoxProjectTable.PerformLayout()
    CType(Me.GridEXActivityTypesProjects, System.ComponentModel.ISupportInitialize).EndInit()
    Me.TabRegistration.ResumeLayout(False)
    Me.usrPnlRegistration.ResumeLayout(False)
    Me.usrPnlRegistration.PerformLayout()
    Me.Panel2.ResumeLayout(False)
    Me.Panel2.PerformLayout()
    Me.UsrPanelUrlGallanex2.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents lblTimerInterval As System.Windows.Forms.Label
  Friend WithEvents uitbarTimerInterval As Janus.Windows.EditControls.UITrackBar
  Friend WithEvents chkAutoRefresh As System.Windows.Forms.CheckBox
  Friend WithEvents btnAddTable As System.Windows.Forms.Button
  Friend WithEvents cboProjectCustomTable As System.Windows.Forms.ComboBox
  Friend WithEvents Label55 As System.Windows.Forms.Label
  Friend WithEvents chkProjectMasterSwitch As System.Windows.Forms.CheckBox
  Friend WithEvents GridEXActivityTypesProjects As Janus.Windows.GridEX.GridEX
  Friend WithEvents txtPreferenceFolderPaths As System.Windows.Forms.TextBox
  Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
  Friend WithEvents GridEXActivityTypesEdit As Janus.Windows.GridEX.GridEX
  Friend WithEvents Label68 As System.Windows.Forms.Label
  Friend WithEvents Label67 As System.Windows.Forms.Label
  Friend WithEvents Label27 As System.Windows.Forms.Label
  Friend WithEvents Label62 As System.Windows.Forms.Label
  Friend WithEvents Label38 As System.Windows.Forms.Label
  Friend WithEvents Label26 As System.Windows.Forms.Label
  Friend WithEvents uiBtnInterfaceOptons As System.Windows.Forms.Button
  Friend WithEvents uiBtnDataEntry As System.Windows.Forms.Button
  Friend WithEvents uiBtnTableStructure As System.Windows.Forms.Button
  Friend WithEvents uiBtnManageActivities As System.Windows.Forms.Button
  Friend WithEvents uiBtnDesignDataEntry As System.Windows.Forms.Button
  Friend WithEvents ImageListGridEx As System.Windows.Forms.ImageList
  Friend WithEvents ImageListWizard As System.Windows.Forms.ImageList
  Friend WithEvents ImageListPlusMinus As System.Windows.Forms.ImageList
  Friend WithEvents gpBoxProjectTable As Gallanex.Common.Classes.usrPanelUrlGallanex
  Friend WithEvents gpBoxProjectEditActivity As Gallanex.Common.Classes.usrPanelUrlGallanex
  Friend WithEvents ImageListNav As System.Windows.Forms.ImageList
  Friend WithEvents UiTab2 As Janus.Windows.UI.Tab.UITab
  Friend WithEvents UiTabPage1 As Janus.Windows.UI.Tab.UITabPage
  Friend WithEvents UsrPanelUrlGallanex3 As Gallanex.Common.Classes.usrPanelUrlGallanex
  Friend WithEvents UsrPanelUrlGallanex4 As Gallanex.Common.Classes.usrPanelUrlGallanex
  Friend WithEvents UsrPanelUrlGallanex5 As Gallanex.Common.Classes.usrPanelUrlGallanex
  Friend WithEvents UiTabPage2 As Janus.Windows.UI.Tab.UITabPage
  Friend WithEvents UiChkMasterSwitch As Janus.Windows.EditControls.UICheckBox
  Friend WithEvents TabRegistration As Janus.Windows.UI.Tab.UITabPage
  Friend WithEvents usrPnlRegistration As Gallanex.Common.Classes.usrPanelUrlGallanex
  Friend WithEvents Label32 As System.Windows.Forms.Label
  Friend WithEvents Panel2 As System.Windows.Forms.Panel
  Friend WithEvents txtSerialNumber As System.Windows.Forms.TextBox
  Friend WithEvents Label17 As System.Windows.Forms.Label
  Friend WithEvents Label22 As System.Windows.Forms.Label
  Friend WithEvents txtemail As System.Windows.Forms.TextBox
  Friend WithEvents Label23 As System.Windows.Forms.Label
  Friend WithEvents Label24 As System.Windows.Forms.Label
  Friend WithEvents txtContact As System.Windows.Forms.TextBox
  Friend WithEvents Label25 As System.Windows.Forms.Label
  Friend WithEvents Label29 As System.Windows.Forms.Label
  Friend WithEvents Label30 As System.Windows.Forms.Label
  Friend WithEvents linkPurchase As System.Windows.Forms.LinkLabel
  Friend WithEvents lnkLoadedAssemblies As System.Windows.Forms.LinkLabel
  Friend WithEvents UsrPanelUrlGallanex2 As Gallanex.Common.Classes.usrPanelUrlGallanex
  Friend WithEvents uiBtnAdminPanel As System.Windows.Forms.Button
  Friend WithEvents lblRuntimeMode As System.Windows.Forms.Label
  Friend WithEvents UiChkSharedPreferences As Janus.Windows.EditControls.UICheckBox
  Friend WithEvents uiChkOnlyActiveUsers As System.Windows.Forms.CheckBox
  Friend WithEvents UsrPanelUrlGallanex1 As Gallanex.Common.Classes.usrPanelUrlGallanex
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents uiChkAlwaysStartupOnToday As System.Windows.Forms.CheckBox
  Friend WithEvents UiChkFloat As Janus.Windows.EditControls.UICheckBox
End Class
