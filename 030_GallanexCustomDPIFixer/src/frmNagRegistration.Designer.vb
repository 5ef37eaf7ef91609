<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNagRegistration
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

    Friend WithEvents txtemail As System.Windows.Forms.TextBox
    Friend WithEvents txtContact As System.Windows.Forms.TextBox
    Friend WithEvents txtSerialNumber As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtPhone As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtCompany As System.Windows.Forms.TextBox
    Friend WithEvents txtCountry As System.Windows.Forms.TextBox
    Friend WithEvents txtPostal As System.Windows.Forms.TextBox
    Friend WithEvents txtCity As System.Windows.Forms.TextBox
    Friend WithEvents txtAddress As System.Windows.Forms.TextBox
    Friend WithEvents UiBtnBuyNow As System.Windows.Forms.Button
    Friend WithEvents txtState As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents UiBtnOK As System.Windows.Forms.Button
    Friend WithEvents uibtnRegister As System.Windows.Forms.Button
    Friend WithEvents pnlActivate As System.Windows.Forms.Panel
    Friend WithEvents pnlRegistrationInformation As System.Windows.Forms.Panel
    Friend WithEvents UsrPanelUrlGallanex4 As System.Windows.Forms.Panel
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents pictModule As System.Windows.Forms.PictureBox
    Friend WithEvents lblImpactVersion As System.Windows.Forms.Label
    Friend WithEvents lblProductNameHeader As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents PictImpact As System.Windows.Forms.PictureBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNagRegistration))
        Me.UiBtnOK = New System.Windows.Forms.Button
        Me.UsrPanelUrlGallanex4 = New System.Windows.Forms.Panel
        Me.pnlActivate = New System.Windows.Forms.Panel
        Me.Label15 = New System.Windows.Forms.Label
        Me.UiBtnBuyNow = New System.Windows.Forms.Button
        Me.Label14 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.txtSerialNumber = New System.Windows.Forms.TextBox
        Me.uibtnRegister = New System.Windows.Forms.Button
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.pnlRegistrationInformation = New System.Windows.Forms.Panel
        Me.Label16 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Label13 = New System.Windows.Forms.Label
        Me.txtContact = New System.Windows.Forms.TextBox
        Me.txtCountry = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtPhone = New System.Windows.Forms.TextBox
        Me.txtAddress = New System.Windows.Forms.TextBox
        Me.txtCompany = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtPostal = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtCity = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtemail = New System.Windows.Forms.TextBox
        Me.txtState = New System.Windows.Forms.TextBox
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.PictImpact = New System.Windows.Forms.PictureBox
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.pictModule = New System.Windows.Forms.PictureBox
        Me.lblImpactVersion = New System.Windows.Forms.Label
        Me.lblProductNameHeader = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.UsrPanelUrlGallanex4.SuspendLayout()
        Me.pnlActivate.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.pnlRegistrationInformation.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        CType(Me.PictImpact, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pictModule, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UiBtnOK
        '
        Me.UiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiBtnOK.BackColor = System.Drawing.SystemColors.Control
        Me.UiBtnOK.Location = New System.Drawing.Point(642, 22)
        Me.UiBtnOK.Name = "UiBtnOK"
        Me.UiBtnOK.Size = New System.Drawing.Size(174, 50)
        Me.UiBtnOK.TabIndex = 0
        Me.UiBtnOK.Text = "&Register Now"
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
        Me.UsrPanelUrlGallanex4.Size = New System.Drawing.Size(842, 544)
        Me.UsrPanelUrlGallanex4.TabIndex = 162
        '
        'pnlActivate
        '
        Me.pnlActivate.BackColor = System.Drawing.Color.White
        Me.pnlActivate.Controls.Add(Me.Label15)
        Me.pnlActivate.Controls.Add(Me.UiBtnBuyNow)
        Me.pnlActivate.Controls.Add(Me.Label14)
        Me.pnlActivate.Controls.Add(Me.Panel1)
        Me.pnlActivate.Controls.Add(Me.Label12)
        Me.pnlActivate.Controls.Add(Me.txtSerialNumber)
        Me.pnlActivate.Controls.Add(Me.uibtnRegister)
        Me.pnlActivate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlActivate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlActivate.Location = New System.Drawing.Point(1, 462)
        Me.pnlActivate.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlActivate.Name = "pnlActivate"
        Me.pnlActivate.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.pnlActivate.Size = New System.Drawing.Size(840, 0)
        Me.pnlActivate.TabIndex = 2
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label15.Location = New System.Drawing.Point(170, 122)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(302, 22)
        Me.Label15.TabIndex = 159
        Me.Label15.Text = "Enter serial number or activtion code"
        '
        'UiBtnBuyNow
        '
        Me.UiBtnBuyNow.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UiBtnBuyNow.BackColor = System.Drawing.SystemColors.Control
        Me.UiBtnBuyNow.Location = New System.Drawing.Point(854, -109)
        Me.UiBtnBuyNow.Name = "UiBtnBuyNow"
        Me.UiBtnBuyNow.Size = New System.Drawing.Size(164, 50)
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
        Me.Label14.Location = New System.Drawing.Point(84, 86)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(79, 22)
        Me.Label14.TabIndex = 157
        Me.Label14.Text = "Serial #"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(1, 1)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(838, 34)
        Me.Panel1.TabIndex = 149
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(3, 3)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(1033, 31)
        Me.Label10.TabIndex = 159
        Me.Label10.Text = "Activate product"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label12.Location = New System.Drawing.Point(642, 122)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(341, 22)
        Me.Label12.TabIndex = 158
        Me.Label12.Text = "Fields in yellow are required for activation"
        '
        'txtSerialNumber
        '
        Me.txtSerialNumber.BackColor = System.Drawing.SystemColors.Info
        Me.txtSerialNumber.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSerialNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSerialNumber.Location = New System.Drawing.Point(174, 78)
        Me.txtSerialNumber.Name = "txtSerialNumber"
        Me.txtSerialNumber.Size = New System.Drawing.Size(312, 30)
        Me.txtSerialNumber.TabIndex = 0
        '
        'uibtnRegister
        '
        Me.uibtnRegister.BackColor = System.Drawing.SystemColors.Control
        Me.uibtnRegister.Location = New System.Drawing.Point(646, 58)
        Me.uibtnRegister.Name = "uibtnRegister"
        Me.uibtnRegister.Size = New System.Drawing.Size(174, 54)
        Me.uibtnRegister.TabIndex = 0
        Me.uibtnRegister.Text = "&Activate Now"
        Me.uibtnRegister.UseVisualStyleBackColor = False
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel3.Controls.Add(Me.UiBtnOK)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel3.Location = New System.Drawing.Point(1, 460)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(840, 84)
        Me.Panel3.TabIndex = 0
        '
        'pnlRegistrationInformation
        '
        Me.pnlRegistrationInformation.BackColor = System.Drawing.Color.White
        Me.pnlRegistrationInformation.Controls.Add(Me.Label17)
        Me.pnlRegistrationInformation.Controls.Add(Me.Label11)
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
        Me.pnlRegistrationInformation.Location = New System.Drawing.Point(1, 95)
        Me.pnlRegistrationInformation.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlRegistrationInformation.Name = "pnlRegistrationInformation"
        Me.pnlRegistrationInformation.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.pnlRegistrationInformation.Size = New System.Drawing.Size(840, 367)
        Me.pnlRegistrationInformation.TabIndex = 0
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label16.Location = New System.Drawing.Point(122, 51)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(234, 22)
        Me.Label16.TabIndex = 160
        Me.Label16.Text = "Fields in yellow are required"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel2.Controls.Add(Me.Label13)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(1, 1)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(838, 34)
        Me.Panel2.TabIndex = 156
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(3, 9)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(832, 25)
        Me.Label13.TabIndex = 160
        Me.Label13.Text = "Registration Information"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtContact
        '
        Me.txtContact.BackColor = System.Drawing.SystemColors.Info
        Me.txtContact.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtContact.Location = New System.Drawing.Point(122, 82)
        Me.txtContact.Name = "txtContact"
        Me.txtContact.Size = New System.Drawing.Size(269, 30)
        Me.txtContact.TabIndex = 0
        '
        'txtCountry
        '
        Me.txtCountry.BackColor = System.Drawing.Color.White
        Me.txtCountry.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCountry.Location = New System.Drawing.Point(509, 230)
        Me.txtCountry.Name = "txtCountry"
        Me.txtCountry.Size = New System.Drawing.Size(280, 30)
        Me.txtCountry.TabIndex = 8
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label9.Location = New System.Drawing.Point(423, 238)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(73, 22)
        Me.Label9.TabIndex = 155
        Me.Label9.Text = "Country"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label5.Location = New System.Drawing.Point(418, 90)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(76, 22)
        Me.Label5.TabIndex = 147
        Me.Label5.Text = "Address"
        '
        'txtPhone
        '
        Me.txtPhone.BackColor = System.Drawing.Color.White
        Me.txtPhone.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPhone.Location = New System.Drawing.Point(122, 194)
        Me.txtPhone.Name = "txtPhone"
        Me.txtPhone.Size = New System.Drawing.Size(269, 30)
        Me.txtPhone.TabIndex = 3
        '
        'txtAddress
        '
        Me.txtAddress.BackColor = System.Drawing.Color.White
        Me.txtAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAddress.Location = New System.Drawing.Point(509, 82)
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(280, 30)
        Me.txtAddress.TabIndex = 4
        '
        'txtCompany
        '
        Me.txtCompany.BackColor = System.Drawing.Color.White
        Me.txtCompany.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCompany.Location = New System.Drawing.Point(122, 158)
        Me.txtCompany.Name = "txtCompany"
        Me.txtCompany.Size = New System.Drawing.Size(269, 30)
        Me.txtCompany.TabIndex = 2
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label6.Location = New System.Drawing.Point(455, 127)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(41, 22)
        Me.Label6.TabIndex = 149
        Me.Label6.Text = "City"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label4.Location = New System.Drawing.Point(20, 90)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(93, 22)
        Me.Label4.TabIndex = 145
        Me.Label4.Text = "Contact *"
        '
        'txtPostal
        '
        Me.txtPostal.BackColor = System.Drawing.Color.White
        Me.txtPostal.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPostal.Location = New System.Drawing.Point(509, 194)
        Me.txtPostal.Name = "txtPostal"
        Me.txtPostal.Size = New System.Drawing.Size(280, 30)
        Me.txtPostal.TabIndex = 7
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label2.Location = New System.Drawing.Point(35, 127)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(71, 22)
        Me.Label2.TabIndex = 135
        Me.Label2.Text = "email *"
        '
        'txtCity
        '
        Me.txtCity.BackColor = System.Drawing.Color.White
        Me.txtCity.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCity.Location = New System.Drawing.Point(509, 120)
        Me.txtCity.Name = "txtCity"
        Me.txtCity.Size = New System.Drawing.Size(280, 30)
        Me.txtCity.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label3.Location = New System.Drawing.Point(16, 164)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(86, 22)
        Me.Label3.TabIndex = 139
        Me.Label3.Text = "Company"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label1.Location = New System.Drawing.Point(40, 201)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(62, 22)
        Me.Label1.TabIndex = 137
        Me.Label1.Text = "Phone"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label8.Location = New System.Drawing.Point(433, 202)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(60, 22)
        Me.Label8.TabIndex = 153
        Me.Label8.Text = "Postal"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label7.Location = New System.Drawing.Point(442, 164)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(52, 22)
        Me.Label7.TabIndex = 151
        Me.Label7.Text = "State"
        '
        'txtemail
        '
        Me.txtemail.BackColor = System.Drawing.SystemColors.Info
        Me.txtemail.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtemail.Location = New System.Drawing.Point(122, 120)
        Me.txtemail.Name = "txtemail"
        Me.txtemail.Size = New System.Drawing.Size(269, 30)
        Me.txtemail.TabIndex = 1
        '
        'txtState
        '
        Me.txtState.BackColor = System.Drawing.Color.White
        Me.txtState.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtState.Location = New System.Drawing.Point(509, 156)
        Me.txtState.Name = "txtState"
        Me.txtState.Size = New System.Drawing.Size(280, 30)
        Me.txtState.TabIndex = 6
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlTop.Controls.Add(Me.PictImpact)
        Me.pnlTop.Controls.Add(Me.LinkLabel1)
        Me.pnlTop.Controls.Add(Me.pictModule)
        Me.pnlTop.Controls.Add(Me.lblImpactVersion)
        Me.pnlTop.Controls.Add(Me.lblProductNameHeader)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(1, 1)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(840, 94)
        Me.pnlTop.TabIndex = 4
        '
        'PictImpact
        '
        Me.PictImpact.Image = CType(resources.GetObject("PictImpact.Image"), System.Drawing.Image)
        Me.PictImpact.Location = New System.Drawing.Point(0, 0)
        Me.PictImpact.Name = "PictImpact"
        Me.PictImpact.Size = New System.Drawing.Size(96, 96)
        Me.PictImpact.TabIndex = 156
        Me.PictImpact.TabStop = False
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(558, 66)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(273, 22)
        Me.LinkLabel1.TabIndex = 146
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Copyright Gallanex Computing, Inc."
        '
        'pictModule
        '
        Me.pictModule.Image = CType(resources.GetObject("pictModule.Image"), System.Drawing.Image)
        Me.pictModule.Location = New System.Drawing.Point(0, 0)
        Me.pictModule.Name = "pictModule"
        Me.pictModule.Size = New System.Drawing.Size(96, 96)
        Me.pictModule.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pictModule.TabIndex = 155
        Me.pictModule.TabStop = False
        '
        'lblImpactVersion
        '
        Me.lblImpactVersion.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImpactVersion.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblImpactVersion.Location = New System.Drawing.Point(110, 63)
        Me.lblImpactVersion.Name = "lblImpactVersion"
        Me.lblImpactVersion.Size = New System.Drawing.Size(343, 25)
        Me.lblImpactVersion.TabIndex = 105
        Me.lblImpactVersion.Text = "x.x.x.x"
        '
        'lblProductNameHeader
        '
        Me.lblProductNameHeader.Font = New System.Drawing.Font("Verdana", 15.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProductNameHeader.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblProductNameHeader.Location = New System.Drawing.Point(110, 14)
        Me.lblProductNameHeader.Name = "lblProductNameHeader"
        Me.lblProductNameHeader.Size = New System.Drawing.Size(919, 48)
        Me.lblProductNameHeader.TabIndex = 13
        Me.lblProductNameHeader.Text = "lblProductNameHeader"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.DarkGreen
        Me.Label11.Location = New System.Drawing.Point(122, 296)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(606, 25)
        Me.Label11.TabIndex = 161
        Me.Label11.Text = "Please register so you can receive support and upgrade notifications."
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.DarkGreen
        Me.Label17.Location = New System.Drawing.Point(122, 331)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(351, 25)
        Me.Label17.TabIndex = 162
        Me.Label17.Text = "Registration and this product are FREE."
        '
        'frmNagRegistration
        '
        Me.AcceptButton = Me.UiBtnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(9, 21)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(842, 544)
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
        Me.Panel1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.pnlRegistrationInformation.ResumeLayout(False)
        Me.pnlRegistrationInformation.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        CType(Me.PictImpact, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pictModule, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
