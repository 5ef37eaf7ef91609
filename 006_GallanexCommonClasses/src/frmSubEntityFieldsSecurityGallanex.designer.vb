<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSubEntityFieldsSecurityGallanex
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim GridEX1_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSubEntityFieldsSecurityGallanex))
        Dim GridEX2_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.usrPnlMasterSwitches = New Gallanex.Common.Classes.usrPanelUrlGallanex()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PanelGallanex4 = New System.Windows.Forms.Panel()
        Me.PanelGallanex1 = New System.Windows.Forms.Panel()
        Me.uiBtnNext = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.uiBtnFinish = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.uiBtnBack = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.uiBtnCancel = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.pnl1FieldName = New System.Windows.Forms.Panel()
        Me.TabControl2 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.uibtnResetUser = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.uiBtnEditUser = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.GridEX1 = New Janus.Windows.GridEX.GridEX()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.uibtnReadOnly = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.uibtnFullAccess = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.uibtnNoAccess = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.lbAvailUsers = New System.Windows.Forms.ListBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnResetTeam = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.btnEditTeam = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.GridEX2 = New Janus.Windows.GridEX.GridEX()
        Me.lbAvailTeams = New System.Windows.Forms.ListBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cboAccess = New System.Windows.Forms.ComboBox()
        Me.txtFieldName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LabelGallanex2 = New System.Windows.Forms.Label()
        Me.LabelGallanex1 = New System.Windows.Forms.Label()
        Me.LabelGallanex3 = New System.Windows.Forms.Label()
        Me.PanelGallanex3 = New System.Windows.Forms.Panel()
        Me.pnlCustomTable = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.usrPnlMasterSwitches.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.PanelGallanex4.SuspendLayout()
        Me.PanelGallanex1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.pnl1FieldName.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.GridEX2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.PanelGallanex3.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 600)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(764, 65)
        Me.pnlBottonMaster.Visible = false
        '
        'usrPnlMasterSwitches
        '
        Me.usrPnlMasterSwitches.BackColor = System.Drawing.Color.White
        Me.usrPnlMasterSwitches.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.usrPnlMasterSwitches.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.usrPnlMasterSwitches.ColorTitleSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.usrPnlMasterSwitches.ColorTitleUnSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.usrPnlMasterSwitches.Controls.Add(Me.Panel1)
        Me.usrPnlMasterSwitches.Dock = System.Windows.Forms.DockStyle.Fill
        Me.usrPnlMasterSwitches.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.usrPnlMasterSwitches.Location = New System.Drawing.Point(0, 0)
        Me.usrPnlMasterSwitches.Margin = New System.Windows.Forms.Padding(0)
        Me.usrPnlMasterSwitches.Name = "usrPnlMasterSwitches"
        Me.usrPnlMasterSwitches.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.usrPnlMasterSwitches.PanelHelpURL = "https://www.help.example/help.aspx"
        Me.usrPnlMasterSwitches.PanelHotTrack = false
        Me.usrPnlMasterSwitches.PanelShowHelp = false
        Me.usrPnlMasterSwitches.PanelShowVideo = false
        Me.usrPnlMasterSwitches.PanelTitle = "Field security"
        Me.usrPnlMasterSwitches.PanelTooltip = "Use this button to open the help video"
        Me.usrPnlMasterSwitches.Size = New System.Drawing.Size(764, 665)
        Me.usrPnlMasterSwitches.TabIndex = 180
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.SystemColors.Desktop
        Me.Panel1.Controls.Add(Me.PanelGallanex4)
        Me.Panel1.Controls.Add(Me.PanelGallanex3)
        Me.Panel1.Location = New System.Drawing.Point(0, 27)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(762, 637)
        Me.Panel1.TabIndex = 8
        '
        'PanelGallanex4
        '
        Me.PanelGallanex4.BackColor = System.Drawing.Color.White
        Me.PanelGallanex4.Controls.Add(Me.PanelGallanex1)
        Me.PanelGallanex4.Controls.Add(Me.Panel3)
        Me.PanelGallanex4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelGallanex4.Location = New System.Drawing.Point(132, 0)
        Me.PanelGallanex4.Name = "PanelGallanex4"
        Me.PanelGallanex4.Size = New System.Drawing.Size(630, 637)
        Me.PanelGallanex4.TabIndex = 17
        '
        'PanelGallanex1
        '
        Me.PanelGallanex1.BackColor = System.Drawing.SystemColors.Control
        Me.PanelGallanex1.Controls.Add(Me.uiBtnNext)
        Me.PanelGallanex1.Controls.Add(Me.uiBtnFinish)
        Me.PanelGallanex1.Controls.Add(Me.uiBtnBack)
        Me.PanelGallanex1.Controls.Add(Me.uiBtnCancel)
        Me.PanelGallanex1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelGallanex1.Location = New System.Drawing.Point(0, 590)
        Me.PanelGallanex1.Name = "PanelGallanex1"
        Me.PanelGallanex1.Size = New System.Drawing.Size(630, 47)
        Me.PanelGallanex1.TabIndex = 7
        '
        'uiBtnNext
        '
        Me.uiBtnNext.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.uiBtnNext.Enabled = false
        Me.uiBtnNext.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnNext.Location = New System.Drawing.Point(373, 8)
        Me.uiBtnNext.Name = "uiBtnNext"
        Me.uiBtnNext.Size = New System.Drawing.Size(75, 30)
        Me.uiBtnNext.TabIndex = 0
        Me.uiBtnNext.Text = "&Next >"
        Me.uiBtnNext.UseVisualStyleBackColor = false
        '
        'uiBtnFinish
        '
        Me.uiBtnFinish.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.uiBtnFinish.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnFinish.Location = New System.Drawing.Point(454, 8)
        Me.uiBtnFinish.Name = "uiBtnFinish"
        Me.uiBtnFinish.Size = New System.Drawing.Size(75, 30)
        Me.uiBtnFinish.TabIndex = 1
        Me.uiBtnFinish.Text = "&Finish"
        Me.uiBtnFinish.UseVisualStyleBackColor = false
        '
        'uiBtnBack
        '
        Me.uiBtnBack.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.uiBtnBack.Enabled = false
        Me.uiBtnBack.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnBack.Location = New System.Drawing.Point(292, 8)
        Me.uiBtnBack.Name = "uiBtnBack"
        Me.uiBtnBack.Size = New System.Drawing.Size(75, 30)
        Me.uiBtnBack.TabIndex = 2
        Me.uiBtnBack.Text = "< &Back"
        Me.uiBtnBack.UseVisualStyleBackColor = false
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCancel.Location = New System.Drawing.Point(537, 8)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(75, 30)
        Me.uiBtnCancel.TabIndex = 3
        Me.uiBtnCancel.Text = "&Cancel"
        Me.uiBtnCancel.UseVisualStyleBackColor = false
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.White
        Me.Panel3.Controls.Add(Me.pnl1FieldName)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.ForeColor = System.Drawing.Color.Black
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(630, 637)
        Me.Panel3.TabIndex = 1
        '
        'pnl1FieldName
        '
        Me.pnl1FieldName.Controls.Add(Me.TabControl2)
        Me.pnl1FieldName.Controls.Add(Me.GroupBox1)
        Me.pnl1FieldName.Controls.Add(Me.LabelGallanex1)
        Me.pnl1FieldName.Controls.Add(Me.LabelGallanex3)
        Me.pnl1FieldName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1FieldName.Location = New System.Drawing.Point(0, 0)
        Me.pnl1FieldName.Name = "pnl1FieldName"
        Me.pnl1FieldName.Size = New System.Drawing.Size(630, 637)
        Me.pnl1FieldName.TabIndex = 13
        '
        'TabControl2
        '
        Me.TabControl2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TabControl2.Controls.Add(Me.TabPage1)
        Me.TabControl2.Controls.Add(Me.TabPage2)
        Me.TabControl2.ImageList = Me.ImageList1
        Me.TabControl2.Location = New System.Drawing.Point(31, 227)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(588, 329)
        Me.TabControl2.TabIndex = 17
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.uibtnResetUser)
        Me.TabPage1.Controls.Add(Me.uiBtnEditUser)
        Me.TabPage1.Controls.Add(Me.GridEX1)
        Me.TabPage1.Controls.Add(Me.uibtnReadOnly)
        Me.TabPage1.Controls.Add(Me.uibtnFullAccess)
        Me.TabPage1.Controls.Add(Me.uibtnNoAccess)
        Me.TabPage1.Controls.Add(Me.lbAvailUsers)
        Me.TabPage1.ImageKey = "ACT_Users11.ico"
        Me.TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(580, 301)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Users"
        Me.TabPage1.UseVisualStyleBackColor = true
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(10, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(393, 20)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "User permission takes precedence over team and default permissions."
        '
        'uibtnResetUser
        '
        Me.uibtnResetUser.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uibtnResetUser.Enabled = false
        Me.uibtnResetUser.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uibtnResetUser.Location = New System.Drawing.Point(473, 74)
        Me.uibtnResetUser.Name = "uibtnResetUser"
        Me.uibtnResetUser.Size = New System.Drawing.Size(98, 29)
        Me.uibtnResetUser.TabIndex = 15
        Me.uibtnResetUser.Text = "Reset"
        '
        'uiBtnEditUser
        '
        Me.uiBtnEditUser.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnEditUser.Enabled = false
        Me.uiBtnEditUser.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnEditUser.Location = New System.Drawing.Point(473, 35)
        Me.uiBtnEditUser.Name = "uiBtnEditUser"
        Me.uiBtnEditUser.Size = New System.Drawing.Size(98, 29)
        Me.uiBtnEditUser.TabIndex = 14
        Me.uiBtnEditUser.Text = "Edit..."
        '
        'GridEX1
        '
        Me.GridEX1.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.GridEX1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridEX1.ColumnAutoResize = true
        GridEX1_DesignTimeLayout.LayoutString = resources.GetString("GridEX1_DesignTimeLayout.LayoutString")
        Me.GridEX1.DesignTimeLayout = GridEX1_DesignTimeLayout
        Me.GridEX1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GridEX1.GridLines = Janus.Windows.GridEX.GridLines.Horizontal
        Me.GridEX1.GroupByBoxVisible = false
        Me.GridEX1.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.GridEX1.ImageList = Me.ImageList1
        Me.GridEX1.Location = New System.Drawing.Point(10, 35)
        Me.GridEX1.Name = "GridEX1"
        Me.GridEX1.SettingsKey = "GridEX1"
        Me.GridEX1.Size = New System.Drawing.Size(454, 241)
        Me.GridEX1.TabIndex = 13
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "ACT_Users11.ico")
        Me.ImageList1.Images.SetKeyName(1, "Act_team.ico")
        '
        'uibtnReadOnly
        '
        Me.uibtnReadOnly.Enabled = false
        Me.uibtnReadOnly.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uibtnReadOnly.Location = New System.Drawing.Point(479, 264)
        Me.uibtnReadOnly.Name = "uibtnReadOnly"
        Me.uibtnReadOnly.Size = New System.Drawing.Size(98, 29)
        Me.uibtnReadOnly.TabIndex = 12
        Me.uibtnReadOnly.Text = "Read Only"
        Me.uibtnReadOnly.Visible = false
        '
        'uibtnFullAccess
        '
        Me.uibtnFullAccess.Enabled = false
        Me.uibtnFullAccess.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uibtnFullAccess.Location = New System.Drawing.Point(479, 229)
        Me.uibtnFullAccess.Name = "uibtnFullAccess"
        Me.uibtnFullAccess.Size = New System.Drawing.Size(98, 29)
        Me.uibtnFullAccess.TabIndex = 11
        Me.uibtnFullAccess.Text = "Full Access"
        Me.uibtnFullAccess.Visible = false
        '
        'uibtnNoAccess
        '
        Me.uibtnNoAccess.Enabled = false
        Me.uibtnNoAccess.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uibtnNoAccess.Location = New System.Drawing.Point(476, 248)
        Me.uibtnNoAccess.Name = "uibtnNoAccess"
        Me.uibtnNoAccess.Size = New System.Drawing.Size(98, 29)
        Me.uibtnNoAccess.TabIndex = 10
        Me.uibtnNoAccess.Text = "No Access"
        Me.uibtnNoAccess.Visible = false
        '
        'lbAvailUsers
        '
        Me.lbAvailUsers.FormattingEnabled = true
        Me.lbAvailUsers.ItemHeight = 15
        Me.lbAvailUsers.Location = New System.Drawing.Point(271, 244)
        Me.lbAvailUsers.Name = "lbAvailUsers"
        Me.lbAvailUsers.Size = New System.Drawing.Size(202, 49)
        Me.lbAvailUsers.TabIndex = 0
        Me.lbAvailUsers.Visible = false
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Label3)
        Me.TabPage2.Controls.Add(Me.btnResetTeam)
        Me.TabPage2.Controls.Add(Me.btnEditTeam)
        Me.TabPage2.Controls.Add(Me.GridEX2)
        Me.TabPage2.Controls.Add(Me.lbAvailTeams)
        Me.TabPage2.ImageKey = "Act_team.ico"
        Me.TabPage2.Location = New System.Drawing.Point(4, 24)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(580, 301)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Teams"
        Me.TabPage2.UseVisualStyleBackColor = true
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(10, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(393, 20)
        Me.Label3.TabIndex = 135
        Me.Label3.Text = "Team permission takes precedence over default permissions. "
        '
        'btnResetTeam
        '
        Me.btnResetTeam.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnResetTeam.Enabled = false
        Me.btnResetTeam.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnResetTeam.Location = New System.Drawing.Point(473, 75)
        Me.btnResetTeam.Name = "btnResetTeam"
        Me.btnResetTeam.Size = New System.Drawing.Size(98, 29)
        Me.btnResetTeam.TabIndex = 134
        Me.btnResetTeam.Text = "Reset"
        '
        'btnEditTeam
        '
        Me.btnEditTeam.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEditTeam.Enabled = false
        Me.btnEditTeam.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnEditTeam.Location = New System.Drawing.Point(473, 35)
        Me.btnEditTeam.Name = "btnEditTeam"
        Me.btnEditTeam.Size = New System.Drawing.Size(98, 29)
        Me.btnEditTeam.TabIndex = 133
        Me.btnEditTeam.Text = "Edit..."
        '
        'GridEX2
        '
        Me.GridEX2.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.GridEX2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridEX2.ColumnAutoResize = true
        GridEX2_DesignTimeLayout.LayoutString = resources.GetString("GridEX2_DesignTimeLayout.LayoutString")
        Me.GridEX2.DesignTimeLayout = GridEX2_DesignTimeLayout
        Me.GridEX2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GridEX2.GridLines = Janus.Windows.GridEX.GridLines.Horizontal
        Me.GridEX2.GroupByBoxVisible = false
        Me.GridEX2.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.GridEX2.ImageList = Me.ImageList1
        Me.GridEX2.Location = New System.Drawing.Point(10, 35)
        Me.GridEX2.Name = "GridEX2"
        Me.GridEX2.SettingsKey = "GridEX1"
        Me.GridEX2.Size = New System.Drawing.Size(454, 241)
        Me.GridEX2.TabIndex = 132
        '
        'lbAvailTeams
        '
        Me.lbAvailTeams.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbAvailTeams.ItemHeight = 15
        Me.lbAvailTeams.Location = New System.Drawing.Point(6, 301)
        Me.lbAvailTeams.Name = "lbAvailTeams"
        Me.lbAvailTeams.Size = New System.Drawing.Size(184, 34)
        Me.lbAvailTeams.TabIndex = 131
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.cboAccess)
        Me.GroupBox1.Controls.Add(Me.txtFieldName)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.LabelGallanex2)
        Me.GroupBox1.Location = New System.Drawing.Point(27, 115)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(578, 76)
        Me.GroupBox1.TabIndex = 15
        Me.GroupBox1.TabStop = false
        Me.GroupBox1.Text = "Default security for all users and teams"
        '
        'cboAccess
        '
        Me.cboAccess.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboAccess.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAccess.FormattingEnabled = true
        Me.cboAccess.Location = New System.Drawing.Point(319, 40)
        Me.cboAccess.Name = "cboAccess"
        Me.cboAccess.Size = New System.Drawing.Size(243, 23)
        Me.cboAccess.TabIndex = 4
        '
        'txtFieldName
        '
        Me.txtFieldName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFieldName.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtFieldName.Location = New System.Drawing.Point(17, 40)
        Me.txtFieldName.Name = "txtFieldName"
        Me.txtFieldName.ReadOnly = true
        Me.txtFieldName.Size = New System.Drawing.Size(273, 21)
        Me.txtFieldName.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = true
        Me.Label1.Location = New System.Drawing.Point(319, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(78, 15)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Permissions:"
        '
        'LabelGallanex2
        '
        Me.LabelGallanex2.AutoSize = true
        Me.LabelGallanex2.Location = New System.Drawing.Point(17, 22)
        Me.LabelGallanex2.Name = "LabelGallanex2"
        Me.LabelGallanex2.Size = New System.Drawing.Size(72, 15)
        Me.LabelGallanex2.TabIndex = 1
        Me.LabelGallanex2.Text = "Field name:"
        '
        'LabelGallanex1
        '
        Me.LabelGallanex1.AutoSize = true
        Me.LabelGallanex1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelGallanex1.ForeColor = System.Drawing.SystemColors.Highlight
        Me.LabelGallanex1.Location = New System.Drawing.Point(27, 21)
        Me.LabelGallanex1.Name = "LabelGallanex1"
        Me.LabelGallanex1.Size = New System.Drawing.Size(118, 20)
        Me.LabelGallanex1.TabIndex = 0
        Me.LabelGallanex1.Text = "Field Security"
        '
        'LabelGallanex3
        '
        Me.LabelGallanex3.Location = New System.Drawing.Point(27, 60)
        Me.LabelGallanex3.Name = "LabelGallanex3"
        Me.LabelGallanex3.Size = New System.Drawing.Size(499, 42)
        Me.LabelGallanex3.TabIndex = 1
        Me.LabelGallanex3.Text = "Default permission is applied to all users. Edit the user or team permissions to o"& _
    "verride the default."
        '
        'PanelGallanex3
        '
        Me.PanelGallanex3.Controls.Add(Me.pnlCustomTable)
        Me.PanelGallanex3.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelGallanex3.Location = New System.Drawing.Point(0, 0)
        Me.PanelGallanex3.Name = "PanelGallanex3"
        Me.PanelGallanex3.Size = New System.Drawing.Size(132, 637)
        Me.PanelGallanex3.TabIndex = 16
        '
        'pnlCustomTable
        '
        Me.pnlCustomTable.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.pnlCustomTable.CanvasColor = System.Drawing.SystemColors.Control
        Me.pnlCustomTable.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.pnlCustomTable.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlCustomTable.Location = New System.Drawing.Point(0, 0)
        Me.pnlCustomTable.Name = "pnlCustomTable"
        Me.pnlCustomTable.Size = New System.Drawing.Size(132, 637)
        '
        '
        '
        Me.pnlCustomTable.Style.BackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(182, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.pnlCustomTable.Style.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(116, Byte), Integer), CType(CType(149, Byte), Integer), CType(CType(194, Byte), Integer))
        Me.pnlCustomTable.Style.BackColorGradientAngle = 90
        Me.pnlCustomTable.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.pnlCustomTable.Style.BorderBottomWidth = 1
        Me.pnlCustomTable.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
        Me.pnlCustomTable.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.pnlCustomTable.Style.BorderLeftWidth = 1
        Me.pnlCustomTable.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.pnlCustomTable.Style.BorderRightWidth = 1
        Me.pnlCustomTable.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.pnlCustomTable.Style.BorderTopWidth = 1
        Me.pnlCustomTable.Style.CornerDiameter = 4
        Me.pnlCustomTable.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.pnlCustomTable.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.pnlCustomTable.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.pnlCustomTable.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.pnlCustomTable.TabIndex = 152
        '
        'frmSubEntityFieldsSecurityGallanex
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(764, 665)
        Me.Controls.Add(Me.usrPnlMasterSwitches)
        Me.Name = "frmSubEntityFieldsSecurityGallanex"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Field Security"
        Me.Controls.SetChildIndex(Me.usrPnlMasterSwitches, 0)
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.usrPnlMasterSwitches.ResumeLayout(false)
        Me.Panel1.ResumeLayout(false)
        Me.PanelGallanex4.ResumeLayout(false)
        Me.PanelGallanex1.ResumeLayout(false)
        Me.Panel3.ResumeLayout(false)
        Me.pnl1FieldName.ResumeLayout(false)
        Me.pnl1FieldName.PerformLayout
        Me.TabControl2.ResumeLayout(false)
        Me.TabPage1.ResumeLayout(false)
        CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).EndInit
        Me.TabPage2.ResumeLayout(false)
        CType(Me.GridEX2, System.ComponentModel.ISupportInitialize).EndInit
        Me.GroupBox1.ResumeLayout(false)
        Me.GroupBox1.PerformLayout
        Me.PanelGallanex3.ResumeLayout(false)
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents usrPnlMasterSwitches As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PanelGallanex4 As System.Windows.Forms.Panel
    Friend WithEvents PanelGallanex1 As System.Windows.Forms.Panel
    Friend WithEvents uiBtnNext As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents uiBtnFinish As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents uiBtnBack As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents uiBtnCancel As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents pnl1FieldName As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cboAccess As System.Windows.Forms.ComboBox
    Friend WithEvents txtFieldName As System.Windows.Forms.TextBox
    Friend WithEvents LabelGallanex2 As System.Windows.Forms.Label
    Friend WithEvents LabelGallanex1 As System.Windows.Forms.Label
    Friend WithEvents LabelGallanex3 As System.Windows.Forms.Label
    Friend WithEvents PanelGallanex3 As System.Windows.Forms.Panel
    Friend WithEvents pnlCustomTable As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents TabControl2 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents uibtnReadOnly As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents uibtnFullAccess As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents uibtnNoAccess As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents lbAvailUsers As System.Windows.Forms.ListBox
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents lbAvailTeams As System.Windows.Forms.ListBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents uibtnResetUser As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents uiBtnEditUser As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents GridEX1 As Janus.Windows.GridEX.GridEX
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnResetTeam As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents btnEditTeam As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents GridEX2 As Janus.Windows.GridEX.GridEX
End Class
