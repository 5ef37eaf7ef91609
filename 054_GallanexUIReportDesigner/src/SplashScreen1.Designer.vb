<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SplashScreen1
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SplashScreen1))
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.ApplicationTitle = New System.Windows.Forms.Label
        Me.gpKeyboard = New DevComponents.DotNetBar.Controls.GroupPanel
        Me.pnlRegistration = New System.Windows.Forms.Panel
        Me.txtSerialNumber = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.txtemail = New System.Windows.Forms.TextBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.txtContact = New System.Windows.Forms.TextBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.UiChkUseCategory = New Janus.Windows.EditControls.UICheckBox
        Me.uiBtnOpenreportsFolder = New System.Windows.Forms.Button
        Me.lnkClose = New System.Windows.Forms.LinkLabel
        Me.uiBtnClose = New System.Windows.Forms.Button
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Copyright = New System.Windows.Forms.Label
        Me.Version = New System.Windows.Forms.Label
        Me.lblServer = New System.Windows.Forms.Label
        Me.lblOSVerions = New System.Windows.Forms.Label
        Me.gpKeyboard.SuspendLayout()
        Me.pnlRegistration.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel1.ForeColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel1.LinkColor = System.Drawing.SystemColors.HotTrack
        Me.LinkLabel1.Location = New System.Drawing.Point(295, 117)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(201, 16)
        Me.LinkLabel1.TabIndex = 3
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "http://www.vendor.example"
        '
        'ApplicationTitle
        '
        Me.ApplicationTitle.BackColor = System.Drawing.Color.Transparent
        Me.ApplicationTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ApplicationTitle.Location = New System.Drawing.Point(293, 25)
        Me.ApplicationTitle.Name = "ApplicationTitle"
        Me.ApplicationTitle.Size = New System.Drawing.Size(322, 31)
        Me.ApplicationTitle.TabIndex = 0
        Me.ApplicationTitle.Text = "Impact Report Designer"
        Me.ApplicationTitle.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'gpKeyboard
        '
        Me.gpKeyboard.CanvasColor = System.Drawing.SystemColors.Control
        Me.gpKeyboard.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.gpKeyboard.Controls.Add(Me.pnlRegistration)
        Me.gpKeyboard.Controls.Add(Me.UiChkUseCategory)
        Me.gpKeyboard.Controls.Add(Me.uiBtnOpenreportsFolder)
        Me.gpKeyboard.Controls.Add(Me.lnkClose)
        Me.gpKeyboard.Controls.Add(Me.uiBtnClose)
        Me.gpKeyboard.Controls.Add(Me.PictureBox2)
        Me.gpKeyboard.Controls.Add(Me.PictureBox1)
        Me.gpKeyboard.Controls.Add(Me.LinkLabel1)
        Me.gpKeyboard.Controls.Add(Me.ApplicationTitle)
        Me.gpKeyboard.Controls.Add(Me.Copyright)
        Me.gpKeyboard.Controls.Add(Me.Version)
        Me.gpKeyboard.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gpKeyboard.Location = New System.Drawing.Point(0, 0)
        Me.gpKeyboard.Name = "gpKeyboard"
        Me.gpKeyboard.Size = New System.Drawing.Size(633, 363)
        Me.gpKeyboard.Style.BackColor = System.Drawing.Color.White
        Me.gpKeyboard.Style.BackColor2 = System.Drawing.Color.Gainsboro
        Me.gpKeyboard.Style.BackColorGradientAngle = 90
        Me.gpKeyboard.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.gpKeyboard.Style.BorderBottomWidth = 1
        Me.gpKeyboard.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
        Me.gpKeyboard.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.gpKeyboard.Style.BorderLeftWidth = 1
        Me.gpKeyboard.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.gpKeyboard.Style.BorderRightWidth = 1
        Me.gpKeyboard.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.gpKeyboard.Style.BorderTopWidth = 1
        Me.gpKeyboard.Style.CornerDiameter = 4
        Me.gpKeyboard.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.gpKeyboard.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedText
        Me.gpKeyboard.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.gpKeyboard.TabIndex = 120
        '
        'pnlRegistration
        '
        Me.pnlRegistration.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pnlRegistration.Controls.Add(Me.lblServer)
        Me.pnlRegistration.Controls.Add(Me.lblOSVerions)
        Me.pnlRegistration.Controls.Add(Me.txtSerialNumber)
        Me.pnlRegistration.Controls.Add(Me.Label17)
        Me.pnlRegistration.Controls.Add(Me.Label22)
        Me.pnlRegistration.Controls.Add(Me.txtemail)
        Me.pnlRegistration.Controls.Add(Me.Label23)
        Me.pnlRegistration.Controls.Add(Me.Label24)
        Me.pnlRegistration.Controls.Add(Me.txtContact)
        Me.pnlRegistration.Controls.Add(Me.Label25)
        Me.pnlRegistration.Controls.Add(Me.Label29)
        Me.pnlRegistration.Location = New System.Drawing.Point(292, 143)
        Me.pnlRegistration.Name = "pnlRegistration"
        Me.pnlRegistration.Size = New System.Drawing.Size(304, 134)
        Me.pnlRegistration.TabIndex = 161
        Me.pnlRegistration.Visible = False
        '
        'txtSerialNumber
        '
        Me.txtSerialNumber.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txtSerialNumber.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSerialNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSerialNumber.Location = New System.Drawing.Point(86, 10)
        Me.txtSerialNumber.Name = "txtSerialNumber"
        Me.txtSerialNumber.ReadOnly = True
        Me.txtSerialNumber.Size = New System.Drawing.Size(196, 23)
        Me.txtSerialNumber.TabIndex = 124
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Location = New System.Drawing.Point(95, 17)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(52, 13)
        Me.Label17.TabIndex = 130
        Me.Label17.Text = "SEE INIT"
        Me.Label17.Visible = False
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Location = New System.Drawing.Point(46, 68)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(34, 13)
        Me.Label22.TabIndex = 129
        Me.Label22.Text = "email:"
        '
        'txtemail
        '
        Me.txtemail.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txtemail.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtemail.Location = New System.Drawing.Point(86, 62)
        Me.txtemail.Name = "txtemail"
        Me.txtemail.ReadOnly = True
        Me.txtemail.Size = New System.Drawing.Size(196, 23)
        Me.txtemail.TabIndex = 126
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Location = New System.Drawing.Point(33, 41)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(47, 13)
        Me.Label23.TabIndex = 127
        Me.Label23.Text = "Contact:"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Location = New System.Drawing.Point(95, 67)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(52, 13)
        Me.Label24.TabIndex = 132
        Me.Label24.Text = "SEE INIT"
        Me.Label24.Visible = False
        '
        'txtContact
        '
        Me.txtContact.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txtContact.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtContact.Location = New System.Drawing.Point(86, 36)
        Me.txtContact.Name = "txtContact"
        Me.txtContact.ReadOnly = True
        Me.txtContact.Size = New System.Drawing.Size(196, 23)
        Me.txtContact.TabIndex = 125
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Location = New System.Drawing.Point(4, 16)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(76, 13)
        Me.Label25.TabIndex = 128
        Me.Label25.Text = "Serial Number:"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.Location = New System.Drawing.Point(95, 43)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(52, 13)
        Me.Label29.TabIndex = 131
        Me.Label29.Text = "SEE INIT"
        Me.Label29.Visible = False
        '
        'UiChkUseCategory
        '
        Me.UiChkUseCategory.AutoSize = True
        Me.UiChkUseCategory.BackColor = System.Drawing.Color.Transparent
        Me.UiChkUseCategory.Location = New System.Drawing.Point(298, 291)
        Me.UiChkUseCategory.Name = "UiChkUseCategory"
        Me.UiChkUseCategory.Size = New System.Drawing.Size(143, 17)
        Me.UiChkUseCategory.TabIndex = 157
        Me.UiChkUseCategory.Text = "Group reports by category"
        Me.UiChkUseCategory.Visible = False
        '
        'uiBtnOpenreportsFolder
        '
        Me.uiBtnOpenreportsFolder.Location = New System.Drawing.Point(292, 317)
        Me.uiBtnOpenreportsFolder.Name = "uiBtnOpenreportsFolder"
        Me.uiBtnOpenreportsFolder.Size = New System.Drawing.Size(143, 30)
        Me.uiBtnOpenreportsFolder.TabIndex = 159
        Me.uiBtnOpenreportsFolder.Text = "Open Reports Folder"
        Me.uiBtnOpenreportsFolder.UseVisualStyleBackColor = True
        Me.uiBtnOpenreportsFolder.Visible = False
        '
        'lnkClose
        '
        Me.lnkClose.AutoSize = True
        Me.lnkClose.BackColor = System.Drawing.Color.Transparent
        Me.lnkClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkClose.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.lnkClose.LinkColor = System.Drawing.Color.Gray
        Me.lnkClose.Location = New System.Drawing.Point(590, 9)
        Me.lnkClose.Name = "lnkClose"
        Me.lnkClose.Size = New System.Drawing.Size(33, 16)
        Me.lnkClose.TabIndex = 160
        Me.lnkClose.TabStop = True
        Me.lnkClose.Text = "  X  "
        Me.lnkClose.Visible = False
        '
        'uiBtnClose
        '
        Me.uiBtnClose.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnClose.Location = New System.Drawing.Point(505, 317)
        Me.uiBtnClose.Name = "uiBtnClose"
        Me.uiBtnClose.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnClose.TabIndex = 156
        Me.uiBtnClose.Text = "Close"
        Me.uiBtnClose.UseVisualStyleBackColor = True
        Me.uiBtnClose.Visible = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(566, 297)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(40, 49)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox2.TabIndex = 155
        Me.PictureBox2.TabStop = False
        Me.PictureBox2.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(3, 4)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(248, 353)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox1.TabIndex = 154
        Me.PictureBox1.TabStop = False
        '
        'Copyright
        '
        Me.Copyright.BackColor = System.Drawing.Color.Transparent
        Me.Copyright.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Copyright.Location = New System.Drawing.Point(295, 90)
        Me.Copyright.Name = "Copyright"
        Me.Copyright.Size = New System.Drawing.Size(320, 18)
        Me.Copyright.TabIndex = 2
        Me.Copyright.Text = "Copyright"
        '
        'Version
        '
        Me.Version.BackColor = System.Drawing.Color.Transparent
        Me.Version.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Version.Location = New System.Drawing.Point(295, 66)
        Me.Version.Name = "Version"
        Me.Version.Size = New System.Drawing.Size(320, 20)
        Me.Version.TabIndex = 1
        Me.Version.Text = "Version {0}"
        '
        'lblServer
        '
        Me.lblServer.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblServer.Location = New System.Drawing.Point(8, 114)
        Me.lblServer.Name = "lblServer"
        Me.lblServer.Size = New System.Drawing.Size(289, 12)
        Me.lblServer.TabIndex = 134
        Me.lblServer.Text = "Label1"
        '
        'lblOSVerions
        '
        Me.lblOSVerions.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblOSVerions.Location = New System.Drawing.Point(8, 95)
        Me.lblOSVerions.Name = "lblOSVerions"
        Me.lblOSVerions.Size = New System.Drawing.Size(289, 13)
        Me.lblOSVerions.TabIndex = 133
        Me.lblOSVerions.Text = "Label1"
        '
        'SplashScreen1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(633, 363)
        Me.ControlBox = False
        Me.Controls.Add(Me.gpKeyboard)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SplashScreen1"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.gpKeyboard.ResumeLayout(False)
        Me.gpKeyboard.PerformLayout()
        Me.pnlRegistration.ResumeLayout(False)
        Me.pnlRegistration.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents ApplicationTitle As System.Windows.Forms.Label
    Friend WithEvents gpKeyboard As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents Copyright As System.Windows.Forms.Label
    Friend WithEvents Version As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents uiBtnClose As System.Windows.Forms.Button
    Friend WithEvents UiChkUseCategory As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents uiBtnOpenreportsFolder As System.Windows.Forms.Button
    Friend WithEvents lnkClose As System.Windows.Forms.LinkLabel
    Friend WithEvents pnlRegistration As System.Windows.Forms.Panel
    Friend WithEvents txtSerialNumber As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txtemail As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txtContact As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents lblServer As System.Windows.Forms.Label
    Friend WithEvents lblOSVerions As System.Windows.Forms.Label

End Class
