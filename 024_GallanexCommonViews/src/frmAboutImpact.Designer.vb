<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAboutImpact
    Inherits System.Windows.Forms.Form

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
        Me.components = New System.ComponentModel.Container
        Dim GridEXViews_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAboutImpact))
        GridEXViews_DesignTimeLayout = New Janus.Windows.GridEX.GridEXLayout
        Me.UiTab1 = New Janus.Windows.UI.Tab.UITab
        Me.UiTabAbout = New Janus.Windows.UI.Tab.UITabPage
        Me.UiChkNonEntitySQLMode = New Janus.Windows.EditControls.UICheckBox
        Me.UiChkHideProgressBar = New Janus.Windows.EditControls.UICheckBox
        Me.UiChkNewViewWizard = New Janus.Windows.EditControls.UICheckBox
        Me.usrPnlRegistration = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.txtSerialNumber = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtemail = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.txtContact = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.linkPurchase = New System.Windows.Forms.LinkLabel
        Me.uiBtnAdminPanel = New System.Windows.Forms.Button
        Me.lblRuntimeMode = New System.Windows.Forms.Label
        Me.usrPnlMasterSwitches = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.GridEXViews = New Janus.Windows.GridEX.GridEX
        Me.lnkLoadedAssemblies = New System.Windows.Forms.LinkLabel
        Me.linkForum = New System.Windows.Forms.LinkLabel
        Me.Label19 = New System.Windows.Forms.Label
        Me.UiColorButton = New Janus.Windows.EditControls.UIColorButton
        Me.linkManual = New System.Windows.Forms.LinkLabel
        Me.uicboColorSchemes = New Janus.Windows.EditControls.UIComboBox
        Me.lnkSupport = New System.Windows.Forms.LinkLabel
        Me.UitpToolkit = New Janus.Windows.UI.Tab.UITabPage
        Me.PnlUsrAboutCustom = New System.Windows.Forms.Panel
        Me.UitpContacts = New Janus.Windows.UI.Tab.UITabPage
        Me.pnlUsrAboutContactList = New System.Windows.Forms.Panel
        Me.UitpCompanies = New Janus.Windows.UI.Tab.UITabPage
        Me.pnlUsrAboutCompanyList = New System.Windows.Forms.Panel
        Me.UitpGroups = New Janus.Windows.UI.Tab.UITabPage
        Me.pnlUsrAboutGroupList = New System.Windows.Forms.Panel
        Me.UitpCalendar = New Janus.Windows.UI.Tab.UITabPage
        Me.pnlusrAboutCalendar = New System.Windows.Forms.Panel
        Me.UitpActivities = New Janus.Windows.UI.Tab.UITabPage
        Me.pnlUserAboutActivities = New System.Windows.Forms.Panel
        Me.UitpOpps = New Janus.Windows.UI.Tab.UITabPage
        Me.pnlUsrAboutOpps = New System.Windows.Forms.Panel
        Me.UitpResources = New Janus.Windows.UI.Tab.UITabPage
        Me.pnlUsrAboutReports = New System.Windows.Forms.Panel
        Me.ImageListGridEx = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageListPlusMinus = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageListWizard = New System.Windows.Forms.ImageList(Me.components)
        Me.uiBtnCancel = New System.Windows.Forms.Button
        Me.uiBtnOK = New System.Windows.Forms.Button
        Me.pnkBottom = New System.Windows.Forms.Panel
        Me.lblChanges = New System.Windows.Forms.Label
        Me.lblBeta = New System.Windows.Forms.Label
        Me.uiBtnWebinars = New System.Windows.Forms.Button
        Me.uiBtnApply = New System.Windows.Forms.Button
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.pictBoxShot = New System.Windows.Forms.PictureBox
        Me.lblImpactVersion = New System.Windows.Forms.Label
        Me.lblProductNameHeader = New System.Windows.Forms.Label
        Me.pictBoxShotModule = New System.Windows.Forms.PictureBox
        Me.pnlFill = New System.Windows.Forms.Panel
        CType(Me.UiTab1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiTab1.SuspendLayout()
        Me.UiTabAbout.SuspendLayout()
        Me.usrPnlRegistration.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.usrPnlMasterSwitches.SuspendLayout()
        CType(Me.GridEXViews, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UitpToolkit.SuspendLayout()
        Me.UitpContacts.SuspendLayout()
        Me.UitpCompanies.SuspendLayout()
        Me.UitpGroups.SuspendLayout()
        Me.UitpCalendar.SuspendLayout()
        Me.UitpActivities.SuspendLayout()
        Me.UitpOpps.SuspendLayout()
        Me.UitpResources.SuspendLayout()
        Me.pnkBottom.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        CType(Me.pictBoxShot, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pictBoxShotModule, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFill.SuspendLayout()
        Me.SuspendLayout()
        '
        'UiTab1
        '
        Me.UiTab1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.UiTab1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UiTab1.FirstTabOffset = 6
        Me.UiTab1.Location = New System.Drawing.Point(0, 0)
        Me.UiTab1.Name = "UiTab1"
        Me.UiTab1.Size = New System.Drawing.Size(884, 574)
        Me.UiTab1.TabIndex = 0
        Me.UiTab1.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.UiTabAbout, Me.UitpToolkit, Me.UitpContacts, Me.UitpCompanies, Me.UitpGroups, Me.UitpCalendar, Me.UitpActivities, Me.UitpOpps, Me.UitpResources})
        Me.UiTab1.TabsStateStyles.FormatStyle.FontSize = 9.0!
        Me.UiTab1.TabsStateStyles.FormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.UiTab1.TabsStateStyles.HotFormatStyle.FontSize = 9.0!
        Me.UiTab1.TabsStateStyles.PressedFormatStyle.FontSize = 9.0!
        Me.UiTab1.TabsStateStyles.SelectedFormatStyle.FontSize = 9.0!
        Me.UiTab1.TabStripFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.UiTab1.TabStripFormatStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        '
        'UiTabAbout
        '
        Me.UiTabAbout.Controls.Add(Me.UiChkNonEntitySQLMode)
        Me.UiTabAbout.Controls.Add(Me.UiChkHideProgressBar)
        Me.UiTabAbout.Controls.Add(Me.UiChkNewViewWizard)
        Me.UiTabAbout.Controls.Add(Me.usrPnlRegistration)
        Me.UiTabAbout.Controls.Add(Me.usrPnlMasterSwitches)
        Me.UiTabAbout.Controls.Add(Me.lnkLoadedAssemblies)
        Me.UiTabAbout.Controls.Add(Me.linkForum)
        Me.UiTabAbout.Controls.Add(Me.Label19)
        Me.UiTabAbout.Controls.Add(Me.UiColorButton)
        Me.UiTabAbout.Controls.Add(Me.linkManual)
        Me.UiTabAbout.Controls.Add(Me.uicboColorSchemes)
        Me.UiTabAbout.Controls.Add(Me.lnkSupport)
        Me.UiTabAbout.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.UiTabAbout.Key = "UitpImpact"
        Me.UiTabAbout.Location = New System.Drawing.Point(1, 23)
        Me.UiTabAbout.Name = "UiTabAbout"
        Me.UiTabAbout.Size = New System.Drawing.Size(880, 548)
        Me.UiTabAbout.TabStop = True
        Me.UiTabAbout.Text = " About Impact "
        '
        'UiChkNonEntitySQLMode
        '
        Me.UiChkNonEntitySQLMode.AutoSize = True
        Me.UiChkNonEntitySQLMode.BackColor = System.Drawing.Color.Transparent
        Me.UiChkNonEntitySQLMode.Location = New System.Drawing.Point(47, 387)
        Me.UiChkNonEntitySQLMode.Name = "UiChkNonEntitySQLMode"
        Me.UiChkNonEntitySQLMode.Size = New System.Drawing.Size(371, 17)
        Me.UiChkNonEntitySQLMode.TabIndex = 184
        Me.UiChkNonEntitySQLMode.Text = "Use the ACTOLEDB.2 reader when refreshing the lists. (Quicker refreshes)"
        '
        'UiChkHideProgressBar
        '
        Me.UiChkHideProgressBar.AutoSize = True
        Me.UiChkHideProgressBar.BackColor = System.Drawing.Color.Transparent
        Me.UiChkHideProgressBar.Location = New System.Drawing.Point(247, 480)
        Me.UiChkHideProgressBar.Name = "UiChkHideProgressBar"
        Me.UiChkHideProgressBar.Size = New System.Drawing.Size(223, 17)
        Me.UiChkHideProgressBar.TabIndex = 183
        Me.UiChkHideProgressBar.Text = "Hide the ""Initilaizing Modules' progress bar."
        Me.UiChkHideProgressBar.Visible = False
        '
        'UiChkNewViewWizard
        '
        Me.UiChkNewViewWizard.AutoSize = True
        Me.UiChkNewViewWizard.BackColor = System.Drawing.Color.Transparent
        Me.UiChkNewViewWizard.Location = New System.Drawing.Point(47, 435)
        Me.UiChkNewViewWizard.Name = "UiChkNewViewWizard"
        Me.UiChkNewViewWizard.Size = New System.Drawing.Size(279, 17)
        Me.UiChkNewViewWizard.TabIndex = 180
        Me.UiChkNewViewWizard.Text = "Hide the ""New View Wizard"" tab on the navigation bar"
        '
        'usrPnlRegistration
        '
        Me.usrPnlRegistration.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.usrPnlRegistration.BackColor = System.Drawing.Color.White
        Me.usrPnlRegistration.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.usrPnlRegistration.Controls.Add(Me.Panel2)
        Me.usrPnlRegistration.Controls.Add(Me.Label18)
        Me.usrPnlRegistration.Controls.Add(Me.linkPurchase)
        Me.usrPnlRegistration.Controls.Add(Me.uiBtnAdminPanel)
        Me.usrPnlRegistration.Controls.Add(Me.lblRuntimeMode)
        Me.usrPnlRegistration.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.usrPnlRegistration.Location = New System.Drawing.Point(376, 20)
        Me.usrPnlRegistration.Margin = New System.Windows.Forms.Padding(0)
        Me.usrPnlRegistration.Name = "usrPnlRegistration"
        Me.usrPnlRegistration.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.usrPnlRegistration.PanelHelpURL = "http://vendor.example/help.aspx"
        Me.usrPnlRegistration.PanelShowHelp = False
        Me.usrPnlRegistration.PanelShowVideo = False
        Me.usrPnlRegistration.PanelTitle = "Registration Information"
        Me.usrPnlRegistration.PanelTooltip = "Use this button to open the help video"
        Me.usrPnlRegistration.Size = New System.Drawing.Size(483, 357)
        Me.usrPnlRegistration.TabIndex = 179
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel2.Controls.Add(Me.txtSerialNumber)
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Controls.Add(Me.Label5)
        Me.Panel2.Controls.Add(Me.txtemail)
        Me.Panel2.Controls.Add(Me.Label12)
        Me.Panel2.Controls.Add(Me.Label13)
        Me.Panel2.Controls.Add(Me.txtContact)
        Me.Panel2.Controls.Add(Me.Label14)
        Me.Panel2.Controls.Add(Me.Label15)
        Me.Panel2.Location = New System.Drawing.Point(36, 38)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(438, 93)
        Me.Panel2.TabIndex = 135
        '
        'txtSerialNumber
        '
        Me.txtSerialNumber.BackColor = System.Drawing.SystemColors.Info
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
        Me.Label5.Location = New System.Drawing.Point(53, 67)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(41, 15)
        Me.Label5.TabIndex = 129
        Me.Label5.Text = "email:"
        '
        'txtemail
        '
        Me.txtemail.BackColor = System.Drawing.SystemColors.Info
        Me.txtemail.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtemail.Location = New System.Drawing.Point(95, 61)
        Me.txtemail.Name = "txtemail"
        Me.txtemail.ReadOnly = True
        Me.txtemail.Size = New System.Drawing.Size(211, 23)
        Me.txtemail.TabIndex = 126
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Location = New System.Drawing.Point(42, 40)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(51, 15)
        Me.Label12.TabIndex = 127
        Me.Label12.Text = "Contact:"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Location = New System.Drawing.Point(95, 67)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(56, 15)
        Me.Label13.TabIndex = 132
        Me.Label13.Text = "SEE INIT"
        Me.Label13.Visible = False
        '
        'txtContact
        '
        Me.txtContact.BackColor = System.Drawing.SystemColors.Info
        Me.txtContact.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtContact.Location = New System.Drawing.Point(95, 35)
        Me.txtContact.Name = "txtContact"
        Me.txtContact.ReadOnly = True
        Me.txtContact.Size = New System.Drawing.Size(211, 23)
        Me.txtContact.TabIndex = 125
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Location = New System.Drawing.Point(4, 16)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(90, 15)
        Me.Label14.TabIndex = 128
        Me.Label14.Text = "Serial Number:"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Location = New System.Drawing.Point(95, 43)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(56, 15)
        Me.Label15.TabIndex = 131
        Me.Label15.Text = "SEE INIT"
        Me.Label15.Visible = False
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label18.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label18.Location = New System.Drawing.Point(33, 137)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(441, 58)
        Me.Label18.TabIndex = 138
        Me.Label18.Text = resources.GetString("Label18.Text")
        '
        'linkPurchase
        '
        Me.linkPurchase.AutoSize = True
        Me.linkPurchase.BackColor = System.Drawing.Color.White
        Me.linkPurchase.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.linkPurchase.Location = New System.Drawing.Point(142, 230)
        Me.linkPurchase.Name = "linkPurchase"
        Me.linkPurchase.Size = New System.Drawing.Size(215, 18)
        Me.linkPurchase.TabIndex = 158
        Me.linkPurchase.TabStop = True
        Me.linkPurchase.Text = "Purchase a serial number"
        '
        'uiBtnAdminPanel
        '
        Me.uiBtnAdminPanel.BackColor = System.Drawing.Color.White
        Me.uiBtnAdminPanel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnAdminPanel.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnAdminPanel.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.uiBtnAdminPanel.ImageIndex = 1
        Me.uiBtnAdminPanel.Location = New System.Drawing.Point(122, 303)
        Me.uiBtnAdminPanel.Name = "uiBtnAdminPanel"
        Me.uiBtnAdminPanel.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnAdminPanel.Size = New System.Drawing.Size(255, 34)
        Me.uiBtnAdminPanel.TabIndex = 164
        Me.uiBtnAdminPanel.Text = "Open Administration Panel"
        Me.uiBtnAdminPanel.UseVisualStyleBackColor = True
        '
        'lblRuntimeMode
        '
        Me.lblRuntimeMode.BackColor = System.Drawing.Color.White
        Me.lblRuntimeMode.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRuntimeMode.ForeColor = System.Drawing.Color.Red
        Me.lblRuntimeMode.Location = New System.Drawing.Point(17, 277)
        Me.lblRuntimeMode.Name = "lblRuntimeMode"
        Me.lblRuntimeMode.Size = New System.Drawing.Size(460, 69)
        Me.lblRuntimeMode.TabIndex = 44
        Me.lblRuntimeMode.Text = "You are in 'Runtime' mode and can not change some options." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "To make changes please contact you" & _
            "r ACT! database administrator."
        Me.lblRuntimeMode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblRuntimeMode.Visible = False
        '
        'usrPnlMasterSwitches
        '
        Me.usrPnlMasterSwitches.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.usrPnlMasterSwitches.BackColor = System.Drawing.Color.White
        Me.usrPnlMasterSwitches.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.usrPnlMasterSwitches.Controls.Add(Me.GridEXViews)
        Me.usrPnlMasterSwitches.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.usrPnlMasterSwitches.Location = New System.Drawing.Point(15, 20)
        Me.usrPnlMasterSwitches.Margin = New System.Windows.Forms.Padding(0)
        Me.usrPnlMasterSwitches.Name = "usrPnlMasterSwitches"
        Me.usrPnlMasterSwitches.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.usrPnlMasterSwitches.PanelHelpURL = "http://vendor.example/help.aspx"
        Me.usrPnlMasterSwitches.PanelShowHelp = False
        Me.usrPnlMasterSwitches.PanelShowVideo = False
        Me.usrPnlMasterSwitches.PanelTitle = "Activate these modules in ACT!"
        Me.usrPnlMasterSwitches.PanelTooltip = "Use this button to open the help video"
        Me.usrPnlMasterSwitches.Size = New System.Drawing.Size(362, 357)
        Me.usrPnlMasterSwitches.TabIndex = 178
        '
        'GridEXViews
        '
        Me.GridEXViews.AllowCardSizing = False
        Me.GridEXViews.AllowColumnDrag = False
        Me.GridEXViews.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridEXViews.BackColor = System.Drawing.Color.White
        Me.GridEXViews.BorderStyle = Janus.Windows.GridEX.BorderStyle.FixedSingle
        Me.GridEXViews.ColumnAutoResize = True
        GridEXViews_DesignTimeLayout.LayoutString = resources.GetString("GridEXViews_DesignTimeLayout.LayoutString")
        Me.GridEXViews.DesignTimeLayout = GridEXViews_DesignTimeLayout
        Me.GridEXViews.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GridEXViews.GridLineColor = System.Drawing.SystemColors.ActiveBorder
        Me.GridEXViews.GridLines = Janus.Windows.GridEX.GridLines.Both
        Me.GridEXViews.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
        Me.GridEXViews.GroupByBoxVisible = False
        Me.GridEXViews.HideSelection = Janus.Windows.GridEX.HideSelection.WithoutFocus
        Me.GridEXViews.Location = New System.Drawing.Point(0, 26)
        Me.GridEXViews.Name = "GridEXViews"
        Me.GridEXViews.Office2007ColorScheme = Janus.Windows.GridEX.Office2007ColorScheme.Custom
        Me.GridEXViews.Office2007CustomColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.GridEXViews.RowFormatStyle.BackColor = System.Drawing.Color.Empty
        Me.GridEXViews.Size = New System.Drawing.Size(361, 330)
        Me.GridEXViews.TabIndex = 144
        '
        'lnkLoadedAssemblies
        '
        Me.lnkLoadedAssemblies.AutoSize = True
        Me.lnkLoadedAssemblies.BackColor = System.Drawing.Color.Transparent
        Me.lnkLoadedAssemblies.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkLoadedAssemblies.Location = New System.Drawing.Point(646, 461)
        Me.lnkLoadedAssemblies.Name = "lnkLoadedAssemblies"
        Me.lnkLoadedAssemblies.Size = New System.Drawing.Size(112, 13)
        Me.lnkLoadedAssemblies.TabIndex = 163
        Me.lnkLoadedAssemblies.TabStop = True
        Me.lnkLoadedAssemblies.Text = "Plugin Information"
        '
        'linkForum
        '
        Me.linkForum.AutoSize = True
        Me.linkForum.BackColor = System.Drawing.Color.Transparent
        Me.linkForum.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.linkForum.Location = New System.Drawing.Point(244, 461)
        Me.linkForum.Name = "linkForum"
        Me.linkForum.Size = New System.Drawing.Size(170, 13)
        Me.linkForum.TabIndex = 157
        Me.linkForum.TabStop = True
        Me.linkForum.Text = "Ask questions on the forums"
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label19.Location = New System.Drawing.Point(592, 420)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(74, 18)
        Me.Label19.TabIndex = 161
        Me.Label19.Text = "Visual Style"
        Me.Label19.Visible = False
        '
        'UiColorButton
        '
        Me.UiColorButton.ColorPicker.BorderStyle = Janus.Windows.UI.BorderStyle.Flat
        Me.UiColorButton.ColorPicker.Location = New System.Drawing.Point(0, 0)
        Me.UiColorButton.ColorPicker.Name = ""
        Me.UiColorButton.ColorPicker.SelectedColor = System.Drawing.Color.GhostWhite
        Me.UiColorButton.ColorPicker.Size = New System.Drawing.Size(100, 100)
        Me.UiColorButton.ColorPicker.TabIndex = 0
        Me.UiColorButton.Location = New System.Drawing.Point(629, 384)
        Me.UiColorButton.Name = "UiColorButton"
        Me.UiColorButton.SelectedColor = System.Drawing.Color.GhostWhite
        Me.UiColorButton.Size = New System.Drawing.Size(162, 23)
        Me.UiColorButton.TabIndex = 162
        Me.UiColorButton.Visible = False
        '
        'linkManual
        '
        Me.linkManual.AutoSize = True
        Me.linkManual.BackColor = System.Drawing.Color.Transparent
        Me.linkManual.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.linkManual.Location = New System.Drawing.Point(46, 461)
        Me.linkManual.Name = "linkManual"
        Me.linkManual.Size = New System.Drawing.Size(142, 13)
        Me.linkManual.TabIndex = 156
        Me.linkManual.TabStop = True
        Me.linkManual.Text = "Read the online manual"
        '
        'uicboColorSchemes
        '
        Me.uicboColorSchemes.BackColor = System.Drawing.Color.White
        Me.uicboColorSchemes.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.uicboColorSchemes.Location = New System.Drawing.Point(673, 417)
        Me.uicboColorSchemes.Name = "uicboColorSchemes"
        Me.uicboColorSchemes.Size = New System.Drawing.Size(162, 20)
        Me.uicboColorSchemes.TabIndex = 160
        Me.uicboColorSchemes.Text = "UiComboBox2"
        Me.uicboColorSchemes.Visible = False
        '
        'lnkSupport
        '
        Me.lnkSupport.AutoSize = True
        Me.lnkSupport.BackColor = System.Drawing.Color.Transparent
        Me.lnkSupport.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkSupport.Location = New System.Drawing.Point(452, 461)
        Me.lnkSupport.Name = "lnkSupport"
        Me.lnkSupport.Size = New System.Drawing.Size(112, 13)
        Me.lnkSupport.TabIndex = 155
        Me.lnkSupport.TabStop = True
        Me.lnkSupport.Text = "Get support online"
        '
        'UitpToolkit
        '
        Me.UitpToolkit.Controls.Add(Me.PnlUsrAboutCustom)
        Me.UitpToolkit.Key = "UitpToolkit"
        Me.UitpToolkit.Location = New System.Drawing.Point(1, 23)
        Me.UitpToolkit.Name = "UitpToolkit"
        Me.UitpToolkit.Size = New System.Drawing.Size(880, 548)
        Me.UitpToolkit.TabStop = True
        Me.UitpToolkit.Text = " Custom Tables "
        '
        'PnlUsrAboutCustom
        '
        Me.PnlUsrAboutCustom.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PnlUsrAboutCustom.BackColor = System.Drawing.Color.Transparent
        Me.PnlUsrAboutCustom.Location = New System.Drawing.Point(15, 20)
        Me.PnlUsrAboutCustom.Name = "PnlUsrAboutCustom"
        Me.PnlUsrAboutCustom.Size = New System.Drawing.Size(845, 508)
        Me.PnlUsrAboutCustom.TabIndex = 0
        '
        'UitpContacts
        '
        Me.UitpContacts.Controls.Add(Me.pnlUsrAboutContactList)
        Me.UitpContacts.Key = "UitpContacts"
        Me.UitpContacts.Location = New System.Drawing.Point(1, 23)
        Me.UitpContacts.Name = "UitpContacts"
        Me.UitpContacts.Size = New System.Drawing.Size(880, 548)
        Me.UitpContacts.TabStop = True
        Me.UitpContacts.Tag = ""
        Me.UitpContacts.Text = "   Contacts   "
        '
        'pnlUsrAboutContactList
        '
        Me.pnlUsrAboutContactList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlUsrAboutContactList.BackColor = System.Drawing.Color.Transparent
        Me.pnlUsrAboutContactList.Location = New System.Drawing.Point(15, 20)
        Me.pnlUsrAboutContactList.Name = "pnlUsrAboutContactList"
        Me.pnlUsrAboutContactList.Size = New System.Drawing.Size(845, 508)
        Me.pnlUsrAboutContactList.TabIndex = 5
        '
        'UitpCompanies
        '
        Me.UitpCompanies.Controls.Add(Me.pnlUsrAboutCompanyList)
        Me.UitpCompanies.Key = "UitpCompanies"
        Me.UitpCompanies.Location = New System.Drawing.Point(1, 23)
        Me.UitpCompanies.Name = "UitpCompanies"
        Me.UitpCompanies.Size = New System.Drawing.Size(880, 548)
        Me.UitpCompanies.TabStop = True
        Me.UitpCompanies.Text = "  Companies  "
        '
        'pnlUsrAboutCompanyList
        '
        Me.pnlUsrAboutCompanyList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlUsrAboutCompanyList.BackColor = System.Drawing.Color.Transparent
        Me.pnlUsrAboutCompanyList.Location = New System.Drawing.Point(15, 20)
        Me.pnlUsrAboutCompanyList.Name = "pnlUsrAboutCompanyList"
        Me.pnlUsrAboutCompanyList.Size = New System.Drawing.Size(845, 508)
        Me.pnlUsrAboutCompanyList.TabIndex = 6
        '
        'UitpGroups
        '
        Me.UitpGroups.Controls.Add(Me.pnlUsrAboutGroupList)
        Me.UitpGroups.Key = "UitpGroups"
        Me.UitpGroups.Location = New System.Drawing.Point(1, 23)
        Me.UitpGroups.Name = "UitpGroups"
        Me.UitpGroups.Size = New System.Drawing.Size(880, 548)
        Me.UitpGroups.TabStop = True
        Me.UitpGroups.Text = "   Groups   "
        '
        'pnlUsrAboutGroupList
        '
        Me.pnlUsrAboutGroupList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlUsrAboutGroupList.BackColor = System.Drawing.Color.Transparent
        Me.pnlUsrAboutGroupList.Location = New System.Drawing.Point(15, 20)
        Me.pnlUsrAboutGroupList.Name = "pnlUsrAboutGroupList"
        Me.pnlUsrAboutGroupList.Size = New System.Drawing.Size(845, 508)
        Me.pnlUsrAboutGroupList.TabIndex = 7
        '
        'UitpCalendar
        '
        Me.UitpCalendar.Controls.Add(Me.pnlusrAboutCalendar)
        Me.UitpCalendar.Key = "UitpCalendar"
        Me.UitpCalendar.Location = New System.Drawing.Point(1, 23)
        Me.UitpCalendar.Name = "UitpCalendar"
        Me.UitpCalendar.Size = New System.Drawing.Size(880, 548)
        Me.UitpCalendar.TabStop = True
        Me.UitpCalendar.Text = "  Calendar  "
        '
        'pnlusrAboutCalendar
        '
        Me.pnlusrAboutCalendar.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlusrAboutCalendar.BackColor = System.Drawing.Color.Transparent
        Me.pnlusrAboutCalendar.Location = New System.Drawing.Point(15, 20)
        Me.pnlusrAboutCalendar.Name = "pnlusrAboutCalendar"
        Me.pnlusrAboutCalendar.Size = New System.Drawing.Size(845, 508)
        Me.pnlusrAboutCalendar.TabIndex = 2
        '
        'UitpActivities
        '
        Me.UitpActivities.Controls.Add(Me.pnlUserAboutActivities)
        Me.UitpActivities.Key = "UitpActivities"
        Me.UitpActivities.Location = New System.Drawing.Point(1, 23)
        Me.UitpActivities.Name = "UitpActivities"
        Me.UitpActivities.Size = New System.Drawing.Size(880, 548)
        Me.UitpActivities.TabStop = True
        Me.UitpActivities.Text = "  Activities  "
        '
        'pnlUserAboutActivities
        '
        Me.pnlUserAboutActivities.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlUserAboutActivities.BackColor = System.Drawing.Color.Transparent
        Me.pnlUserAboutActivities.Location = New System.Drawing.Point(15, 20)
        Me.pnlUserAboutActivities.Name = "pnlUserAboutActivities"
        Me.pnlUserAboutActivities.Size = New System.Drawing.Size(845, 508)
        Me.pnlUserAboutActivities.TabIndex = 3
        '
        'UitpOpps
        '
        Me.UitpOpps.Controls.Add(Me.pnlUsrAboutOpps)
        Me.UitpOpps.Key = "UitpOpportunities"
        Me.UitpOpps.Location = New System.Drawing.Point(1, 23)
        Me.UitpOpps.Name = "UitpOpps"
        Me.UitpOpps.Size = New System.Drawing.Size(880, 548)
        Me.UitpOpps.TabStop = True
        Me.UitpOpps.Text = " Opportunities "
        '
        'pnlUsrAboutOpps
        '
        Me.pnlUsrAboutOpps.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlUsrAboutOpps.BackColor = System.Drawing.Color.Transparent
        Me.pnlUsrAboutOpps.Location = New System.Drawing.Point(15, 20)
        Me.pnlUsrAboutOpps.Name = "pnlUsrAboutOpps"
        Me.pnlUsrAboutOpps.Size = New System.Drawing.Size(845, 508)
        Me.pnlUsrAboutOpps.TabIndex = 4
        '
        'UitpResources
        '
        Me.UitpResources.Controls.Add(Me.pnlUsrAboutReports)
        Me.UitpResources.Key = "UitpHome"
        Me.UitpResources.Location = New System.Drawing.Point(1, 23)
        Me.UitpResources.Name = "UitpResources"
        Me.UitpResources.PanelFormatStyle.BackColor = System.Drawing.Color.White
        Me.UitpResources.PanelFormatStyle.BackColorGradient = System.Drawing.Color.White
        Me.UitpResources.PanelFormatStyle.BackgroundImageDrawMode = Janus.Windows.UI.BackgroundImageDrawMode.Fill
        Me.UitpResources.Size = New System.Drawing.Size(880, 548)
        Me.UitpResources.StateStyles.FormatStyle.BackColor = System.Drawing.Color.White
        Me.UitpResources.StateStyles.SelectedFormatStyle.BackColor = System.Drawing.Color.White
        Me.UitpResources.StateStyles.SelectedFormatStyle.BackColorAlphaMode = Janus.Windows.UI.AlphaMode.Transparent
        Me.UitpResources.StateStyles.SelectedFormatStyle.BackColorGradient = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.UitpResources.StateStyles.SelectedFormatStyle.BackgroundGradientMode = Janus.Windows.UI.BackgroundGradientMode.Vertical
        Me.UitpResources.TabStop = True
        Me.UitpResources.Text = "  Reports  "
        '
        'pnlUsrAboutReports
        '
        Me.pnlUsrAboutReports.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlUsrAboutReports.BackColor = System.Drawing.Color.Transparent
        Me.pnlUsrAboutReports.Location = New System.Drawing.Point(15, 20)
        Me.pnlUsrAboutReports.Name = "pnlUsrAboutReports"
        Me.pnlUsrAboutReports.Size = New System.Drawing.Size(845, 508)
        Me.pnlUsrAboutReports.TabIndex = 1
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
        'ImageListPlusMinus
        '
        Me.ImageListPlusMinus.ImageStream = CType(resources.GetObject("ImageListPlusMinus.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListPlusMinus.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ImageListPlusMinus.Images.SetKeyName(0, "PlusSign.bmp")
        Me.ImageListPlusMinus.Images.SetKeyName(1, "MinusSign.bmp")
        '
        'ImageListWizard
        '
        Me.ImageListWizard.ImageStream = CType(resources.GetObject("ImageListWizard.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListWizard.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ImageListWizard.Images.SetKeyName(0, "wizard.bmp")
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCancel.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnCancel.Location = New System.Drawing.Point(792, 10)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(80, 29)
        Me.uiBtnCancel.TabIndex = 6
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
        Me.uiBtnOK.Location = New System.Drawing.Point(620, 10)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(80, 29)
        Me.uiBtnOK.TabIndex = 5
        Me.uiBtnOK.Text = "OK"
        Me.uiBtnOK.UseVisualStyleBackColor = False
        '
        'pnkBottom
        '
        Me.pnkBottom.BackColor = System.Drawing.Color.White
        Me.pnkBottom.Controls.Add(Me.lblChanges)
        Me.pnkBottom.Controls.Add(Me.lblBeta)
        Me.pnkBottom.Controls.Add(Me.uiBtnWebinars)
        Me.pnkBottom.Controls.Add(Me.uiBtnApply)
        Me.pnkBottom.Controls.Add(Me.uiBtnCancel)
        Me.pnkBottom.Controls.Add(Me.uiBtnOK)
        Me.pnkBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnkBottom.Location = New System.Drawing.Point(0, 636)
        Me.pnkBottom.Name = "pnkBottom"
        Me.pnkBottom.Size = New System.Drawing.Size(884, 46)
        Me.pnkBottom.TabIndex = 15
        '
        'lblChanges
        '
        Me.lblChanges.BackColor = System.Drawing.Color.Transparent
        Me.lblChanges.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblChanges.ForeColor = System.Drawing.Color.Red
        Me.lblChanges.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblChanges.Location = New System.Drawing.Point(264, 16)
        Me.lblChanges.Name = "lblChanges"
        Me.lblChanges.Size = New System.Drawing.Size(343, 21)
        Me.lblChanges.TabIndex = 163
        Me.lblChanges.Text = "Some changes will not take effect until you restart ACT!"
        Me.lblChanges.Visible = False
        '
        'lblBeta
        '
        Me.lblBeta.Font = New System.Drawing.Font("Verdana", 24.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBeta.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblBeta.Location = New System.Drawing.Point(141, 2)
        Me.lblBeta.Name = "lblBeta"
        Me.lblBeta.Size = New System.Drawing.Size(101, 41)
        Me.lblBeta.TabIndex = 109
        Me.lblBeta.Text = "Beta"
        Me.lblBeta.Visible = False
        '
        'uiBtnWebinars
        '
        Me.uiBtnWebinars.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uiBtnWebinars.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtnWebinars.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnWebinars.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnWebinars.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.uiBtnWebinars.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.uiBtnWebinars.ImageIndex = 1
        Me.uiBtnWebinars.Location = New System.Drawing.Point(9, 5)
        Me.uiBtnWebinars.Name = "uiBtnWebinars"
        Me.uiBtnWebinars.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnWebinars.Size = New System.Drawing.Size(116, 34)
        Me.uiBtnWebinars.TabIndex = 18
        Me.uiBtnWebinars.Text = "Webinars"
        Me.uiBtnWebinars.UseVisualStyleBackColor = False
        '
        'uiBtnApply
        '
        Me.uiBtnApply.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnApply.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtnApply.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnApply.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnApply.Location = New System.Drawing.Point(706, 10)
        Me.uiBtnApply.Name = "uiBtnApply"
        Me.uiBtnApply.Size = New System.Drawing.Size(80, 29)
        Me.uiBtnApply.TabIndex = 7
        Me.uiBtnApply.Text = "Apply"
        Me.uiBtnApply.UseVisualStyleBackColor = False
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.White
        Me.pnlTop.Controls.Add(Me.LinkLabel1)
        Me.pnlTop.Controls.Add(Me.pictBoxShot)
        Me.pnlTop.Controls.Add(Me.lblImpactVersion)
        Me.pnlTop.Controls.Add(Me.lblProductNameHeader)
        Me.pnlTop.Controls.Add(Me.pictBoxShotModule)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(884, 62)
        Me.pnlTop.TabIndex = 1
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(696, 18)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(162, 13)
        Me.LinkLabel1.TabIndex = 156
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Copyright Gallanex Computing, Inc."
        '
        'pictBoxShot
        '
        Me.pictBoxShot.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pictBoxShot.Image = CType(resources.GetObject("pictBoxShot.Image"), System.Drawing.Image)
        Me.pictBoxShot.Location = New System.Drawing.Point(0, 0)
        Me.pictBoxShot.Name = "pictBoxShot"
        Me.pictBoxShot.Size = New System.Drawing.Size(64, 64)
        Me.pictBoxShot.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pictBoxShot.TabIndex = 155
        Me.pictBoxShot.TabStop = False
        '
        'lblImpactVersion
        '
        Me.lblImpactVersion.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImpactVersion.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblImpactVersion.Location = New System.Drawing.Point(696, 39)
        Me.lblImpactVersion.Name = "lblImpactVersion"
        Me.lblImpactVersion.Size = New System.Drawing.Size(178, 16)
        Me.lblImpactVersion.TabIndex = 105
        Me.lblImpactVersion.Text = "x.x.x.x"
        '
        'lblProductNameHeader
        '
        Me.lblProductNameHeader.Font = New System.Drawing.Font("Verdana", 24.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProductNameHeader.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblProductNameHeader.Location = New System.Drawing.Point(80, 15)
        Me.lblProductNameHeader.Name = "lblProductNameHeader"
        Me.lblProductNameHeader.Size = New System.Drawing.Size(607, 45)
        Me.lblProductNameHeader.TabIndex = 13
        Me.lblProductNameHeader.Text = "lblProductNameHeader"
        '
        'pictBoxShotModule
        '
        Me.pictBoxShotModule.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pictBoxShotModule.Image = CType(resources.GetObject("pictBoxShotModule.Image"), System.Drawing.Image)
        Me.pictBoxShotModule.Location = New System.Drawing.Point(0, 0)
        Me.pictBoxShotModule.Name = "pictBoxShotModule"
        Me.pictBoxShotModule.Size = New System.Drawing.Size(64, 64)
        Me.pictBoxShotModule.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pictBoxShotModule.TabIndex = 157
        Me.pictBoxShotModule.TabStop = False
        Me.pictBoxShotModule.Visible = False
        '
        'pnlFill
        '
        Me.pnlFill.BackColor = System.Drawing.Color.White
        Me.pnlFill.Controls.Add(Me.UiTab1)
        Me.pnlFill.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFill.Location = New System.Drawing.Point(0, 62)
        Me.pnlFill.Name = "pnlFill"
        Me.pnlFill.Size = New System.Drawing.Size(884, 574)
        Me.pnlFill.TabIndex = 16
        '
        'frmAboutImpact
        '
        Me.AcceptButton = Me.uiBtnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.uiBtnCancel
        Me.ClientSize = New System.Drawing.Size(884, 682)
        Me.Controls.Add(Me.pnlFill)
        Me.Controls.Add(Me.pnkBottom)
        Me.Controls.Add(Me.pnlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAboutImpact"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Gallanex Impact"
        CType(Me.UiTab1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiTab1.ResumeLayout(False)
        Me.UiTabAbout.ResumeLayout(False)
        Me.UiTabAbout.PerformLayout()
        Me.usrPnlRegistration.ResumeLayout(False)
        Me.usrPnlRegistration.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.usrPnlMasterSwitches.ResumeLayout(False)
        CType(Me.GridEXViews, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UitpToolkit.ResumeLayout(False)
        Me.UitpContacts.ResumeLayout(False)
        Me.UitpCompanies.ResumeLayout(False)
        Me.UitpGroups.ResumeLayout(False)
        Me.UitpCalendar.ResumeLayout(False)
        Me.UitpActivities.ResumeLayout(False)
        Me.UitpOpps.ResumeLayout(False)
        Me.UitpResources.ResumeLayout(False)
        Me.pnkBottom.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        CType(Me.pictBoxShot, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pictBoxShotModule, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFill.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UiTab1 As Janus.Windows.UI.Tab.UITab
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents uiBtnCancel As System.Windows.Forms.Button
    Friend WithEvents uiBtnOK As System.Windows.Forms.Button
    Friend WithEvents pnkBottom As System.Windows.Forms.Panel
    Friend WithEvents pnlFill As System.Windows.Forms.Panel
    Friend WithEvents uiBtnApply As System.Windows.Forms.Button
    Friend WithEvents lblProductNameHeader As System.Windows.Forms.Label
    Friend WithEvents uiBtnWebinars As System.Windows.Forms.Button
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents ImageListWizard As System.Windows.Forms.ImageList
    Friend WithEvents ImageListPlusMinus As System.Windows.Forms.ImageList
    Friend WithEvents ImageListGridEx As System.Windows.Forms.ImageList
    Friend WithEvents linkForum As System.Windows.Forms.LinkLabel
    Friend WithEvents linkManual As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkSupport As System.Windows.Forms.LinkLabel
    Friend WithEvents UiColorButton As Janus.Windows.EditControls.UIColorButton
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents uicboColorSchemes As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents lblChanges As System.Windows.Forms.Label
    Friend WithEvents lblBeta As System.Windows.Forms.Label
    Friend WithEvents pictBoxShot As System.Windows.Forms.PictureBox
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents PnlUsrAboutCustom As System.Windows.Forms.Panel
    Friend WithEvents pnlUsrAboutReports As System.Windows.Forms.Panel
    Friend WithEvents pnlusrAboutCalendar As System.Windows.Forms.Panel
    Friend WithEvents pnlUserAboutActivities As System.Windows.Forms.Panel
    Friend WithEvents pnlUsrAboutOpps As System.Windows.Forms.Panel
    Friend WithEvents pnlUsrAboutContactList As System.Windows.Forms.Panel
    Friend WithEvents pnlUsrAboutCompanyList As System.Windows.Forms.Panel
    Friend WithEvents pnlUsrAboutGroupList As System.Windows.Forms.Panel
    Friend WithEvents lnkLoadedAssemblies As System.Windows.Forms.LinkLabel
    Friend WithEvents UiChkNewViewWizard As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents UiChkHideProgressBar As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents pictBoxShotModule As System.Windows.Forms.PictureBox
    Friend WithEvents UiTabAbout As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents usrPnlRegistration As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents txtSerialNumber As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtemail As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtContact As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents linkPurchase As System.Windows.Forms.LinkLabel
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents uiBtnAdminPanel As System.Windows.Forms.Button
    Friend WithEvents lblRuntimeMode As System.Windows.Forms.Label
    Friend WithEvents usrPnlMasterSwitches As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents GridEXViews As Janus.Windows.GridEX.GridEX
    Friend WithEvents UitpToolkit As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents UitpResources As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents UitpCalendar As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents UitpActivities As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents UitpOpps As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents UitpContacts As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents UitpCompanies As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents UitpGroups As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents UiChkNonEntitySQLMode As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents lblImpactVersion As System.Windows.Forms.Label
End Class
