<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAboutBox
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAboutBox))
        Me.OKButton = New System.Windows.Forms.Button()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblCopyright = New System.Windows.Forms.Label()
        Me.lblCompany = New System.Windows.Forms.Label()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.FontDialog1 = New System.Windows.Forms.FontDialog()
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.btnFontPickerLayout = New System.Windows.Forms.Button()
        Me.txtFontLayout = New System.Windows.Forms.TextBox()
        Me.btnFontPickerToolbar = New System.Windows.Forms.Button()
        Me.txtFontToolbar = New System.Windows.Forms.TextBox()
        Me.btnFontPickerTabPage = New System.Windows.Forms.Button()
        Me.txtFontTabPage = New System.Windows.Forms.TextBox()
        Me.chkLayoutFont = New System.Windows.Forms.CheckBox()
        Me.chkToolbarFont = New System.Windows.Forms.CheckBox()
        Me.chkTabPageFont = New System.Windows.Forms.CheckBox()
        Me.btnHelp = New System.Windows.Forms.Button()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OKButton
        '
        Me.OKButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OKButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OKButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.OKButton.Location = New System.Drawing.Point(425, 322)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(104, 32)
        Me.OKButton.TabIndex = 0
        Me.OKButton.Text = "&OK"
        '
        'lblVersion
        '
        Me.lblVersion.AutoSize = True
        Me.lblVersion.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblVersion.Location = New System.Drawing.Point(12, 116)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(42, 13)
        Me.lblVersion.TabIndex = 105
        Me.lblVersion.Text = "Version"
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitle.Location = New System.Drawing.Point(12, 90)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(146, 18)
        Me.lblTitle.TabIndex = 106
        Me.lblTitle.Text = "Application Title"
        '
        'lblCopyright
        '
        Me.lblCopyright.AutoSize = True
        Me.lblCopyright.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblCopyright.Location = New System.Drawing.Point(12, 135)
        Me.lblCopyright.Name = "lblCopyright"
        Me.lblCopyright.Size = New System.Drawing.Size(51, 13)
        Me.lblCopyright.TabIndex = 107
        Me.lblCopyright.Text = "Copyright"
        '
        'lblCompany
        '
        Me.lblCompany.AutoSize = True
        Me.lblCompany.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblCompany.Location = New System.Drawing.Point(12, 157)
        Me.lblCompany.Name = "lblCompany"
        Me.lblCompany.Size = New System.Drawing.Size(79, 13)
        Me.lblCompany.TabIndex = 108
        Me.lblCompany.Text = "CompanyName"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(14, 333)
        Me.LinkLabel1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(138, 13)
        Me.LinkLabel1.TabIndex = 110
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "www.AddonVendor.example"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(12, 9)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(531, 78)
        Me.PictureBox1.TabIndex = 112
        Me.PictureBox1.TabStop = False
        '
        'LinkLabel2
        '
        Me.LinkLabel2.AutoSize = True
        Me.LinkLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel2.Location = New System.Drawing.Point(12, 300)
        Me.LinkLabel2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(249, 17)
        Me.LinkLabel2.TabIndex = 117
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "For more cool ACT! add-ons click here"
        '
        'btnFontPickerLayout
        '
        Me.btnFontPickerLayout.AutoSize = True
        Me.btnFontPickerLayout.Enabled = False
        Me.btnFontPickerLayout.Location = New System.Drawing.Point(503, 144)
        Me.btnFontPickerLayout.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.btnFontPickerLayout.Name = "btnFontPickerLayout"
        Me.btnFontPickerLayout.Size = New System.Drawing.Size(26, 23)
        Me.btnFontPickerLayout.TabIndex = 119
        Me.btnFontPickerLayout.Text = "..."
        Me.btnFontPickerLayout.UseVisualStyleBackColor = True
        '
        'txtFontLayout
        '
        Me.txtFontLayout.Enabled = False
        Me.txtFontLayout.Location = New System.Drawing.Point(351, 145)
        Me.txtFontLayout.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.txtFontLayout.Name = "txtFontLayout"
        Me.txtFontLayout.ReadOnly = True
        Me.txtFontLayout.Size = New System.Drawing.Size(155, 20)
        Me.txtFontLayout.TabIndex = 118
        '
        'btnFontPickerToolbar
        '
        Me.btnFontPickerToolbar.AutoSize = True
        Me.btnFontPickerToolbar.Enabled = False
        Me.btnFontPickerToolbar.Location = New System.Drawing.Point(503, 182)
        Me.btnFontPickerToolbar.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.btnFontPickerToolbar.Name = "btnFontPickerToolbar"
        Me.btnFontPickerToolbar.Size = New System.Drawing.Size(26, 23)
        Me.btnFontPickerToolbar.TabIndex = 122
        Me.btnFontPickerToolbar.Text = "..."
        Me.btnFontPickerToolbar.UseVisualStyleBackColor = True
        '
        'txtFontToolbar
        '
        Me.txtFontToolbar.Enabled = False
        Me.txtFontToolbar.Location = New System.Drawing.Point(351, 183)
        Me.txtFontToolbar.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.txtFontToolbar.Name = "txtFontToolbar"
        Me.txtFontToolbar.ReadOnly = True
        Me.txtFontToolbar.Size = New System.Drawing.Size(155, 20)
        Me.txtFontToolbar.TabIndex = 121
        '
        'btnFontPickerTabPage
        '
        Me.btnFontPickerTabPage.AutoSize = True
        Me.btnFontPickerTabPage.Enabled = False
        Me.btnFontPickerTabPage.Location = New System.Drawing.Point(503, 220)
        Me.btnFontPickerTabPage.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.btnFontPickerTabPage.Name = "btnFontPickerTabPage"
        Me.btnFontPickerTabPage.Size = New System.Drawing.Size(26, 23)
        Me.btnFontPickerTabPage.TabIndex = 125
        Me.btnFontPickerTabPage.Text = "..."
        Me.btnFontPickerTabPage.UseVisualStyleBackColor = True
        '
        'txtFontTabPage
        '
        Me.txtFontTabPage.Enabled = False
        Me.txtFontTabPage.Location = New System.Drawing.Point(351, 221)
        Me.txtFontTabPage.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.txtFontTabPage.Name = "txtFontTabPage"
        Me.txtFontTabPage.ReadOnly = True
        Me.txtFontTabPage.Size = New System.Drawing.Size(155, 20)
        Me.txtFontTabPage.TabIndex = 124
        '
        'chkLayoutFont
        '
        Me.chkLayoutFont.AutoSize = True
        Me.chkLayoutFont.Location = New System.Drawing.Point(239, 150)
        Me.chkLayoutFont.Name = "chkLayoutFont"
        Me.chkLayoutFont.Size = New System.Drawing.Size(82, 17)
        Me.chkLayoutFont.TabIndex = 127
        Me.chkLayoutFont.Text = "Layout font:"
        Me.chkLayoutFont.UseVisualStyleBackColor = True
        '
        'chkToolbarFont
        '
        Me.chkToolbarFont.AutoSize = True
        Me.chkToolbarFont.Location = New System.Drawing.Point(239, 186)
        Me.chkToolbarFont.Name = "chkToolbarFont"
        Me.chkToolbarFont.Size = New System.Drawing.Size(86, 17)
        Me.chkToolbarFont.TabIndex = 128
        Me.chkToolbarFont.Text = "Toolbar font:"
        Me.chkToolbarFont.UseVisualStyleBackColor = True
        '
        'chkTabPageFont
        '
        Me.chkTabPageFont.AutoSize = True
        Me.chkTabPageFont.Location = New System.Drawing.Point(239, 223)
        Me.chkTabPageFont.Name = "chkTabPageFont"
        Me.chkTabPageFont.Size = New System.Drawing.Size(97, 17)
        Me.chkTabPageFont.TabIndex = 129
        Me.chkTabPageFont.Text = "Tab Page font:"
        Me.chkTabPageFont.UseVisualStyleBackColor = True
        '
        'btnHelp
        '
        Me.btnHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnHelp.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnHelp.Location = New System.Drawing.Point(304, 323)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(104, 32)
        Me.btnHelp.TabIndex = 130
        Me.btnHelp.Text = "Help"
        '
        'frmAboutBox
        '
        Me.AcceptButton = Me.OKButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.OKButton
        Me.ClientSize = New System.Drawing.Size(553, 373)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.chkTabPageFont)
        Me.Controls.Add(Me.chkToolbarFont)
        Me.Controls.Add(Me.chkLayoutFont)
        Me.Controls.Add(Me.btnFontPickerTabPage)
        Me.Controls.Add(Me.txtFontTabPage)
        Me.Controls.Add(Me.btnFontPickerToolbar)
        Me.Controls.Add(Me.txtFontToolbar)
        Me.Controls.Add(Me.btnFontPickerLayout)
        Me.Controls.Add(Me.txtFontLayout)
        Me.Controls.Add(Me.LinkLabel2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.lblCompany)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.lblCopyright)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.OKButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAboutBox"
        Me.Padding = New System.Windows.Forms.Padding(9, 9, 9, 9)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmAboutBox"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblCopyright As System.Windows.Forms.Label
    Friend WithEvents lblCompany As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents btnFontPickerLayout As System.Windows.Forms.Button
    Friend WithEvents txtFontLayout As System.Windows.Forms.TextBox
    Friend WithEvents btnFontPickerToolbar As System.Windows.Forms.Button
    Friend WithEvents txtFontToolbar As System.Windows.Forms.TextBox
    Friend WithEvents btnFontPickerTabPage As System.Windows.Forms.Button
    Friend WithEvents txtFontTabPage As System.Windows.Forms.TextBox
    Friend WithEvents chkLayoutFont As System.Windows.Forms.CheckBox
    Friend WithEvents chkToolbarFont As System.Windows.Forms.CheckBox
    Friend WithEvents chkTabPageFont As System.Windows.Forms.CheckBox
    Friend WithEvents btnHelp As System.Windows.Forms.Button

End Class
