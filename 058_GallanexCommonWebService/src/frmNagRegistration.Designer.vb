<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNagRegistration
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents pnlActivate As System.Windows.Forms.Panel
    Friend WithEvents pnlRegistrationInformation As System.Windows.Forms.Panel
    Friend WithEvents UsrPanelUrlGallanex4 As System.Windows.Forms.Panel
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents lblImpactVersion As System.Windows.Forms.Label
    Friend WithEvents lblProductNameHeader As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents lblRemaining As System.Windows.Forms.Label
    Friend WithEvents txtemail As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents txtContact As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents txtSerialNumber As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtPhone As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents uibtnExtendTrial As System.Windows.Forms.Button
    Friend WithEvents txtCompany As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents txtCountry As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents txtPostal As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents txtCity As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents txtAddress As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents UiBtnBuyNow As System.Windows.Forms.Button
    Friend WithEvents txtState As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents UiBtnOK As System.Windows.Forms.Button
    Friend WithEvents txtTrackCode As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents txtResellerID As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents uibtnRegister As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.UiBtnOK = New System.Windows.Forms.Button
        Me.UsrPanelUrlGallanex4 = New System.Windows.Forms.Panel
        Me.pnlActivate = New System.Windows.Forms.Panel
        Me.Label15 = New System.Windows.Forms.Label
        Me.UiBtnBuyNow = New System.Windows.Forms.Button
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.txtSerialNumber = New Janus.Windows.GridEX.EditControls.EditBox
        Me.uibtnRegister = New System.Windows.Forms.Button
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.uibtnExtendTrial = New System.Windows.Forms.Button
        Me.lblRemaining = New System.Windows.Forms.Label
        Me.pnlRegistrationInformation = New System.Windows.Forms.Panel
        Me.Label16 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Label13 = New System.Windows.Forms.Label
        Me.txtContact = New Janus.Windows.GridEX.EditControls.EditBox
        Me.txtCountry = New Janus.Windows.GridEX.EditControls.EditBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtPhone = New Janus.Windows.GridEX.EditControls.EditBox
        Me.txtAddress = New Janus.Windows.GridEX.EditControls.EditBox
        Me.txtCompany = New Janus.Windows.GridEX.EditControls.EditBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtPostal = New Janus.Windows.GridEX.EditControls.EditBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtCity = New Janus.Windows.GridEX.EditControls.EditBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtemail = New Janus.Windows.GridEX.EditControls.EditBox
        Me.txtState = New Janus.Windows.GridEX.EditControls.EditBox
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.txtResellerID = New Janus.Windows.GridEX.EditControls.EditBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtTrackCode = New Janus.Windows.GridEX.EditControls.EditBox
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.lblImpactVersion = New System.Windows.Forms.Label
        Me.lblProductNameHeader = New System.Windows.Forms.Label
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.UsrPanelUrlGallanex4.SuspendLayout()
        Me.pnlActivate.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.pnlRegistrationInformation.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'UiBtnOK
        '
        Me.UiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UiBtnOK.BackColor = System.Drawing.SystemColors.Control
        Me.UiBtnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.UiBtnOK.Location = New System.Drawing.Point(563, 15)
        Me.UiBtnOK.Name = "UiBtnOK"
        Me.UiBtnOK.Size = New System.Drawing.Size(116, 33)
        Me.UiBtnOK.TabIndex = 0
        Me.UiBtnOK.Text = "&Try Now"
        Me.UiBtnOK.UseVisualStyleBackColor = False
        '
        'UsrPanelUrlGallanex4
        '
        Me.UsrPanelUrlGallanex4.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex4.Controls.Add(Me.pnlActivate)
        Me.UsrPanelUrlGallanex4.Controls.Add(Me.Panel3)
        Me.UsrPanelUrlGallanex4.Controls.Add(Me.pnlRegistrationInformation)
        Me.UsrPanelUrlGallanex4.Controls.Add(Me.pnlTop)
        Me.UsrPanelUrlGallanex4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UsrPanelUrlGallanex4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex4.Location = New System.Drawing.Point(0, 0)
        Me.UsrPanelUrlGallanex4.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex4.Name = "UsrPanelUrlGallanex4"
        Me.UsrPanelUrlGallanex4.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex4.Size = New System.Drawing.Size(697, 473)
        Me.UsrPanelUrlGallanex4.TabIndex = 162
        '
        'pnlActivate
        '
        Me.pnlActivate.BackColor = System.Drawing.Color.White
        Me.pnlActivate.Controls.Add(Me.Label10)
        Me.pnlActivate.Controls.Add(Me.Label15)
        Me.pnlActivate.Controls.Add(Me.UiBtnBuyNow)
        Me.pnlActivate.Controls.Add(Me.Label14)
        Me.pnlActivate.Controls.Add(Me.Label12)
        Me.pnlActivate.Controls.Add(Me.txtSerialNumber)
        Me.pnlActivate.Controls.Add(Me.uibtnRegister)
        Me.pnlActivate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlActivate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlActivate.Location = New System.Drawing.Point(1, 304)
        Me.pnlActivate.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlActivate.Name = "pnlActivate"
        Me.pnlActivate.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.pnlActivate.Size = New System.Drawing.Size(695, 113)
        Me.pnlActivate.TabIndex = 2
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label15.Location = New System.Drawing.Point(113, 76)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(213, 15)
        Me.Label15.TabIndex = 159
        Me.Label15.Text = "Enter serial number or activation code"
        '
        'UiBtnBuyNow
        '
        Me.UiBtnBuyNow.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UiBtnBuyNow.BackColor = System.Drawing.SystemColors.Control
        Me.UiBtnBuyNow.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.UiBtnBuyNow.Location = New System.Drawing.Point(569, 40)
        Me.UiBtnBuyNow.Name = "UiBtnBuyNow"
        Me.UiBtnBuyNow.Size = New System.Drawing.Size(110, 34)
        Me.UiBtnBuyNow.TabIndex = 1
        Me.UiBtnBuyNow.Text = "Buy Now"
        Me.UiBtnBuyNow.UseVisualStyleBackColor = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label14.Location = New System.Drawing.Point(56, 52)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(57, 15)
        Me.Label14.TabIndex = 157
        Me.Label14.Text = "Serial #"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(2, 11)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(689, 21)
        Me.Label10.TabIndex = 159
        Me.Label10.Text = "Activate product"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label12.Location = New System.Drawing.Point(428, 81)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(231, 15)
        Me.Label12.TabIndex = 158
        Me.Label12.Text = "Fields in yellow are required for activation"
        '
        'txtSerialNumber
        '
        Me.txtSerialNumber.BackColor = System.Drawing.SystemColors.Info
        Me.txtSerialNumber.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSerialNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSerialNumber.Location = New System.Drawing.Point(116, 47)
        Me.txtSerialNumber.Name = "txtSerialNumber"
        Me.txtSerialNumber.Size = New System.Drawing.Size(208, 23)
        Me.txtSerialNumber.TabIndex = 0
        '
        'uibtnRegister
        '
        Me.uibtnRegister.BackColor = System.Drawing.SystemColors.Control
        Me.uibtnRegister.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.uibtnRegister.Location = New System.Drawing.Point(431, 39)
        Me.uibtnRegister.Name = "uibtnRegister"
        Me.uibtnRegister.Size = New System.Drawing.Size(116, 36)
        Me.uibtnRegister.TabIndex = 1
        Me.uibtnRegister.Text = "&Activate Now"
        Me.uibtnRegister.UseVisualStyleBackColor = False
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel3.Controls.Add(Me.ProgressBar1)
        Me.Panel3.Controls.Add(Me.uibtnExtendTrial)
        Me.Panel3.Controls.Add(Me.UiBtnOK)
        Me.Panel3.Controls.Add(Me.lblRemaining)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel3.Location = New System.Drawing.Point(1, 417)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(695, 56)
        Me.Panel3.TabIndex = 0
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar1.BackColor = System.Drawing.Color.White
        Me.ProgressBar1.ForeColor = System.Drawing.SystemColors.ControlLight
        Me.ProgressBar1.Location = New System.Drawing.Point(11, 32)
        Me.ProgressBar1.Maximum = 31
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(263, 16)
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgressBar1.TabIndex = 130
        Me.ProgressBar1.Value = 15
        '
        'uibtnExtendTrial
        '
        Me.uibtnExtendTrial.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uibtnExtendTrial.BackColor = System.Drawing.SystemColors.Control
        Me.uibtnExtendTrial.Enabled = False
        Me.uibtnExtendTrial.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.uibtnExtendTrial.Location = New System.Drawing.Point(299, 15)
        Me.uibtnExtendTrial.Name = "uibtnExtendTrial"
        Me.uibtnExtendTrial.Size = New System.Drawing.Size(90, 33)
        Me.uibtnExtendTrial.TabIndex = 145
        Me.uibtnExtendTrial.Text = "Extend Trial"
        Me.uibtnExtendTrial.UseVisualStyleBackColor = False
        '
        'lblRemaining
        '
        Me.lblRemaining.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblRemaining.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRemaining.Location = New System.Drawing.Point(10, 12)
        Me.lblRemaining.Name = "lblRemaining"
        Me.lblRemaining.Size = New System.Drawing.Size(329, 15)
        Me.lblRemaining.TabIndex = 129
        Me.lblRemaining.Text = "lblRemaining"
        '
        'pnlRegistrationInformation
        '
        Me.pnlRegistrationInformation.BackColor = System.Drawing.Color.White
        Me.pnlRegistrationInformation.Controls.Add(Me.Label13)
        Me.pnlRegistrationInformation.Controls.Add(Me.Label16)
        Me.pnlRegistrationInformation.Controls.Add(Me.Panel2)
        Me.pnlRegistrationInformation.Controls.Add(Me.txtContact)
        Me.pnlRegistrationInformation.Controls.Add(Me.txtCountry)
        Me.pnlRegistrationInformation.Controls.Add(Me.Label9)
        Me.pnlRegistrationInformation.Controls.Add(Me.Label5)
        Me.pnlRegistrationInformation.Controls.Add(Me.txtPhone)
        Me.pnlRegistrationInformation.Controls.Add(Me.txtAddress)
        Me.pnlRegistrationInformation.Controls.Add(Me.txtCompany)
        Me.pnlRegistrationInformation.Controls.Add(Me.Label6)
        Me.pnlRegistrationInformation.Controls.Add(Me.Label4)
        Me.pnlRegistrationInformation.Controls.Add(Me.txtPostal)
        Me.pnlRegistrationInformation.Controls.Add(Me.Label2)
        Me.pnlRegistrationInformation.Controls.Add(Me.txtCity)
        Me.pnlRegistrationInformation.Controls.Add(Me.Label3)
        Me.pnlRegistrationInformation.Controls.Add(Me.Label1)
        Me.pnlRegistrationInformation.Controls.Add(Me.Label8)
        Me.pnlRegistrationInformation.Controls.Add(Me.Label7)
        Me.pnlRegistrationInformation.Controls.Add(Me.txtemail)
        Me.pnlRegistrationInformation.Controls.Add(Me.txtState)
        Me.pnlRegistrationInformation.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlRegistrationInformation.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlRegistrationInformation.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.pnlRegistrationInformation.Location = New System.Drawing.Point(1, 63)
        Me.pnlRegistrationInformation.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlRegistrationInformation.Name = "pnlRegistrationInformation"
        Me.pnlRegistrationInformation.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.pnlRegistrationInformation.Size = New System.Drawing.Size(695, 241)
        Me.pnlRegistrationInformation.TabIndex = 1
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label16.Location = New System.Drawing.Point(116, 51)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(160, 15)
        Me.Label16.TabIndex = 160
        Me.Label16.Text = "Fields in yellow are required"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(1, 1)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(693, 0)
        Me.Panel2.TabIndex = 156
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(4, 20)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(689, 17)
        Me.Label13.TabIndex = 160
        Me.Label13.Text = "Registration Information"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtContact
        '
        Me.txtContact.BackColor = System.Drawing.SystemColors.Info
        Me.txtContact.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtContact.Location = New System.Drawing.Point(116, 75)
        Me.txtContact.Name = "txtContact"
        Me.txtContact.Size = New System.Drawing.Size(208, 23)
        Me.txtContact.TabIndex = 0
        '
        'txtCountry
        '
        Me.txtCountry.BackColor = System.Drawing.Color.White
        Me.txtCountry.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCountry.Location = New System.Drawing.Point(431, 195)
        Me.txtCountry.Name = "txtCountry"
        Me.txtCountry.Size = New System.Drawing.Size(232, 23)
        Me.txtCountry.TabIndex = 8
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label9.Location = New System.Drawing.Point(373, 200)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(48, 15)
        Me.Label9.TabIndex = 155
        Me.Label9.Text = "Country"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label5.Location = New System.Drawing.Point(370, 80)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(51, 15)
        Me.Label5.TabIndex = 147
        Me.Label5.Text = "Address"
        '
        'txtPhone
        '
        Me.txtPhone.BackColor = System.Drawing.Color.White
        Me.txtPhone.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPhone.Location = New System.Drawing.Point(116, 165)
        Me.txtPhone.Name = "txtPhone"
        Me.txtPhone.Size = New System.Drawing.Size(208, 23)
        Me.txtPhone.TabIndex = 3
        '
        'txtAddress
        '
        Me.txtAddress.BackColor = System.Drawing.Color.White
        Me.txtAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAddress.Location = New System.Drawing.Point(431, 75)
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(232, 23)
        Me.txtAddress.TabIndex = 4
        '
        'txtCompany
        '
        Me.txtCompany.BackColor = System.Drawing.Color.White
        Me.txtCompany.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCompany.Location = New System.Drawing.Point(116, 136)
        Me.txtCompany.Name = "txtCompany"
        Me.txtCompany.Size = New System.Drawing.Size(208, 23)
        Me.txtCompany.TabIndex = 2
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label6.Location = New System.Drawing.Point(395, 110)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(26, 15)
        Me.Label6.TabIndex = 149
        Me.Label6.Text = "City"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label4.Location = New System.Drawing.Point(48, 80)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 15)
        Me.Label4.TabIndex = 145
        Me.Label4.Text = "Contact *"
        '
        'txtPostal
        '
        Me.txtPostal.BackColor = System.Drawing.Color.White
        Me.txtPostal.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPostal.Location = New System.Drawing.Point(431, 165)
        Me.txtPostal.Name = "txtPostal"
        Me.txtPostal.Size = New System.Drawing.Size(232, 23)
        Me.txtPostal.TabIndex = 7
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label2.Location = New System.Drawing.Point(58, 110)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 15)
        Me.Label2.TabIndex = 135
        Me.Label2.Text = "email *"
        '
        'txtCity
        '
        Me.txtCity.BackColor = System.Drawing.Color.White
        Me.txtCity.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCity.Location = New System.Drawing.Point(431, 105)
        Me.txtCity.Name = "txtCity"
        Me.txtCity.Size = New System.Drawing.Size(232, 23)
        Me.txtCity.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label3.Location = New System.Drawing.Point(45, 140)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(59, 15)
        Me.Label3.TabIndex = 139
        Me.Label3.Text = "Company"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label1.Location = New System.Drawing.Point(61, 170)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 15)
        Me.Label1.TabIndex = 137
        Me.Label1.Text = "Phone"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label8.Location = New System.Drawing.Point(380, 171)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(41, 15)
        Me.Label8.TabIndex = 153
        Me.Label8.Text = "Postal"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label7.Location = New System.Drawing.Point(386, 140)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(35, 15)
        Me.Label7.TabIndex = 151
        Me.Label7.Text = "State"
        '
        'txtemail
        '
        Me.txtemail.BackColor = System.Drawing.SystemColors.Info
        Me.txtemail.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtemail.Location = New System.Drawing.Point(116, 105)
        Me.txtemail.Name = "txtemail"
        Me.txtemail.Size = New System.Drawing.Size(208, 23)
        Me.txtemail.TabIndex = 1
        '
        'txtState
        '
        Me.txtState.BackColor = System.Drawing.Color.White
        Me.txtState.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtState.Location = New System.Drawing.Point(431, 135)
        Me.txtState.Name = "txtState"
        Me.txtState.Size = New System.Drawing.Size(232, 23)
        Me.txtState.TabIndex = 6
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlTop.Controls.Add(Me.txtResellerID)
        Me.pnlTop.Controls.Add(Me.Label11)
        Me.pnlTop.Controls.Add(Me.txtTrackCode)
        Me.pnlTop.Controls.Add(Me.LinkLabel1)
        Me.pnlTop.Controls.Add(Me.lblImpactVersion)
        Me.pnlTop.Controls.Add(Me.lblProductNameHeader)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(1, 1)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(695, 62)
        Me.pnlTop.TabIndex = 4
        '
        'txtResellerID
        '
        Me.txtResellerID.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtResellerID.BackColor = System.Drawing.Color.AliceBlue
        Me.txtResellerID.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtResellerID.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtResellerID.ForeColor = System.Drawing.Color.DimGray
        Me.txtResellerID.Location = New System.Drawing.Point(520, 15)
        Me.txtResellerID.Name = "txtResellerID"
        Me.txtResellerID.Size = New System.Drawing.Size(80, 23)
        Me.txtResellerID.TabIndex = 146
        Me.txtResellerID.Visible = False
        '
        'Label11
        '
        Me.Label11.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label11.AutoSize = True
        Me.Label11.ForeColor = System.Drawing.Color.DimGray
        Me.Label11.Location = New System.Drawing.Point(444, 19)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(68, 15)
        Me.Label11.TabIndex = 147
        Me.Label11.Text = "Reseller ID"
        Me.Label11.Visible = False
        '
        'txtTrackCode
        '
        Me.txtTrackCode.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtTrackCode.BackColor = System.Drawing.Color.AliceBlue
        Me.txtTrackCode.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtTrackCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTrackCode.ForeColor = System.Drawing.Color.DimGray
        Me.txtTrackCode.Location = New System.Drawing.Point(606, 15)
        Me.txtTrackCode.Name = "txtTrackCode"
        Me.txtTrackCode.Size = New System.Drawing.Size(80, 23)
        Me.txtTrackCode.TabIndex = 148
        Me.txtTrackCode.Visible = False
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(507, 43)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(185, 15)
        Me.LinkLabel1.TabIndex = 146
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Copyright Gallanex Computing, Inc."
        '
        'lblImpactVersion
        '
        Me.lblImpactVersion.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImpactVersion.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblImpactVersion.Location = New System.Drawing.Point(11, 41)
        Me.lblImpactVersion.Name = "lblImpactVersion"
        Me.lblImpactVersion.Size = New System.Drawing.Size(229, 17)
        Me.lblImpactVersion.TabIndex = 105
        Me.lblImpactVersion.Text = "x.x.x.x"
        '
        'lblProductNameHeader
        '
        Me.lblProductNameHeader.Font = New System.Drawing.Font("Verdana", 15.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProductNameHeader.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblProductNameHeader.Location = New System.Drawing.Point(11, 8)
        Me.lblProductNameHeader.Name = "lblProductNameHeader"
        Me.lblProductNameHeader.Size = New System.Drawing.Size(613, 32)
        Me.lblProductNameHeader.TabIndex = 13
        Me.lblProductNameHeader.Text = "lblProductNameHeader"
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'frmNagRegistration
        '
        Me.AcceptButton = Me.UiBtnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(697, 473)
        Me.Controls.Add(Me.UsrPanelUrlGallanex4)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNagRegistration"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "About"
        Me.UsrPanelUrlGallanex4.ResumeLayout(False)
        Me.pnlActivate.ResumeLayout(False)
        Me.pnlActivate.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.pnlRegistrationInformation.ResumeLayout(False)
        Me.pnlRegistrationInformation.PerformLayout()
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
