Imports System.Data.Sql
Imports Janus.Windows.Common
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI.Dock
Imports System.io
Imports System.Data.SqlClient
Imports Act.Shared.SharedFunctions
Imports Act.Shared
Imports Act.Shared.Sound
Imports Janus.Windows.EditControls
Imports Janus.Windows.UI.Tab
Imports Janus.Windows.UI.CommandBars

Imports System.Data.OleDb


Imports Microsoft.VisualBasic

Partial Public Class usrAboutCalendar
    Inherits System.Windows.Forms.UserControl

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(usrAboutCalendar))
        Me.UsrPanelUrlGallanex13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex13.Location = New System.Drawing.Point(0, 0)
        Me.UsrPanelUrlGallanex13.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex13.Name = "UsrPanelUrlGallanex13"
        Me.UsrPanelUrlGallanex13.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex13.PanelHelpURL = "http://helpdesk.example/help.aspx"
        Me.UsrPanelUrlGallanex13.PanelShowHelp = False
        Me.UsrPanelUrlGallanex13.PanelShowVideo = False
        Me.UsrPanelUrlGallanex13.PanelTitle = "Calendar Work Week"
        Me.UsrPanelUrlGallanex13.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex13.Size = New System.Drawing.Size(738, 100)
        Me.UsrPanelUrlGallanex13.TabIndex = 181
        '
        'UsrPanelUrlGallanex16
        '
        Me.UsrPanelUrlGallanex16.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UsrPanelUrlGallanex16.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex16.Controls.Add(Me.Label11)
        Me.UsrPanelUrlGallanex16.Controls.Add(Me.Label20)
        Me.UsrPanelUrlGallanex16.Controls.Add(Me.UiColorButtonHoliday)
        Me.UsrPanelUrlGallanex16.Controls.Add(Me.GridEX_Google)
        Me.UsrPanelUrlGallanex16.Controls.Add(Me.Label13)
        Me.UsrPanelUrlGallanex16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex16.Location = New System.Drawing.Point(0, 223)
        Me.UsrPanelUrlGallanex16.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex16.Name = "UsrPanelUrlGallanex16"
        Me.UsrPanelUrlGallanex16.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex16.PanelHelpURL = "http://helpdesk.example/help.aspx"
        Me.UsrPanelUrlGallanex16.PanelShowHelp = False
        Me.UsrPanelUrlGallanex16.PanelShowVideo = False
        Me.UsrPanelUrlGallanex16.PanelTitle = "Holidays from Google's public calendars"
        Me.UsrPanelUrlGallanex16.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex16.Size = New System.Drawing.Size(738, 236)
        Me.UsrPanelUrlGallanex16.TabIndex = 181
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(19, 56)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(299, 40)
        Me.Label11.TabIndex = 126
        Me.Label11.Text = "Place a check mark in the list on the right to display the selected calendar holidays."
        '
        'UsrPanelUrlGallanex15
        '
        Me.UsrPanelUrlGallanex15.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UsrPanelUrlGallanex15.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex15.Controls.Add(Me.chkAppointmentStopDrag)
        Me.UsrPanelUrlGallanex15.Controls.Add(Me.cboMouseDrag)
        Me.UsrPanelUrlGallanex15.Controls.Add(Me.chkMouseDoubleClick)
        Me.UsrPanelUrlGallanex15.Controls.Add(Me.chkMouseDrag)
        Me.UsrPanelUrlGallanex15.Controls.Add(Me.cboMouseDoubleClick)
        Me.UsrPanelUrlGallanex15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex15.Location = New System.Drawing.Point(340, 99)
        Me.UsrPanelUrlGallanex15.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex15.Name = "UsrPanelUrlGallanex15"
        Me.UsrPanelUrlGallanex15.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex15.PanelHelpURL = "http://helpdesk.example/help.aspx"
        Me.UsrPanelUrlGallanex15.PanelShowHelp = False
        Me.UsrPanelUrlGallanex15.PanelShowVideo = False
        Me.UsrPanelUrlGallanex15.PanelTitle = "Mouse Options"
        Me.UsrPanelUrlGallanex15.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex15.Size = New System.Drawing.Size(398, 125)
        Me.UsrPanelUrlGallanex15.TabIndex = 181
        '
        'UsrPanelUrlGallanex14
        '
        Me.UsrPanelUrlGallanex14.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UsrPanelUrlGallanex14.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex14.Controls.Add(Me.chkSelectionStyle)
        Me.UsrPanelUrlGallanex14.Controls.Add(Me.chkAllowDrop)
        Me.UsrPanelUrlGallanex14.Controls.Add(Me.chkWeekNumbers)
        Me.UsrPanelUrlGallanex14.Controls.Add(Me.chkBolden)
        Me.UsrPanelUrlGallanex14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex14.Location = New System.Drawing.Point(0, 99)
        Me.UsrPanelUrlGallanex14.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex14.Name = "UsrPanelUrlGallanex14"
        Me.UsrPanelUrlGallanex14.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex14.PanelHelpURL = "http://helpdesk.example/help.aspx"
        Me.UsrPanelUrlGallanex14.PanelShowHelp = False
        Me.UsrPanelUrlGallanex14.PanelShowVideo = False
        Me.UsrPanelUrlGallanex14.PanelTitle = "Navigation Calendar Options"
        Me.UsrPanelUrlGallanex14.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex14.Size = New System.Drawing.Size(387, 125)
        Me.UsrPanelUrlGallanex14.TabIndex = 181
        '
        'TabProjects
        '
        Me.TabProjects.Controls.Add(Me.btnAddTable)
        Me.TabProjects.Controls.Add(Me.gpBoxProjectTable)
        Me.TabProjects.Controls.Add(Me.gpBoxProjectEditActivity)
        Me.TabProjects.ImageKey = "Projects.jpg"
        Me.TabProjects.Key = "TabProjects"
        Me.TabProjects.Location = New System.Drawing.Point(112, 0)
        Me.TabProjects.Name = "TabProjects"
        Me.TabProjects.Size = New System.Drawing.Size(738, 480)
        Me.TabProjects.TabStop = True
        Me.TabProjects.Text = "Projects"
        '
        'btnAddTable
        '
        Me.btnAddTable.BackColor = System.Drawing.Color.Transparent
        Me.btnAddTable.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddTable.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddTable.ImageKey = "wizard.bmp"
        Me.btnAddTable.ImageList = Me.ImageListWizard
        Me.btnAddTable.Location = New System.Drawing.Point(42, 211)
        Me.btnAddTable.Name = "btnAddTable"
        Me.btnAddTable.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnAddTable.Size = New System.Drawing.Size(224, 58)
        Me.btnAddTable.TabIndex = 128
        Me.btnAddTable.Text = """Project Tracking""            Installation Wizard"
        Me.btnAddTable.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAddTable.UseVisualStyleBackColor = False
        '
        'ImageListWizard
        '
        Me.ImageListWizard.ImageStream = CType(resources.GetObject("ImageListWizard.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListWizard.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ImageListWizard.Images.SetKeyName(0, "wizard.bmp")
        '
        'gpBoxProjectTable
        '
        Me.gpBoxProjectTable.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gpBoxProjectTable.BackColor = System.Drawing.Color.White
        Me.gpBoxProjectTable.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gpBoxProjectTable.Controls.Add(Me.Label70)
        Me.gpBoxProjectTable.Controls.Add(Me.uiBtnInterfaceOptons)
        Me.gpBoxProjectTable.Controls.Add(Me.chkProjectMasterSwitch)
        Me.gpBoxProjectTable.Controls.Add(Me.Label35)
        Me.gpBoxProjectTable.Controls.Add(Me.Label69)
        Me.gpBoxProjectTable.Controls.Add(Me.GridEXActivityTypesProjects)
        Me.gpBoxProjectTable.Controls.Add(Me.uiBtnDataEntry)
        Me.gpBoxProjectTable.Controls.Add(Me.cboProjectCustomTable)
        Me.gpBoxProjectTable.Controls.Add(Me.uiBtnTableStructure)
        Me.gpBoxProjectTable.Controls.Add(Me.Label27)
        Me.gpBoxProjectTable.Controls.Add(Me.Label67)
        Me.gpBoxProjectTable.Controls.Add(Me.Label28)
        Me.gpBoxProjectTable.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gpBoxProjectTable.Location = New System.Drawing.Point(0, 0)
        Me.gpBoxProjectTable.Margin = New System.Windows.Forms.Padding(0)
        Me.gpBoxProjectTable.Name = "gpBoxProjectTable"
        Me.gpBoxProjectTable.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.gpBoxProjectTable.PanelHelpURL = "http://helpdesk.example/help.aspx"
        Me.gpBoxProjectTable.PanelShowHelp = False
        Me.gpBoxProjectTable.PanelShowVideo = False
        Me.gpBoxProjectTable.PanelTitle = "Project Tracking"
        Me.gpBoxProjectTable.PanelTooltip = "Use this button to open the help video"
        Me.gpBoxProjectTable.Size = New System.Drawing.Size(738, 291)
        Me.gpBoxProjectTable.TabIndex = 181
        '
        'gpBoxProjectEditActivity
        '
        Me.gpBoxProjectEditActivity.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gpBoxProjectEditActivity.BackColor = System.Drawing.Color.White
        Me.gpBoxProjectEditActivity.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gpBoxProjectEditActivity.Controls.Add(Me.uiBtnManageActivities)
        Me.gpBoxProjectEditActivity.Controls.Add(Me.Label62)
        Me.gpBoxProjectEditActivity.Controls.Add(Me.LabelDesign)
        Me.gpBoxProjectEditActivity.Controls.Add(Me.uiBtnDesignDataEntry)
        Me.gpBoxProjectEditActivity.Controls.Add(Me.Label26)
        Me.gpBoxProjectEditActivity.Controls.Add(Me.GridEXActivityTypesEdit)
        Me.gpBoxProjectEditActivity.Controls.Add(Me.Label38)
        Me.gpBoxProjectEditActivity.Controls.Add(Me.Label68)
        Me.gpBoxProjectEditActivity.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gpBoxProjectEditActivity.Location = New System.Drawing.Point(0, 290)
        Me.gpBoxProjectEditActivity.Margin = New System.Windows.Forms.Padding(0)
        Me.gpBoxProjectEditActivity.Name = "gpBoxProjectEditActivity"
        Me.gpBoxProjectEditActivity.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.gpBoxProjectEditActivity.PanelHelpURL = "http://helpdesk.example/help.aspx"
        Me.gpBoxProjectEditActivity.PanelShowHelp = False
        Me.gpBoxProjectEditActivity.PanelShowVideo = False
        Me.gpBoxProjectEditActivity.PanelTitle = "Edit Activity Options"
        Me.gpBoxProjectEditActivity.PanelTooltip = "Use this button to open the help video"
        Me.gpBoxProjectEditActivity.Size = New System.Drawing.Size(738, 190)
        Me.gpBoxProjectEditActivity.TabIndex = 181
        '
        'TabRegistration
        '
        Me.TabRegistration.Controls.Add(Me.UsrPanelUrlGallanex6)
        Me.TabRegistration.Controls.Add(Me.usrPnlRegistration)
        Me.TabRegistration.ImageKey = "account.gif"
        Me.TabRegistration.Key = "TabRegistration"
        Me.TabRegistration.Location = New System.Drawing.Point(112, 0)
        Me.TabRegistration.Name = "TabRegistration"
        Me.TabRegistration.Size = New System.Drawing.Size(738, 480)
        Me.TabRegistration.TabStop = True
        Me.TabRegistration.Tag = ""
        Me.TabRegistration.Text = "Registration"
        '
        'UsrPanelUrlGallanex6
        '
        Me.UsrPanelUrlGallanex6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UsrPanelUrlGallanex6.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex6.Controls.Add(Me.uiBtnAdminPanel)
        Me.UsrPanelUrlGallanex6.Controls.Add(Me.lblRuntimeMode)
        Me.UsrPanelUrlGallanex6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex6.Location = New System.Drawing.Point(0, 340)
        Me.UsrPanelUrlGallanex6.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex6.Name = "UsrPanelUrlGallanex6"
        Me.UsrPanelUrlGallanex6.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex6.PanelHelpURL = "http://helpdesk.example/help.aspx"
        Me.UsrPanelUrlGallanex6.PanelShowHelp = False
        Me.UsrPanelUrlGallanex6.PanelShowVideo = False
        Me.UsrPanelUrlGallanex6.PanelTitle = "Administration Options"
        Me.UsrPanelUrlGallanex6.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex6.Size = New System.Drawing.Size(736, 126)
        Me.UsrPanelUrlGallanex6.TabIndex = 183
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
        Me.usrPnlRegistration.PanelHelpURL = "http://helpdesk.example/help.aspx"
        Me.usrPnlRegistration.PanelShowHelp = False
        Me.usrPnlRegistration.PanelShowVideo = False
        Me.usrPnlRegistration.PanelTitle = "Registration Information"
        Me.usrPnlRegistration.PanelTooltip = "Use this button to open the help video"
        Me.usrPnlRegistration.Size = New System.Drawing.Size(736, 341)
        Me.usrPnlRegistration.TabIndex = 180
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
        Me.Label32.Text = "To register this module please restart ACT! and enter your activation code on the startup screen."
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
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.UiTab1)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(850, 480)
        Me.Panel3.TabIndex = 116
        '
        'usrAboutCalendar
        '
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.Panel3)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "usrAboutCalendar"
        Me.Size = New System.Drawing.Size(850, 480)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.GridEX_Google, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudHeight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbTopTier.ResumeLayout(False)
        Me.grbTopTier.PerformLayout()
        CType(Me.nudTopTierCount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbMiddleTier.ResumeLayout(False)
        Me.grbMiddleTier.PerformLayout()
        CType(Me.nudMiddleTierCount, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbBottomTier.ResumeLayout(False)
        Me.grbBottomTier.PerformLayout()
        CType(Me.nudBottomTierCount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridEXActivityTypesEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridEXActivityTypesProjects, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupPanel19.ResumeLayout(False)
        Me.GroupPanel19.PerformLayout()
        Me.GroupPanel21.ResumeLayout(False)
        Me.GroupPanel22.ResumeLayout(False)
        Me.GroupPanel22.PerformLayout()
        Me.GroupPanel23.ResumeLayout(False)
        Me.GroupPanel24.ResumeLayout(False)
        CType(Me.UiTab1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiTab1.ResumeLayout(False)
        Me.TabAbout.ResumeLayout(False)
        Me.TabAbout.PerformLayout()
        Me.UsrPanelUrlGallanex2.ResumeLayout(False)
        Me.UsrPanelUrlGallanex2.PerformLayout()
        Me.UsrPanelUrlGallanex1.ResumeLayout(False)
        Me.UsrPanelUrlGallanex1.PerformLayout()
        Me.UsrPanelURLGallanex11.ResumeLayout(False)
        Me.TabCalendar.ResumeLayout(False)
        Me.UsrPanelUrlGallanex3.ResumeLayout(False)
        Me.UsrPanelUrlGallanex3.PerformLayout()
        Me.UsrPanelUrlGallanex5.ResumeLayout(False)
        Me.UsrPanelUrlGallanex5.PerformLayout()
        Me.UsrPanelUrlGallanex4.ResumeLayout(False)
        Me.UsrPanelUrlGallanex4.PerformLayout()
        Me.TabColumns.ResumeLayout(False)
        Me.UsrPanelUrlGallanex7.ResumeLayout(False)
        Me.UsrPanelUrlGallanex7.PerformLayout()
        Me.grpPanelResouceTracking.ResumeLayout(False)
        Me.grpPanelResouceTracking.PerformLayout()
        Me.TabTimeLine.ResumeLayout(False)
        Me.UsrPanelUrlGallanex8.ResumeLayout(False)
        Me.UsrPanelUrlGallanex8.PerformLayout()
        Me.UsrPanelUrlGallanex9.ResumeLayout(False)
        Me.UsrPanelUrlGallanex9.PerformLayout()
        Me.TabInvitations.ResumeLayout(False)
        Me.UsrPanelUrlGallanex12.ResumeLayout(False)
        Me.UsrPanelUrlGallanex12.PerformLayout()
        Me.UsrPanelUrlGallanex10.ResumeLayout(False)
        Me.UsrPanelUrlGallanex10.PerformLayout()
        Me.TabGeneral.ResumeLayout(False)
        Me.UsrPanelUrlGallanex13.ResumeLayout(False)
        Me.UsrPanelUrlGallanex13.PerformLayout()
        Me.UsrPanelUrlGallanex16.ResumeLayout(False)
        Me.UsrPanelUrlGallanex16.PerformLayout()
        Me.UsrPanelUrlGallanex15.ResumeLayout(False)
        Me.UsrPanelUrlGallanex15.PerformLayout()
        Me.UsrPanelUrlGallanex14.ResumeLayout(False)
        Me.UsrPanelUrlGallanex14.PerformLayout()
        Me.TabProjects.ResumeLayout(False)
        Me.gpBoxProjectTable.ResumeLayout(False)
        Me.gpBoxProjectTable.PerformLayout()
        Me.gpBoxProjectEditActivity.ResumeLayout(False)
        Me.gpBoxProjectEditActivity.PerformLayout()
        Me.TabRegistration.ResumeLayout(False)
        Me.UsrPanelUrlGallanex6.ResumeLayout(False)
        Me.usrPnlRegistration.ResumeLayout(False)
        Me.usrPnlRegistration.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

End Class
