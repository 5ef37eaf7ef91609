<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class usrAboutNoteList
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(usrAboutNoteList))
        Me.txtSerialNumber = New System.Windows.Forms.TextBox()
        Me.UiChkFloat = New Janus.Windows.EditControls.UICheckBox()
        Me.lnkLoadedAssemblies = New System.Windows.Forms.LinkLabel()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.lblRuntimeMode = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtemail = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtContact = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.usrPnlRegistration = New Gallanex.Common.Classes.usrPanelUrlGallanex()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.linkPurchase = New System.Windows.Forms.LinkLabel()
        Me.TabGeneral = New Janus.Windows.UI.Tab.UITabPage()
        Me.UsrPanelUrlGallanex4 = New Gallanex.Common.Classes.usrPanelUrlGallanex()
        Me.uiChkSharePreferences = New Janus.Windows.EditControls.UICheckBox()
        Me.txtNetWorkPaths = New System.Windows.Forms.TextBox()
        Me.UsrPanelUrlGallanex5 = New Gallanex.Common.Classes.usrPanelUrlGallanex()
        Me.UiChkMasterSwitch = New Janus.Windows.EditControls.UICheckBox()
        Me.uiBtnAdminPanel = New System.Windows.Forms.Button()
        Me.UsrPanelUrlGallanex2 = New Gallanex.Common.Classes.usrPanelUrlGallanex()
        Me.UiTab1 = New Janus.Windows.UI.Tab.UITab()
        Me.ImageListNav = New System.Windows.Forms.ImageList(Me.components)
        Me.TabRegistration = New Janus.Windows.UI.Tab.UITabPage()
        Me.Panel2.SuspendLayout()
        Me.usrPnlRegistration.SuspendLayout()
        Me.TabGeneral.SuspendLayout()
        Me.UsrPanelUrlGallanex4.SuspendLayout()
        Me.UsrPanelUrlGallanex5.SuspendLayout()
        Me.UsrPanelUrlGallanex2.SuspendLayout()
        CType(Me.UiTab1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiTab1.SuspendLayout()
        Me.TabRegistration.SuspendLayout()
        Me.SuspendLayout()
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
        'UiChkFloat
        '
        Me.UiChkFloat.AutoSize = True
        Me.UiChkFloat.BackColor = System.Drawing.Color.Transparent
        Me.UiChkFloat.Location = New System.Drawing.Point(297, 45)
        Me.UiChkFloat.Name = "UiChkFloat"
        Me.UiChkFloat.Size = New System.Drawing.Size(215, 18)
        Me.UiChkFloat.TabIndex = 116
        Me.UiChkFloat.Text = "Open this view on a second monitor"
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
        'lblRuntimeMode
        '
        Me.lblRuntimeMode.BackColor = System.Drawing.Color.White
        Me.lblRuntimeMode.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRuntimeMode.ForeColor = System.Drawing.Color.Red
        Me.lblRuntimeMode.Location = New System.Drawing.Point(285, 26)
        Me.lblRuntimeMode.Name = "lblRuntimeMode"
        Me.lblRuntimeMode.Size = New System.Drawing.Size(397, 69)
        Me.lblRuntimeMode.TabIndex = 182
        Me.lblRuntimeMode.Text = "You are in 'Runtime' mode and can not change some options." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "To make changes please" & _
            " contact your ACT! database administrator."
        Me.lblRuntimeMode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblRuntimeMode.Visible = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(255, Byte), Integer))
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
        Me.txtemail.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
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
        Me.txtContact.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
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
        'usrPnlRegistration
        '
        Me.usrPnlRegistration.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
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
        Me.usrPnlRegistration.TabIndex = 182
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.Color.Transparent
        Me.Label30.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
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
        'TabGeneral
        '
        Me.TabGeneral.Controls.Add(Me.UsrPanelUrlGallanex4)
        Me.TabGeneral.Controls.Add(Me.UsrPanelUrlGallanex5)
        Me.TabGeneral.ImageKey = "General.bmp"
        Me.TabGeneral.Key = "TabAbout"
        Me.TabGeneral.Location = New System.Drawing.Point(112, 0)
        Me.TabGeneral.Name = "TabGeneral"
        Me.TabGeneral.Size = New System.Drawing.Size(688, 500)
        Me.TabGeneral.TabStop = True
        Me.TabGeneral.Text = "General"
        '
        'UsrPanelUrlGallanex4
        '
        Me.UsrPanelUrlGallanex4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UsrPanelUrlGallanex4.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex4.Controls.Add(Me.uiChkSharePreferences)
        Me.UsrPanelUrlGallanex4.Controls.Add(Me.txtNetWorkPaths)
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
        Me.UsrPanelUrlGallanex4.Size = New System.Drawing.Size(688, 125)
        Me.UsrPanelUrlGallanex4.TabIndex = 178
        '
        'uiChkSharePreferences
        '
        Me.uiChkSharePreferences.AutoSize = True
        Me.uiChkSharePreferences.BackColor = System.Drawing.Color.Transparent
        Me.uiChkSharePreferences.Location = New System.Drawing.Point(20, 35)
        Me.uiChkSharePreferences.Name = "uiChkSharePreferences"
        Me.uiChkSharePreferences.Size = New System.Drawing.Size(123, 18)
        Me.uiChkSharePreferences.TabIndex = 123
        Me.uiChkSharePreferences.Text = "Share Preferences"
        '
        'txtNetWorkPaths
        '
        Me.txtNetWorkPaths.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNetWorkPaths.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNetWorkPaths.Location = New System.Drawing.Point(20, 62)
        Me.txtNetWorkPaths.Multiline = True
        Me.txtNetWorkPaths.Name = "txtNetWorkPaths"
        Me.txtNetWorkPaths.ReadOnly = True
        Me.txtNetWorkPaths.Size = New System.Drawing.Size(650, 51)
        Me.txtNetWorkPaths.TabIndex = 31
        '
        'UsrPanelUrlGallanex5
        '
        Me.UsrPanelUrlGallanex5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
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
        Me.UsrPanelUrlGallanex5.PanelTitle = "Note List"
        Me.UsrPanelUrlGallanex5.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex5.Size = New System.Drawing.Size(688, 88)
        Me.UsrPanelUrlGallanex5.TabIndex = 177
        '
        'UiChkMasterSwitch
        '
        Me.UiChkMasterSwitch.AutoSize = True
        Me.UiChkMasterSwitch.BackColor = System.Drawing.Color.Transparent
        Me.UiChkMasterSwitch.Location = New System.Drawing.Point(20, 45)
        Me.UiChkMasterSwitch.Name = "UiChkMasterSwitch"
        Me.UiChkMasterSwitch.Size = New System.Drawing.Size(232, 18)
        Me.UiChkMasterSwitch.TabIndex = 122
        Me.UiChkMasterSwitch.Text = "Activate notes module ( Master switch )"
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
        'UsrPanelUrlGallanex2
        '
        Me.UsrPanelUrlGallanex2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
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
        Me.UsrPanelUrlGallanex2.Size = New System.Drawing.Size(688, 108)
        Me.UsrPanelUrlGallanex2.TabIndex = 185
        '
        'UiTab1
        '
        Me.UiTab1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UiTab1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiTab1.ImageList = Me.ImageListNav
        Me.UiTab1.ItemSize = New System.Drawing.Size(110, 30)
        Me.UiTab1.Location = New System.Drawing.Point(0, 0)
        Me.UiTab1.Name = "UiTab1"
        Me.UiTab1.Office2007ColorScheme = Janus.Windows.UI.Office2007ColorScheme.Custom
        Me.UiTab1.Office2007CustomColor = System.Drawing.Color.White
        Me.UiTab1.PageBorder = Janus.Windows.UI.Tab.PageBorder.Thick
        Me.UiTab1.Size = New System.Drawing.Size(800, 500)
        Me.UiTab1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.UiTab1.TabIndex = 179
        Me.UiTab1.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.TabGeneral, Me.TabRegistration})
        Me.UiTab1.TabStripAlignment = Janus.Windows.UI.Tab.TabStripAlignment.Left
        Me.UiTab1.TextOrientation = Janus.Windows.UI.Tab.TextOrientation.Horizontal
        Me.UiTab1.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2007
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
        'TabRegistration
        '
        Me.TabRegistration.Controls.Add(Me.UsrPanelUrlGallanex2)
        Me.TabRegistration.Controls.Add(Me.usrPnlRegistration)
        Me.TabRegistration.ImageKey = "account.gif"
        Me.TabRegistration.Key = "TabRegistration"
        Me.TabRegistration.Location = New System.Drawing.Point(112, 0)
        Me.TabRegistration.Name = "TabRegistration"
        Me.TabRegistration.Size = New System.Drawing.Size(688, 500)
        Me.TabRegistration.TabStop = True
        Me.TabRegistration.Text = "Registration"
        '
        'usrAboutNoteList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.UiTab1)
        Me.Name = "usrAboutNoteList"
        Me.Size = New System.Drawing.Size(800, 500)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.usrPnlRegistration.ResumeLayout(False)
        Me.usrPnlRegistration.PerformLayout()
        Me.TabGeneral.ResumeLayout(False)
        Me.UsrPanelUrlGallanex4.ResumeLayout(False)
        Me.UsrPanelUrlGallanex4.PerformLayout()
        Me.UsrPanelUrlGallanex5.ResumeLayout(False)
        Me.UsrPanelUrlGallanex2.ResumeLayout(False)
        CType(Me.UiTab1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiTab1.ResumeLayout(False)
        Me.TabRegistration.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtSerialNumber As System.Windows.Forms.TextBox
    Friend WithEvents UiChkFloat As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents lnkLoadedAssemblies As System.Windows.Forms.LinkLabel
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents lblRuntimeMode As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txtemail As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txtContact As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents usrPnlRegistration As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents linkPurchase As System.Windows.Forms.LinkLabel
    Friend WithEvents TabGeneral As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents UsrPanelUrlGallanex4 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents txtNetWorkPaths As System.Windows.Forms.TextBox
    Friend WithEvents UsrPanelUrlGallanex5 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents UiChkMasterSwitch As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents uiBtnAdminPanel As System.Windows.Forms.Button
    Friend WithEvents UsrPanelUrlGallanex2 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents UiTab1 As Janus.Windows.UI.Tab.UITab
    Friend WithEvents ImageListNav As System.Windows.Forms.ImageList
    Friend WithEvents TabRegistration As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents uiChkSharePreferences As Janus.Windows.EditControls.UICheckBox
End Class
