<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFREENagRegistration
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
        Me.components = New System.ComponentModel.Container
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.lblImpactVersion = New System.Windows.Forms.Label
        Me.lblProductNameHeader = New System.Windows.Forms.Label
        Me.lblHeader = New System.Windows.Forms.Label
        Me.txtContact = New System.Windows.Forms.TextBox
        Me.txtCountry = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtAddress = New System.Windows.Forms.TextBox
        Me.txtCompany = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtPostal = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtCity = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtemail = New System.Windows.Forms.TextBox
        Me.txtState = New System.Windows.Forms.TextBox
        Me.uibtnExtendTrial = New System.Windows.Forms.Button
        Me.txtPhone = New System.Windows.Forms.TextBox
        Me.pnlProgressBar = New System.Windows.Forms.Panel
        Me.pnlProgressBarAmount = New System.Windows.Forms.Panel
        Me.lblRemaining = New System.Windows.Forms.Label
        Me.lblRemaining2 = New System.Windows.Forms.Label
        Me.UiBtnOK = New System.Windows.Forms.Button
        Me.txtResellerID = New System.Windows.Forms.TextBox
        Me.UsrPanelUrlGallanex4 = New System.Windows.Forms.Panel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.LnkBuySubscription = New System.Windows.Forms.LinkLabel
        Me.pnlExisiting = New System.Windows.Forms.Panel
        Me.UiBtnLogIn = New System.Windows.Forms.Button
        Me.lblemail = New System.Windows.Forms.Label
        Me.llForgotPassword = New System.Windows.Forms.LinkLabel
        Me.lblPassword = New System.Windows.Forms.Label
        Me.txtAccountPassword = New System.Windows.Forms.TextBox
        Me.txtAccountEmail = New System.Windows.Forms.TextBox
        Me.LnkBuyLicense = New System.Windows.Forms.LinkLabel
        Me.pnlTrial = New System.Windows.Forms.Panel
        Me.linkReselerLookup = New System.Windows.Forms.LinkLabel
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.radAccountExist = New System.Windows.Forms.RadioButton
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtTrackCode = New System.Windows.Forms.TextBox
        Me.LnkPurchased = New System.Windows.Forms.LinkLabel
        Me.radAccountTrial = New System.Windows.Forms.RadioButton
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.lblEnter = New System.Windows.Forms.Label
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel
        Me.pnlTop.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlProgressBar.SuspendLayout()
        Me.pnlProgressBarAmount.SuspendLayout()
        Me.UsrPanelUrlGallanex4.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnlExisiting.SuspendLayout()
        Me.pnlTrial.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlTop.Controls.Add(Me.PictureBox1)
        Me.pnlTop.Controls.Add(Me.LinkLabel1)
        Me.pnlTop.Controls.Add(Me.lblImpactVersion)
        Me.pnlTop.Controls.Add(Me.lblProductNameHeader)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(1, 1)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(688, 62)
        Me.pnlTop.TabIndex = 4
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.Act_Plugin
        Me.PictureBox1.Location = New System.Drawing.Point(11, 7)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(48, 48)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 149
        Me.PictureBox1.TabStop = False
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(500, 43)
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
        Me.lblImpactVersion.Location = New System.Drawing.Point(83, 41)
        Me.lblImpactVersion.Name = "lblImpactVersion"
        Me.lblImpactVersion.Size = New System.Drawing.Size(229, 17)
        Me.lblImpactVersion.TabIndex = 105
        Me.lblImpactVersion.Text = "x.x.x.x"
        '
        'lblProductNameHeader
        '
        Me.lblProductNameHeader.Font = New System.Drawing.Font("Verdana", 15.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProductNameHeader.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblProductNameHeader.Location = New System.Drawing.Point(83, 10)
        Me.lblProductNameHeader.Name = "lblProductNameHeader"
        Me.lblProductNameHeader.Size = New System.Drawing.Size(593, 32)
        Me.lblProductNameHeader.TabIndex = 13
        Me.lblProductNameHeader.Text = "lblProductNameHeader"
        '
        'lblHeader
        '
        Me.lblHeader.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblHeader.BackColor = System.Drawing.Color.Transparent
        Me.lblHeader.Font = New System.Drawing.Font("Century Gothic", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeader.ForeColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(57, Byte), Integer), CType(CType(5, Byte), Integer))
        Me.lblHeader.Location = New System.Drawing.Point(212, 19)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(339, 36)
        Me.lblHeader.TabIndex = 160
        Me.lblHeader.Text = "Continue using the free version"
        Me.lblHeader.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtContact
        '
        Me.txtContact.BackColor = System.Drawing.SystemColors.Info
        Me.txtContact.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.txtContact.Location = New System.Drawing.Point(87, 15)
        Me.txtContact.Name = "txtContact"
        Me.txtContact.Size = New System.Drawing.Size(224, 23)
        Me.txtContact.TabIndex = 0
        '
        'txtCountry
        '
        Me.txtCountry.BackColor = System.Drawing.Color.White
        Me.txtCountry.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCountry.Location = New System.Drawing.Point(419, 163)
        Me.txtCountry.Name = "txtCountry"
        Me.txtCountry.Size = New System.Drawing.Size(210, 23)
        Me.txtCountry.TabIndex = 8
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label9.Location = New System.Drawing.Point(361, 168)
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
        Me.Label5.Location = New System.Drawing.Point(358, 52)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(51, 15)
        Me.Label5.TabIndex = 147
        Me.Label5.Text = "Address"
        '
        'txtAddress
        '
        Me.txtAddress.BackColor = System.Drawing.Color.White
        Me.txtAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAddress.Location = New System.Drawing.Point(419, 47)
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(210, 23)
        Me.txtAddress.TabIndex = 4
        '
        'txtCompany
        '
        Me.txtCompany.BackColor = System.Drawing.Color.White
        Me.txtCompany.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCompany.Location = New System.Drawing.Point(419, 14)
        Me.txtCompany.Name = "txtCompany"
        Me.txtCompany.Size = New System.Drawing.Size(210, 23)
        Me.txtCompany.TabIndex = 2
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label6.Location = New System.Drawing.Point(383, 81)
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
        Me.Label4.Location = New System.Drawing.Point(14, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 15)
        Me.Label4.TabIndex = 145
        Me.Label4.Text = "Contact *"
        '
        'txtPostal
        '
        Me.txtPostal.BackColor = System.Drawing.Color.White
        Me.txtPostal.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPostal.Location = New System.Drawing.Point(419, 134)
        Me.txtPostal.Name = "txtPostal"
        Me.txtPostal.Size = New System.Drawing.Size(210, 23)
        Me.txtPostal.TabIndex = 7
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label2.Location = New System.Drawing.Point(26, 49)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 15)
        Me.Label2.TabIndex = 135
        Me.Label2.Text = "email *"
        '
        'txtCity
        '
        Me.txtCity.BackColor = System.Drawing.Color.White
        Me.txtCity.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCity.Location = New System.Drawing.Point(419, 76)
        Me.txtCity.Name = "txtCity"
        Me.txtCity.Size = New System.Drawing.Size(210, 23)
        Me.txtCity.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label3.Location = New System.Drawing.Point(352, 18)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(59, 15)
        Me.Label3.TabIndex = 139
        Me.Label3.Text = "Company"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label8.Location = New System.Drawing.Point(368, 140)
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
        Me.Label7.Location = New System.Drawing.Point(374, 110)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(35, 15)
        Me.Label7.TabIndex = 151
        Me.Label7.Text = "State"
        '
        'txtemail
        '
        Me.txtemail.BackColor = System.Drawing.SystemColors.Info
        Me.txtemail.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtemail.Location = New System.Drawing.Point(87, 44)
        Me.txtemail.Name = "txtemail"
        Me.txtemail.Size = New System.Drawing.Size(224, 23)
        Me.txtemail.TabIndex = 1
        '
        'txtState
        '
        Me.txtState.BackColor = System.Drawing.Color.White
        Me.txtState.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtState.Location = New System.Drawing.Point(419, 105)
        Me.txtState.Name = "txtState"
        Me.txtState.Size = New System.Drawing.Size(210, 23)
        Me.txtState.TabIndex = 6
        '
        'uibtnExtendTrial
        '
        Me.uibtnExtendTrial.Dock = System.Windows.Forms.DockStyle.Right
        Me.uibtnExtendTrial.Enabled = False
        Me.uibtnExtendTrial.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uibtnExtendTrial.Location = New System.Drawing.Point(194, 0)
        Me.uibtnExtendTrial.Name = "uibtnExtendTrial"
        Me.uibtnExtendTrial.Size = New System.Drawing.Size(80, 38)
        Me.uibtnExtendTrial.TabIndex = 145
        Me.uibtnExtendTrial.Text = "Extend Trial"
        Me.uibtnExtendTrial.UseVisualStyleBackColor = False
        '
        'txtPhone
        '
        Me.txtPhone.BackColor = System.Drawing.Color.White
        Me.txtPhone.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPhone.Location = New System.Drawing.Point(106, 15)
        Me.txtPhone.Name = "txtPhone"
        Me.txtPhone.Size = New System.Drawing.Size(40, 23)
        Me.txtPhone.TabIndex = 156
        Me.txtPhone.Visible = False
        '
        'pnlProgressBar
        '
        Me.pnlProgressBar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pnlProgressBar.BackColor = System.Drawing.Color.Gainsboro
        Me.pnlProgressBar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlProgressBar.Controls.Add(Me.uibtnExtendTrial)
        Me.pnlProgressBar.Controls.Add(Me.pnlProgressBarAmount)
        Me.pnlProgressBar.Controls.Add(Me.lblRemaining2)
        Me.pnlProgressBar.Location = New System.Drawing.Point(11, 15)
        Me.pnlProgressBar.Name = "pnlProgressBar"
        Me.pnlProgressBar.Size = New System.Drawing.Size(276, 40)
        Me.pnlProgressBar.TabIndex = 147
        Me.pnlProgressBar.Visible = False
        '
        'pnlProgressBarAmount
        '
        Me.pnlProgressBarAmount.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.pnlProgressBarAmount.Controls.Add(Me.lblRemaining)
        Me.pnlProgressBarAmount.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlProgressBarAmount.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer))
        Me.pnlProgressBarAmount.Location = New System.Drawing.Point(0, 0)
        Me.pnlProgressBarAmount.Name = "pnlProgressBarAmount"
        Me.pnlProgressBarAmount.Size = New System.Drawing.Size(64, 38)
        Me.pnlProgressBarAmount.TabIndex = 0
        '
        'lblRemaining
        '
        Me.lblRemaining.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRemaining.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRemaining.Location = New System.Drawing.Point(2, 6)
        Me.lblRemaining.Name = "lblRemaining"
        Me.lblRemaining.Size = New System.Drawing.Size(260, 25)
        Me.lblRemaining.TabIndex = 129
        Me.lblRemaining.Text = "lblRemaining"
        Me.lblRemaining.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRemaining2
        '
        Me.lblRemaining2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRemaining2.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRemaining2.Location = New System.Drawing.Point(2, 6)
        Me.lblRemaining2.Name = "lblRemaining2"
        Me.lblRemaining2.Size = New System.Drawing.Size(260, 25)
        Me.lblRemaining2.TabIndex = 148
        Me.lblRemaining2.Text = "lblRemaining2"
        Me.lblRemaining2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UiBtnOK
        '
        Me.UiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiBtnOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.UiBtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.UiBtnOK.Location = New System.Drawing.Point(557, 17)
        Me.UiBtnOK.Name = "UiBtnOK"
        Me.UiBtnOK.Size = New System.Drawing.Size(115, 40)
        Me.UiBtnOK.TabIndex = 0
        Me.UiBtnOK.Text = "Continue"
        Me.UiBtnOK.UseVisualStyleBackColor = False
        '
        'txtResellerID
        '
        Me.txtResellerID.BackColor = System.Drawing.Color.White
        Me.txtResellerID.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtResellerID.Location = New System.Drawing.Point(88, 63)
        Me.txtResellerID.Multiline = True
        Me.txtResellerID.Name = "txtResellerID"
        Me.txtResellerID.Size = New System.Drawing.Size(210, 23)
        Me.txtResellerID.TabIndex = 146
        '
        'UsrPanelUrlGallanex4
        '
        Me.UsrPanelUrlGallanex4.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex4.Controls.Add(Me.LinkLabel2)
        Me.UsrPanelUrlGallanex4.Controls.Add(Me.Panel1)
        Me.UsrPanelUrlGallanex4.Controls.Add(Me.Panel3)
        Me.UsrPanelUrlGallanex4.Controls.Add(Me.pnlTrial)
        Me.UsrPanelUrlGallanex4.Controls.Add(Me.pnlTop)
        Me.UsrPanelUrlGallanex4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UsrPanelUrlGallanex4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex4.Location = New System.Drawing.Point(0, 0)
        Me.UsrPanelUrlGallanex4.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex4.Name = "UsrPanelUrlGallanex4"
        Me.UsrPanelUrlGallanex4.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex4.Size = New System.Drawing.Size(690, 440)
        Me.UsrPanelUrlGallanex4.TabIndex = 162
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.LnkBuySubscription)
        Me.Panel1.Controls.Add(Me.txtResellerID)
        Me.Panel1.Controls.Add(Me.linkReselerLookup)
        Me.Panel1.Controls.Add(Me.pnlExisiting)
        Me.Panel1.Controls.Add(Me.radAccountTrial)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.LnkBuyLicense)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.radAccountExist)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.txtTrackCode)
        Me.Panel1.Controls.Add(Me.LnkPurchased)
        Me.Panel1.Location = New System.Drawing.Point(17, 293)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(191, 39)
        Me.Panel1.TabIndex = 150
        '
        'LnkBuySubscription
        '
        Me.LnkBuySubscription.AutoSize = True
        Me.LnkBuySubscription.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LnkBuySubscription.LinkColor = System.Drawing.Color.Navy
        Me.LnkBuySubscription.Location = New System.Drawing.Point(418, 290)
        Me.LnkBuySubscription.Name = "LnkBuySubscription"
        Me.LnkBuySubscription.Size = New System.Drawing.Size(244, 20)
        Me.LnkBuySubscription.TabIndex = 179
        Me.LnkBuySubscription.TabStop = True
        Me.LnkBuySubscription.Text = "I need to purchase a subscription"
        Me.LnkBuySubscription.Visible = False
        '
        'pnlExisiting
        '
        Me.pnlExisiting.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlExisiting.Controls.Add(Me.UiBtnLogIn)
        Me.pnlExisiting.Controls.Add(Me.lblemail)
        Me.pnlExisiting.Controls.Add(Me.llForgotPassword)
        Me.pnlExisiting.Controls.Add(Me.lblPassword)
        Me.pnlExisiting.Controls.Add(Me.txtAccountPassword)
        Me.pnlExisiting.Controls.Add(Me.txtAccountEmail)
        Me.pnlExisiting.Location = New System.Drawing.Point(396, 60)
        Me.pnlExisiting.Name = "pnlExisiting"
        Me.pnlExisiting.Size = New System.Drawing.Size(331, 152)
        Me.pnlExisiting.TabIndex = 151
        Me.pnlExisiting.Visible = False
        '
        'UiBtnLogIn
        '
        Me.UiBtnLogIn.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.UiBtnLogIn.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.UiBtnLogIn.Location = New System.Drawing.Point(199, 102)
        Me.UiBtnLogIn.Name = "UiBtnLogIn"
        Me.UiBtnLogIn.Size = New System.Drawing.Size(115, 40)
        Me.UiBtnLogIn.TabIndex = 179
        Me.UiBtnLogIn.Text = "Open Account"
        Me.UiBtnLogIn.UseVisualStyleBackColor = False
        '
        'lblemail
        '
        Me.lblemail.AutoSize = True
        Me.lblemail.BackColor = System.Drawing.Color.Transparent
        Me.lblemail.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.lblemail.ForeColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(57, Byte), Integer), CType(CType(5, Byte), Integer))
        Me.lblemail.Location = New System.Drawing.Point(23, 21)
        Me.lblemail.Name = "lblemail"
        Me.lblemail.Size = New System.Drawing.Size(51, 15)
        Me.lblemail.TabIndex = 181
        Me.lblemail.Text = "EMAIL *"
        '
        'llForgotPassword
        '
        Me.llForgotPassword.AutoSize = True
        Me.llForgotPassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.llForgotPassword.LinkColor = System.Drawing.Color.Navy
        Me.llForgotPassword.Location = New System.Drawing.Point(120, 77)
        Me.llForgotPassword.Name = "llForgotPassword"
        Me.llForgotPassword.Size = New System.Drawing.Size(192, 17)
        Me.llForgotPassword.TabIndex = 178
        Me.llForgotPassword.TabStop = True
        Me.llForgotPassword.Text = "I forgot my account password"
        '
        'lblPassword
        '
        Me.lblPassword.AutoSize = True
        Me.lblPassword.BackColor = System.Drawing.Color.Transparent
        Me.lblPassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.lblPassword.ForeColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(57, Byte), Integer), CType(CType(5, Byte), Integer))
        Me.lblPassword.Location = New System.Drawing.Point(23, 55)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(84, 15)
        Me.lblPassword.TabIndex = 182
        Me.lblPassword.Text = "PASSWORD *"
        '
        'txtAccountPassword
        '
        Me.txtAccountPassword.BackColor = System.Drawing.SystemColors.Info
        Me.txtAccountPassword.Font = New System.Drawing.Font("Arial Narrow", 12.0!)
        Me.txtAccountPassword.Location = New System.Drawing.Point(109, 46)
        Me.txtAccountPassword.Name = "txtAccountPassword"
        Me.txtAccountPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(9679)
        Me.txtAccountPassword.Size = New System.Drawing.Size(206, 26)
        Me.txtAccountPassword.TabIndex = 180
        '
        'txtAccountEmail
        '
        Me.txtAccountEmail.BackColor = System.Drawing.SystemColors.Info
        Me.txtAccountEmail.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAccountEmail.Font = New System.Drawing.Font("Arial Narrow", 12.0!)
        Me.txtAccountEmail.Location = New System.Drawing.Point(109, 14)
        Me.txtAccountEmail.Name = "txtAccountEmail"
        Me.txtAccountEmail.Size = New System.Drawing.Size(206, 26)
        Me.txtAccountEmail.TabIndex = 179
        '
        'LnkBuyLicense
        '
        Me.LnkBuyLicense.AutoSize = True
        Me.LnkBuyLicense.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LnkBuyLicense.LinkColor = System.Drawing.Color.Navy
        Me.LnkBuyLicense.Location = New System.Drawing.Point(418, 241)
        Me.LnkBuyLicense.Name = "LnkBuyLicense"
        Me.LnkBuyLicense.Size = New System.Drawing.Size(208, 20)
        Me.LnkBuyLicense.TabIndex = 178
        Me.LnkBuyLicense.TabStop = True
        Me.LnkBuyLicense.Text = "I need to purchase a license"
        Me.LnkBuyLicense.Visible = False
        '
        'pnlTrial
        '
        Me.pnlTrial.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlTrial.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTrial.Controls.Add(Me.lblEnter)
        Me.pnlTrial.Controls.Add(Me.Label4)
        Me.pnlTrial.Controls.Add(Me.txtCountry)
        Me.pnlTrial.Controls.Add(Me.txtemail)
        Me.pnlTrial.Controls.Add(Me.Label7)
        Me.pnlTrial.Controls.Add(Me.txtContact)
        Me.pnlTrial.Controls.Add(Me.Label9)
        Me.pnlTrial.Controls.Add(Me.txtState)
        Me.pnlTrial.Controls.Add(Me.Label8)
        Me.pnlTrial.Controls.Add(Me.txtPostal)
        Me.pnlTrial.Controls.Add(Me.Label5)
        Me.pnlTrial.Controls.Add(Me.Label6)
        Me.pnlTrial.Controls.Add(Me.Label3)
        Me.pnlTrial.Controls.Add(Me.Label2)
        Me.pnlTrial.Controls.Add(Me.txtAddress)
        Me.pnlTrial.Controls.Add(Me.txtCompany)
        Me.pnlTrial.Controls.Add(Me.txtCity)
        Me.pnlTrial.Location = New System.Drawing.Point(17, 78)
        Me.pnlTrial.Name = "pnlTrial"
        Me.pnlTrial.Size = New System.Drawing.Size(659, 204)
        Me.pnlTrial.TabIndex = 150
        '
        'linkReselerLookup
        '
        Me.linkReselerLookup.AutoSize = True
        Me.linkReselerLookup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.linkReselerLookup.LinkColor = System.Drawing.Color.Navy
        Me.linkReselerLookup.Location = New System.Drawing.Point(221, 90)
        Me.linkReselerLookup.Name = "linkReselerLookup"
        Me.linkReselerLookup.Size = New System.Drawing.Size(77, 13)
        Me.linkReselerLookup.TabIndex = 179
        Me.linkReselerLookup.TabStop = True
        Me.linkReselerLookup.Text = "lookup reselller"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label10.Location = New System.Drawing.Point(39, 77)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(38, 15)
        Me.Label10.TabIndex = 158
        Me.Label10.Text = "email"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label1.Location = New System.Drawing.Point(24, 63)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 15)
        Me.Label1.TabIndex = 157
        Me.Label1.Text = "Reseller"
        '
        'radAccountExist
        '
        Me.radAccountExist.AutoSize = True
        Me.radAccountExist.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radAccountExist.ForeColor = System.Drawing.SystemColors.WindowText
        Me.radAccountExist.Location = New System.Drawing.Point(396, 20)
        Me.radAccountExist.Name = "radAccountExist"
        Me.radAccountExist.Size = New System.Drawing.Size(239, 28)
        Me.radAccountExist.TabIndex = 175
        Me.radAccountExist.Text = "Use subscription account"
        Me.radAccountExist.UseVisualStyleBackColor = True
        Me.radAccountExist.Visible = False
        '
        'Label11
        '
        Me.Label11.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label11.AutoSize = True
        Me.Label11.ForeColor = System.Drawing.Color.DimGray
        Me.Label11.Location = New System.Drawing.Point(501, 249)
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
        Me.txtTrackCode.Location = New System.Drawing.Point(680, 245)
        Me.txtTrackCode.Name = "txtTrackCode"
        Me.txtTrackCode.Size = New System.Drawing.Size(80, 23)
        Me.txtTrackCode.TabIndex = 148
        Me.txtTrackCode.Visible = False
        '
        'LnkPurchased
        '
        Me.LnkPurchased.AutoSize = True
        Me.LnkPurchased.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LnkPurchased.LinkColor = System.Drawing.Color.Navy
        Me.LnkPurchased.Location = New System.Drawing.Point(420, 345)
        Me.LnkPurchased.Name = "LnkPurchased"
        Me.LnkPurchased.Size = New System.Drawing.Size(171, 20)
        Me.LnkPurchased.TabIndex = 177
        Me.LnkPurchased.TabStop = True
        Me.LnkPurchased.Text = "Enter my serial number"
        Me.LnkPurchased.Visible = False
        '
        'radAccountTrial
        '
        Me.radAccountTrial.AutoSize = True
        Me.radAccountTrial.Checked = True
        Me.radAccountTrial.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radAccountTrial.ForeColor = System.Drawing.SystemColors.WindowText
        Me.radAccountTrial.Location = New System.Drawing.Point(3, 3)
        Me.radAccountTrial.Name = "radAccountTrial"
        Me.radAccountTrial.Size = New System.Drawing.Size(181, 28)
        Me.radAccountTrial.TabIndex = 174
        Me.radAccountTrial.TabStop = True
        Me.radAccountTrial.Text = "Use a trial account"
        Me.radAccountTrial.UseVisualStyleBackColor = True
        Me.radAccountTrial.Visible = False
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel3.Controls.Add(Me.txtPhone)
        Me.Panel3.Controls.Add(Me.lblHeader)
        Me.Panel3.Controls.Add(Me.pnlProgressBar)
        Me.Panel3.Controls.Add(Me.UiBtnOK)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel3.Location = New System.Drawing.Point(1, 370)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(688, 70)
        Me.Panel3.TabIndex = 0
        '
        'lblEnter
        '
        Me.lblEnter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblEnter.BackColor = System.Drawing.Color.Transparent
        Me.lblEnter.Font = New System.Drawing.Font("Century Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEnter.ForeColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(57, Byte), Integer), CType(CType(5, Byte), Integer))
        Me.lblEnter.Location = New System.Drawing.Point(84, 72)
        Me.lblEnter.Name = "lblEnter"
        Me.lblEnter.Size = New System.Drawing.Size(227, 46)
        Me.lblEnter.TabIndex = 161
        Me.lblEnter.Text = "Enter your name and email above to register"
        Me.lblEnter.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LinkLabel2
        '
        Me.LinkLabel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LinkLabel2.AutoSize = True
        Me.LinkLabel2.Font = New System.Drawing.Font("Century Gothic", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel2.LinkColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(57, Byte), Integer), CType(CType(5, Byte), Integer))
        Me.LinkLabel2.Location = New System.Drawing.Point(355, 314)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(327, 25)
        Me.LinkLabel2.TabIndex = 150
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "Check out Impact Suite for act!"
        '
        'frmFREENagRegistration
        '
        Me.AcceptButton = Me.UiBtnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(690, 440)
        Me.Controls.Add(Me.UsrPanelUrlGallanex4)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFREENagRegistration"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "About"
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlProgressBar.ResumeLayout(False)
        Me.pnlProgressBarAmount.ResumeLayout(False)
        Me.UsrPanelUrlGallanex4.ResumeLayout(False)
        Me.UsrPanelUrlGallanex4.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnlExisiting.ResumeLayout(False)
        Me.pnlExisiting.PerformLayout()
        Me.pnlTrial.ResumeLayout(False)
        Me.pnlTrial.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents lblImpactVersion As System.Windows.Forms.Label
    Friend WithEvents lblProductNameHeader As System.Windows.Forms.Label
    Friend WithEvents uibtnExtendTrial As System.Windows.Forms.Button
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents txtContact As System.Windows.Forms.TextBox
    Friend WithEvents txtCountry As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtAddress As System.Windows.Forms.TextBox
    Friend WithEvents txtCompany As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtPostal As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtCity As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtemail As System.Windows.Forms.TextBox
    Friend WithEvents txtState As System.Windows.Forms.TextBox
    Friend WithEvents UiBtnOK As System.Windows.Forms.Button
    Friend WithEvents UsrPanelUrlGallanex4 As System.Windows.Forms.Panel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtTrackCode As System.Windows.Forms.TextBox
    Friend WithEvents pnlProgressBar As System.Windows.Forms.Panel
    Friend WithEvents pnlProgressBarAmount As System.Windows.Forms.Panel
    Friend WithEvents lblRemaining As System.Windows.Forms.Label
    Friend WithEvents lblRemaining2 As System.Windows.Forms.Label
    Friend WithEvents llForgotPassword As System.Windows.Forms.LinkLabel
    Friend WithEvents LnkPurchased As System.Windows.Forms.LinkLabel
    Friend WithEvents radAccountExist As System.Windows.Forms.RadioButton
    Friend WithEvents radAccountTrial As System.Windows.Forms.RadioButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtResellerID As System.Windows.Forms.TextBox
    Friend WithEvents pnlExisiting As System.Windows.Forms.Panel
    Friend WithEvents lblemail As System.Windows.Forms.Label
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents txtAccountPassword As System.Windows.Forms.TextBox
    Friend WithEvents txtAccountEmail As System.Windows.Forms.TextBox
    Friend WithEvents pnlTrial As System.Windows.Forms.Panel
    Friend WithEvents LnkBuyLicense As System.Windows.Forms.LinkLabel
    Friend WithEvents UiBtnLogIn As System.Windows.Forms.Button
    Friend WithEvents txtPhone As System.Windows.Forms.TextBox
    Friend WithEvents linkReselerLookup As System.Windows.Forms.LinkLabel
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents LnkBuySubscription As System.Windows.Forms.LinkLabel
    Friend WithEvents lblEnter As System.Windows.Forms.Label
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
End Class
