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
		Me.lblTitle = New System.Windows.Forms.Label
		Me.LogoPictureBox = New System.Windows.Forms.PictureBox
		Me.lblCompany = New System.Windows.Forms.Label
		Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
		Me.lblCopyright = New System.Windows.Forms.Label
		Me.lblVersion = New System.Windows.Forms.Label
		Me.OKButton = New System.Windows.Forms.Button
		Me.Label1 = New System.Windows.Forms.Label
		CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'lblTitle
		'
		Me.lblTitle.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblTitle.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.lblTitle.Location = New System.Drawing.Point(20, 125)
		Me.lblTitle.Name = "lblTitle"
		Me.lblTitle.Size = New System.Drawing.Size(557, 21)
		Me.lblTitle.TabIndex = 113
		Me.lblTitle.Text = "Application Title"
		'
		'LogoPictureBox
		'
		Me.LogoPictureBox.Image = CType(resources.GetObject("LogoPictureBox.Image"), System.Drawing.Image)
		Me.LogoPictureBox.Location = New System.Drawing.Point(12, 12)
		Me.LogoPictureBox.Name = "LogoPictureBox"
		Me.LogoPictureBox.Size = New System.Drawing.Size(510, 87)
		Me.LogoPictureBox.TabIndex = 111
		Me.LogoPictureBox.TabStop = False
		'
		'lblCompany
		'
		Me.lblCompany.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblCompany.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.lblCompany.Location = New System.Drawing.Point(20, 214)
		Me.lblCompany.Name = "lblCompany"
		Me.lblCompany.Size = New System.Drawing.Size(414, 21)
		Me.lblCompany.TabIndex = 115
		Me.lblCompany.Text = "CompanyName"
		'
		'LinkLabel1
		'
		Me.LinkLabel1.AutoSize = True
		Me.LinkLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.LinkLabel1.Location = New System.Drawing.Point(49, 389)
		Me.LinkLabel1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me.LinkLabel1.Name = "LinkLabel1"
		Me.LinkLabel1.Size = New System.Drawing.Size(274, 25)
		Me.LinkLabel1.TabIndex = 116
		Me.LinkLabel1.TabStop = True
		Me.LinkLabel1.Text = "www.addonvendor.example"
		'
		'lblCopyright
		'
		Me.lblCopyright.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblCopyright.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.lblCopyright.Location = New System.Drawing.Point(20, 186)
		Me.lblCopyright.Name = "lblCopyright"
		Me.lblCopyright.Size = New System.Drawing.Size(414, 21)
		Me.lblCopyright.TabIndex = 114
		Me.lblCopyright.Text = "Copyright"
		'
		'lblVersion
		'
		Me.lblVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblVersion.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.lblVersion.Location = New System.Drawing.Point(20, 159)
		Me.lblVersion.Name = "lblVersion"
		Me.lblVersion.Size = New System.Drawing.Size(414, 21)
		Me.lblVersion.TabIndex = 112
		Me.lblVersion.Text = "Version"
		'
		'OKButton
		'
		Me.OKButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.OKButton.BackColor = System.Drawing.SystemColors.Control
		Me.OKButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.OKButton.Location = New System.Drawing.Point(395, 383)
		Me.OKButton.Name = "OKButton"
		Me.OKButton.Size = New System.Drawing.Size(117, 30)
		Me.OKButton.TabIndex = 117
		Me.OKButton.Text = "&Close"
		Me.OKButton.UseVisualStyleBackColor = False
		'
		'Label1
		'
		Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.Label1.Location = New System.Drawing.Point(20, 293)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(445, 49)
		Me.Label1.TabIndex = 118
		Me.Label1.Text = "This add-on disables the ""Print"" functions for all users except Administrators an" & _
			"d Managers."
		'
		'frmAboutBox
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.White
		Me.ClientSize = New System.Drawing.Size(541, 440)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.OKButton)
		Me.Controls.Add(Me.lblTitle)
		Me.Controls.Add(Me.LogoPictureBox)
		Me.Controls.Add(Me.lblCompany)
		Me.Controls.Add(Me.LinkLabel1)
		Me.Controls.Add(Me.lblCopyright)
		Me.Controls.Add(Me.lblVersion)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmAboutBox"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "frmAboutBox"
		CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents lblTitle As System.Windows.Forms.Label
	Friend WithEvents LogoPictureBox As System.Windows.Forms.PictureBox
	Friend WithEvents lblCompany As System.Windows.Forms.Label
	Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
	Friend WithEvents lblCopyright As System.Windows.Forms.Label
	Friend WithEvents lblVersion As System.Windows.Forms.Label
	Friend WithEvents OKButton As System.Windows.Forms.Button
	Friend WithEvents Label1 As System.Windows.Forms.Label

End Class
