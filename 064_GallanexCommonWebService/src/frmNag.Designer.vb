<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNag
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNag))
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.lblRemaining = New System.Windows.Forms.Label()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.txtemail = New System.Windows.Forms.TextBox()
        Me.txtContact = New System.Windows.Forms.TextBox()
        Me.txtSerialNumber = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblProductCode = New System.Windows.Forms.Label()
        Me.txtPhone = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtCountry = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtPostal = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtState = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtCity = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtAddress = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtCompany = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.UiBtnOK = New System.Windows.Forms.Button()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.uibtnRegister = New System.Windows.Forms.Button()
        Me.UiBtnBuyNow = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.uibtnExtendTrial = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtResellerID = New System.Windows.Forms.TextBox()
        Me.lblProductVersion = New System.Windows.Forms.Label()
        Me.txtTrackCode = New System.Windows.Forms.TextBox()
        Me.LblProductDesciption = New System.Windows.Forms.Label()
        Me.linkProductName = New System.Windows.Forms.LinkLabel()
        Me.ProductImage = New System.Windows.Forms.PictureBox()
        Me.GroupPanel1 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.GroupPanel2 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.pictBoxShot = New System.Windows.Forms.PictureBox()
        CType(Me.ProductImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupPanel1.SuspendLayout()
        Me.GroupPanel2.SuspendLayout()
        CType(Me.pictBoxShot, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(80, 477)
        Me.ProgressBar1.Maximum = 31
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(240, 23)
        Me.ProgressBar1.TabIndex = 130
        Me.ProgressBar1.Value = 15
        '
        'lblRemaining
        '
        Me.lblRemaining.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRemaining.Location = New System.Drawing.Point(16, 481)
        Me.lblRemaining.Name = "lblRemaining"
        Me.lblRemaining.Size = New System.Drawing.Size(64, 16)
        Me.lblRemaining.TabIndex = 129
        Me.lblRemaining.Text = "lblRemaining"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.LinkColor = System.Drawing.Color.DarkSlateBlue
        Me.LinkLabel1.Location = New System.Drawing.Point(146, 111)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(184, 16)
        Me.LinkLabel1.TabIndex = 128
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "http:\\www.gallanex.example"
        '
        'txtemail
        '
        Me.txtemail.BackColor = System.Drawing.SystemColors.Info
        Me.txtemail.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtemail.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtemail.Location = New System.Drawing.Point(71, 39)
        Me.txtemail.Name = "txtemail"
        Me.txtemail.Size = New System.Drawing.Size(240, 23)
        Me.txtemail.TabIndex = 1
        '
        'txtContact
        '
        Me.txtContact.BackColor = System.Drawing.SystemColors.Info
        Me.txtContact.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtContact.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtContact.Location = New System.Drawing.Point(71, 13)
        Me.txtContact.Name = "txtContact"
        Me.txtContact.Size = New System.Drawing.Size(240, 23)
        Me.txtContact.TabIndex = 0
        '
        'txtSerialNumber
        '
        Me.txtSerialNumber.BackColor = System.Drawing.SystemColors.Info
        Me.txtSerialNumber.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSerialNumber.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSerialNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSerialNumber.Location = New System.Drawing.Point(134, 27)
        Me.txtSerialNumber.Name = "txtSerialNumber"
        Me.txtSerialNumber.Size = New System.Drawing.Size(106, 23)
        Me.txtSerialNumber.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Me.Label1.Location = New System.Drawing.Point(15, 93)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 137
        Me.Label1.Text = "Phone"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Me.Label2.Location = New System.Drawing.Point(15, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(38, 13)
        Me.Label2.TabIndex = 135
        Me.Label2.Text = "email *"
        '
        'lblProductCode
        '
        Me.lblProductCode.BackColor = System.Drawing.Color.Transparent
        Me.lblProductCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProductCode.ForeColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Me.lblProductCode.Location = New System.Drawing.Point(10, 17)
        Me.lblProductCode.Name = "lblProductCode"
        Me.lblProductCode.Size = New System.Drawing.Size(112, 16)
        Me.lblProductCode.TabIndex = 136
        Me.lblProductCode.Text = "Enter Serial Number"
        '
        'txtPhone
        '
        Me.txtPhone.BackColor = System.Drawing.Color.White
        Me.txtPhone.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPhone.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPhone.Location = New System.Drawing.Point(71, 91)
        Me.txtPhone.Name = "txtPhone"
        Me.txtPhone.Size = New System.Drawing.Size(240, 23)
        Me.txtPhone.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Me.Label3.Location = New System.Drawing.Point(15, 69)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(51, 13)
        Me.Label3.TabIndex = 139
        Me.Label3.Text = "Company"
        '
        'txtCountry
        '
        Me.txtCountry.BackColor = System.Drawing.Color.White
        Me.txtCountry.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCountry.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCountry.Location = New System.Drawing.Point(384, 117)
        Me.txtCountry.Name = "txtCountry"
        Me.txtCountry.Size = New System.Drawing.Size(240, 23)
        Me.txtCountry.TabIndex = 8
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.ForeColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Me.Label9.Location = New System.Drawing.Point(336, 117)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(43, 13)
        Me.Label9.TabIndex = 155
        Me.Label9.Text = "Country"
        '
        'txtPostal
        '
        Me.txtPostal.BackColor = System.Drawing.Color.White
        Me.txtPostal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPostal.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPostal.Location = New System.Drawing.Point(384, 91)
        Me.txtPostal.Name = "txtPostal"
        Me.txtPostal.Size = New System.Drawing.Size(240, 23)
        Me.txtPostal.TabIndex = 7
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Me.Label8.Location = New System.Drawing.Point(336, 93)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(36, 13)
        Me.Label8.TabIndex = 153
        Me.Label8.Text = "Postal"
        '
        'txtState
        '
        Me.txtState.BackColor = System.Drawing.Color.White
        Me.txtState.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtState.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtState.Location = New System.Drawing.Point(384, 65)
        Me.txtState.Name = "txtState"
        Me.txtState.Size = New System.Drawing.Size(240, 23)
        Me.txtState.TabIndex = 6
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Me.Label7.Location = New System.Drawing.Point(336, 69)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(32, 13)
        Me.Label7.TabIndex = 151
        Me.Label7.Text = "State"
        '
        'txtCity
        '
        Me.txtCity.BackColor = System.Drawing.Color.White
        Me.txtCity.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCity.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCity.Location = New System.Drawing.Point(384, 39)
        Me.txtCity.Name = "txtCity"
        Me.txtCity.Size = New System.Drawing.Size(240, 23)
        Me.txtCity.TabIndex = 5
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Me.Label6.Location = New System.Drawing.Point(336, 45)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(24, 13)
        Me.Label6.TabIndex = 149
        Me.Label6.Text = "City"
        '
        'txtAddress
        '
        Me.txtAddress.BackColor = System.Drawing.Color.White
        Me.txtAddress.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAddress.Location = New System.Drawing.Point(384, 13)
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(240, 23)
        Me.txtAddress.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Me.Label5.Location = New System.Drawing.Point(336, 21)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(45, 13)
        Me.Label5.TabIndex = 147
        Me.Label5.Text = "Address"
        '
        'txtCompany
        '
        Me.txtCompany.BackColor = System.Drawing.Color.White
        Me.txtCompany.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCompany.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCompany.Location = New System.Drawing.Point(71, 65)
        Me.txtCompany.Name = "txtCompany"
        Me.txtCompany.Size = New System.Drawing.Size(240, 23)
        Me.txtCompany.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Me.Label4.Location = New System.Drawing.Point(15, 21)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(51, 13)
        Me.Label4.TabIndex = 145
        Me.Label4.Text = "Contact *"
        '
        'UiBtnOK
        '
        Me.UiBtnOK.BackColor = System.Drawing.SystemColors.Control
        Me.UiBtnOK.Location = New System.Drawing.Point(544, 468)
        Me.UiBtnOK.Name = "UiBtnOK"
        Me.UiBtnOK.Size = New System.Drawing.Size(100, 29)
        Me.UiBtnOK.TabIndex = 0
        Me.UiBtnOK.Text = "&Try Now"
        Me.UiBtnOK.UseVisualStyleBackColor = False
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.ForeColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Me.Label13.Location = New System.Drawing.Point(10, 33)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(120, 17)
        Me.Label13.TabIndex = 150
        Me.Label13.Text = "aka ""Activation Code"""
        '
        'uibtnRegister
        '
        Me.uibtnRegister.BackColor = System.Drawing.SystemColors.Control
        Me.uibtnRegister.Location = New System.Drawing.Point(249, 25)
        Me.uibtnRegister.Name = "uibtnRegister"
        Me.uibtnRegister.Size = New System.Drawing.Size(100, 26)
        Me.uibtnRegister.TabIndex = 1
        Me.uibtnRegister.Text = "&Register Now"
        Me.uibtnRegister.UseVisualStyleBackColor = False
        '
        'UiBtnBuyNow
        '
        Me.UiBtnBuyNow.BackColor = System.Drawing.SystemColors.Control
        Me.UiBtnBuyNow.Location = New System.Drawing.Point(524, 25)
        Me.UiBtnBuyNow.Name = "UiBtnBuyNow"
        Me.UiBtnBuyNow.Size = New System.Drawing.Size(100, 26)
        Me.UiBtnBuyNow.TabIndex = 148
        Me.UiBtnBuyNow.Text = "Buy Now"
        Me.UiBtnBuyNow.UseVisualStyleBackColor = False
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.ForeColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Me.Label12.Location = New System.Drawing.Point(370, 25)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(152, 32)
        Me.Label12.TabIndex = 149
        Me.Label12.Text = "Click the ""Buy Now"" button to obtain your serial number"
        '
        'uibtnExtendTrial
        '
        Me.uibtnExtendTrial.BackColor = System.Drawing.SystemColors.Control
        Me.uibtnExtendTrial.Location = New System.Drawing.Point(341, 471)
        Me.uibtnExtendTrial.Name = "uibtnExtendTrial"
        Me.uibtnExtendTrial.Size = New System.Drawing.Size(100, 29)
        Me.uibtnExtendTrial.TabIndex = 145
        Me.uibtnExtendTrial.Text = "Extend Trial"
        Me.uibtnExtendTrial.UseVisualStyleBackColor = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.ForeColor = System.Drawing.Color.DimGray
        Me.Label11.Location = New System.Drawing.Point(15, 132)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(59, 13)
        Me.Label11.TabIndex = 147
        Me.Label11.Text = "Reseller ID"
        '
        'txtResellerID
        '
        Me.txtResellerID.BackColor = System.Drawing.Color.AliceBlue
        Me.txtResellerID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtResellerID.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtResellerID.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtResellerID.ForeColor = System.Drawing.Color.DimGray
        Me.txtResellerID.Location = New System.Drawing.Point(80, 128)
        Me.txtResellerID.Name = "txtResellerID"
        Me.txtResellerID.Size = New System.Drawing.Size(80, 23)
        Me.txtResellerID.TabIndex = 146
        '
        'lblProductVersion
        '
        Me.lblProductVersion.ForeColor = System.Drawing.Color.DimGray
        Me.lblProductVersion.Location = New System.Drawing.Point(555, 111)
        Me.lblProductVersion.Name = "lblProductVersion"
        Me.lblProductVersion.Size = New System.Drawing.Size(125, 18)
        Me.lblProductVersion.TabIndex = 153
        Me.lblProductVersion.Text = "ProductVersion"
        '
        'txtTrackCode
        '
        Me.txtTrackCode.BackColor = System.Drawing.Color.AliceBlue
        Me.txtTrackCode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTrackCode.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtTrackCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTrackCode.ForeColor = System.Drawing.Color.DimGray
        Me.txtTrackCode.Location = New System.Drawing.Point(166, 128)
        Me.txtTrackCode.Name = "txtTrackCode"
        Me.txtTrackCode.Size = New System.Drawing.Size(80, 23)
        Me.txtTrackCode.TabIndex = 148
        '
        'LblProductDesciption
        '
        Me.LblProductDesciption.Location = New System.Drawing.Point(146, 53)
        Me.LblProductDesciption.Name = "LblProductDesciption"
        Me.LblProductDesciption.Size = New System.Drawing.Size(488, 47)
        Me.LblProductDesciption.TabIndex = 138
        Me.LblProductDesciption.Text = "SEE INIT"
        '
        'linkProductName
        '
        Me.linkProductName.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.linkProductName.LinkColor = System.Drawing.Color.DarkSlateBlue
        Me.linkProductName.Location = New System.Drawing.Point(145, 21)
        Me.linkProductName.Name = "linkProductName"
        Me.linkProductName.Size = New System.Drawing.Size(272, 23)
        Me.linkProductName.TabIndex = 137
        Me.linkProductName.TabStop = True
        Me.linkProductName.Text = "SEE INIT"
        '
        'ProductImage
        '
        Me.ProductImage.Image = CType(resources.GetObject("ProductImage.Image"), System.Drawing.Image)
        Me.ProductImage.Location = New System.Drawing.Point(773, 255)
        Me.ProductImage.Name = "ProductImage"
        Me.ProductImage.Size = New System.Drawing.Size(32, 32)
        Me.ProductImage.TabIndex = 136
        Me.ProductImage.TabStop = False
        Me.ProductImage.Visible = False
        '
        'GroupPanel1
        '
        Me.GroupPanel1.BackColor = System.Drawing.Color.Transparent
        Me.GroupPanel1.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel1.Controls.Add(Me.txtCountry)
        Me.GroupPanel1.Controls.Add(Me.txtContact)
        Me.GroupPanel1.Controls.Add(Me.Label9)
        Me.GroupPanel1.Controls.Add(Me.txtTrackCode)
        Me.GroupPanel1.Controls.Add(Me.txtPhone)
        Me.GroupPanel1.Controls.Add(Me.Label11)
        Me.GroupPanel1.Controls.Add(Me.txtResellerID)
        Me.GroupPanel1.Controls.Add(Me.txtPostal)
        Me.GroupPanel1.Controls.Add(Me.Label2)
        Me.GroupPanel1.Controls.Add(Me.Label8)
        Me.GroupPanel1.Controls.Add(Me.Label1)
        Me.GroupPanel1.Controls.Add(Me.txtState)
        Me.GroupPanel1.Controls.Add(Me.txtemail)
        Me.GroupPanel1.Controls.Add(Me.Label7)
        Me.GroupPanel1.Controls.Add(Me.Label3)
        Me.GroupPanel1.Controls.Add(Me.txtCity)
        Me.GroupPanel1.Controls.Add(Me.Label4)
        Me.GroupPanel1.Controls.Add(Me.Label6)
        Me.GroupPanel1.Controls.Add(Me.txtCompany)
        Me.GroupPanel1.Controls.Add(Me.txtAddress)
        Me.GroupPanel1.Controls.Add(Me.Label5)
        Me.GroupPanel1.IsShadowEnabled = True
        Me.GroupPanel1.Location = New System.Drawing.Point(12, 267)
        Me.GroupPanel1.Name = "GroupPanel1"
        Me.GroupPanel1.Size = New System.Drawing.Size(643, 175)
        Me.GroupPanel1.Style.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.GroupPanel1.Style.BackColorGradientAngle = 90
        Me.GroupPanel1.Style.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.GroupPanel1.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel1.Style.BorderBottomWidth = 1
        Me.GroupPanel1.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel1.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel1.Style.BorderLeftWidth = 1
        Me.GroupPanel1.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel1.Style.BorderRightWidth = 1
        Me.GroupPanel1.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel1.Style.BorderTopWidth = 1
        Me.GroupPanel1.Style.CornerDiameter = 4
        Me.GroupPanel1.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanel1.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.GroupPanel1.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel1.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.GroupPanel1.TabIndex = 146
        Me.GroupPanel1.Text = "Please enter this information to register your trial version."
        '
        'GroupPanel2
        '
        Me.GroupPanel2.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel2.Controls.Add(Me.Label13)
        Me.GroupPanel2.Controls.Add(Me.Label12)
        Me.GroupPanel2.Controls.Add(Me.txtSerialNumber)
        Me.GroupPanel2.Controls.Add(Me.UiBtnBuyNow)
        Me.GroupPanel2.Controls.Add(Me.lblProductCode)
        Me.GroupPanel2.Controls.Add(Me.uibtnRegister)
        Me.GroupPanel2.IsShadowEnabled = True
        Me.GroupPanel2.Location = New System.Drawing.Point(12, 149)
        Me.GroupPanel2.Name = "GroupPanel2"
        Me.GroupPanel2.Size = New System.Drawing.Size(644, 91)
        Me.GroupPanel2.Style.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.GroupPanel2.Style.BackColorGradientAngle = 90
        Me.GroupPanel2.Style.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.GroupPanel2.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel2.Style.BorderBottomWidth = 1
        Me.GroupPanel2.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel2.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel2.Style.BorderLeftWidth = 1
        Me.GroupPanel2.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel2.Style.BorderRightWidth = 1
        Me.GroupPanel2.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel2.Style.BorderTopWidth = 1
        Me.GroupPanel2.Style.CornerDiameter = 4
        Me.GroupPanel2.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanel2.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.GroupPanel2.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel2.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.GroupPanel2.TabIndex = 147
        Me.GroupPanel2.Text = "Register Product"
        '
        'pictBoxShot
        '
        Me.pictBoxShot.Location = New System.Drawing.Point(18, 21)
        Me.pictBoxShot.Name = "pictBoxShot"
        Me.pictBoxShot.Size = New System.Drawing.Size(100, 100)
        Me.pictBoxShot.TabIndex = 154
        Me.pictBoxShot.TabStop = False
        '
        'frmNag
        '
        Me.AcceptButton = Me.UiBtnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(671, 517)
        Me.Controls.Add(Me.linkProductName)
        Me.Controls.Add(Me.LblProductDesciption)
        Me.Controls.Add(Me.lblProductVersion)
        Me.Controls.Add(Me.pictBoxShot)
        Me.Controls.Add(Me.GroupPanel1)
        Me.Controls.Add(Me.GroupPanel2)
        Me.Controls.Add(Me.lblRemaining)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.UiBtnOK)
        Me.Controls.Add(Me.ProductImage)
        Me.Controls.Add(Me.uibtnExtendTrial)
        Me.Controls.Add(Me.ProgressBar1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNag"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "About"
        Me.TopMost = True
        CType(Me.ProductImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupPanel1.ResumeLayout(False)
        Me.GroupPanel1.PerformLayout()
        Me.GroupPanel2.ResumeLayout(False)
        Me.GroupPanel2.PerformLayout()
        CType(Me.pictBoxShot, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents lblRemaining As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents txtemail As System.Windows.Forms.TextBox
    Friend WithEvents txtContact As System.Windows.Forms.TextBox
    Friend WithEvents txtSerialNumber As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblProductCode As System.Windows.Forms.Label
    Friend WithEvents txtPhone As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents uibtnExtendTrial As System.Windows.Forms.Button
    Friend WithEvents txtCompany As System.Windows.Forms.TextBox
    Friend WithEvents txtCountry As System.Windows.Forms.TextBox
    Friend WithEvents txtPostal As System.Windows.Forms.TextBox
    Friend WithEvents txtCity As System.Windows.Forms.TextBox
    Friend WithEvents txtAddress As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents UiBtnBuyNow As System.Windows.Forms.Button
    Friend WithEvents linkProductName As System.Windows.Forms.LinkLabel
    Friend WithEvents txtState As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents UiBtnOK As System.Windows.Forms.Button
    Friend WithEvents txtTrackCode As System.Windows.Forms.TextBox
    Friend WithEvents txtResellerID As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents uibtnRegister As System.Windows.Forms.Button
    Friend WithEvents LblProductDesciption As System.Windows.Forms.Label
    Friend WithEvents ProductImage As System.Windows.Forms.PictureBox
    Friend WithEvents lblProductVersion As System.Windows.Forms.Label
    Friend WithEvents pictBoxShot As System.Windows.Forms.PictureBox
    Friend WithEvents GroupPanel1 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents GroupPanel2 As DevComponents.DotNetBar.Controls.GroupPanel
End Class
