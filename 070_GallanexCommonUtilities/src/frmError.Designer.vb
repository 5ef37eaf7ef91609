<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmError
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing AndAlso components IsNot Nothing Then
			components.Dispose()
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	Friend WithEvents uiBtnClose As System.Windows.Forms.Button
	Friend WithEvents uiBtnDebug As System.Windows.Forms.Button
	Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents UiButton2 As System.Windows.Forms.Button
	Friend WithEvents uiBtnSendEmail As System.Windows.Forms.Button
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents txtRoutine As System.Windows.Forms.TextBox
	Friend WithEvents txtTarget As System.Windows.Forms.TextBox
	Friend WithEvents txtMessage As System.Windows.Forms.TextBox
	Friend WithEvents txtSource As System.Windows.Forms.TextBox
	Friend WithEvents txtType As System.Windows.Forms.TextBox
	Friend WithEvents Label6 As System.Windows.Forms.Label
	Friend WithEvents Panel1 As System.Windows.Forms.Panel
	Friend WithEvents pnlError As System.Windows.Forms.Panel
	Friend WithEvents Label9 As System.Windows.Forms.Label
	Friend WithEvents Label8 As System.Windows.Forms.Label
	Friend WithEvents txtContactPhome As System.Windows.Forms.TextBox
	Friend WithEvents txtContactEmail As System.Windows.Forms.TextBox
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
	Friend WithEvents Label14 As System.Windows.Forms.Label
	Friend WithEvents pnlDetails As System.Windows.Forms.Panel
	Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
	Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
	Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
	Friend WithEvents Label15 As System.Windows.Forms.Label
	Friend WithEvents txtMessage2 As System.Windows.Forms.TextBox
	Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
	Friend WithEvents uiBtnExit As System.Windows.Forms.Button
	Friend WithEvents Label5 As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmError))
		Me.uiBtnClose = New System.Windows.Forms.Button
		Me.uiBtnDebug = New System.Windows.Forms.Button
		Me.TextBox1 = New System.Windows.Forms.TextBox
		Me.UiButton2 = New System.Windows.Forms.Button
		Me.uiBtnSendEmail = New System.Windows.Forms.Button
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label5 = New System.Windows.Forms.Label
		Me.txtRoutine = New System.Windows.Forms.TextBox
		Me.txtTarget = New System.Windows.Forms.TextBox
		Me.txtMessage = New System.Windows.Forms.TextBox
		Me.txtSource = New System.Windows.Forms.TextBox
		Me.txtType = New System.Windows.Forms.TextBox
		Me.Label6 = New System.Windows.Forms.Label
		Me.Panel1 = New System.Windows.Forms.Panel
		Me.pnlError = New System.Windows.Forms.Panel
		Me.txtMessage2 = New System.Windows.Forms.TextBox
		Me.PictureBox2 = New System.Windows.Forms.PictureBox
		Me.Label15 = New System.Windows.Forms.Label
		Me.Label9 = New System.Windows.Forms.Label
		Me.Label8 = New System.Windows.Forms.Label
		Me.txtContactPhome = New System.Windows.Forms.TextBox
		Me.txtContactEmail = New System.Windows.Forms.TextBox
		Me.Label3 = New System.Windows.Forms.Label
		Me.RichTextBox1 = New System.Windows.Forms.RichTextBox
		Me.Label14 = New System.Windows.Forms.Label
		Me.pnlDetails = New System.Windows.Forms.Panel
		Me.TabControl1 = New System.Windows.Forms.TabControl
		Me.TabPage1 = New System.Windows.Forms.TabPage
		Me.TabPage2 = New System.Windows.Forms.TabPage
		Me.uiBtnExit = New System.Windows.Forms.Button
		Me.pnlError.SuspendLayout()
		CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.pnlDetails.SuspendLayout()
		Me.TabControl1.SuspendLayout()
		Me.TabPage1.SuspendLayout()
		Me.TabPage2.SuspendLayout()
		Me.SuspendLayout()
		'
		'uiBtnClose
		'
		Me.uiBtnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.uiBtnClose.BackColor = System.Drawing.SystemColors.Control
		Me.uiBtnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.uiBtnClose.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.uiBtnClose.Location = New System.Drawing.Point(501, 493)
		Me.uiBtnClose.Name = "uiBtnClose"
		Me.uiBtnClose.Size = New System.Drawing.Size(125, 31)
		Me.uiBtnClose.TabIndex = 5
		Me.uiBtnClose.Text = "&Close"
		Me.uiBtnClose.UseVisualStyleBackColor = True
		'
		'uiBtnDebug
		'
		Me.uiBtnDebug.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.uiBtnDebug.BackColor = System.Drawing.Color.Silver
		Me.uiBtnDebug.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.uiBtnDebug.Location = New System.Drawing.Point(370, 492)
		Me.uiBtnDebug.Name = "uiBtnDebug"
		Me.uiBtnDebug.Size = New System.Drawing.Size(125, 31)
		Me.uiBtnDebug.TabIndex = 6
		Me.uiBtnDebug.Text = "&Debug"
		Me.uiBtnDebug.UseVisualStyleBackColor = True
		Me.uiBtnDebug.Visible = False
		'
		'TextBox1
		'
		Me.TextBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.TextBox1.BackColor = System.Drawing.Color.White
		Me.TextBox1.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.TextBox1.Location = New System.Drawing.Point(10, 236)
		Me.TextBox1.Multiline = True
		Me.TextBox1.Name = "TextBox1"
		Me.TextBox1.ReadOnly = True
		Me.TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.TextBox1.Size = New System.Drawing.Size(512, 187)
		Me.TextBox1.TabIndex = 7
		Me.TextBox1.Text = "TextBox1"
		'
		'UiButton2
		'
		Me.UiButton2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.UiButton2.BackColor = System.Drawing.SystemColors.Control
		Me.UiButton2.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.UiButton2.Location = New System.Drawing.Point(197, 492)
		Me.UiButton2.Name = "UiButton2"
		Me.UiButton2.Size = New System.Drawing.Size(116, 30)
		Me.UiButton2.TabIndex = 10
		Me.UiButton2.Text = "Copy to Clipboard"
		Me.UiButton2.UseVisualStyleBackColor = True
		'
		'uiBtnSendEmail
		'
		Me.uiBtnSendEmail.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.uiBtnSendEmail.BackColor = System.Drawing.SystemColors.Control
		Me.uiBtnSendEmail.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.uiBtnSendEmail.Location = New System.Drawing.Point(367, 387)
		Me.uiBtnSendEmail.Name = "uiBtnSendEmail"
		Me.uiBtnSendEmail.Size = New System.Drawing.Size(106, 31)
		Me.uiBtnSendEmail.TabIndex = 13
		Me.uiBtnSendEmail.Text = "&Send Email"
		Me.uiBtnSendEmail.UseVisualStyleBackColor = True
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.Location = New System.Drawing.Point(19, 216)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(44, 13)
		Me.Label2.TabIndex = 18
		Me.Label2.Text = "Source:"
		'
		'Label5
		'
		Me.Label5.AutoSize = True
		Me.Label5.Location = New System.Drawing.Point(22, 196)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(41, 13)
		Me.Label5.TabIndex = 20
		Me.Label5.Text = "Target:"
		'
		'txtRoutine
		'
		Me.txtRoutine.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtRoutine.BackColor = System.Drawing.Color.White
		Me.txtRoutine.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtRoutine.Location = New System.Drawing.Point(10, 17)
		Me.txtRoutine.Name = "txtRoutine"
		Me.txtRoutine.ReadOnly = True
		Me.txtRoutine.Size = New System.Drawing.Size(509, 21)
		Me.txtRoutine.TabIndex = 21
		Me.txtRoutine.Text = "txtRoutine"
		'
		'txtTarget
		'
		Me.txtTarget.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtTarget.BackColor = System.Drawing.Color.White
		Me.txtTarget.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtTarget.Location = New System.Drawing.Point(62, 191)
		Me.txtTarget.Name = "txtTarget"
		Me.txtTarget.ReadOnly = True
		Me.txtTarget.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.txtTarget.Size = New System.Drawing.Size(460, 21)
		Me.txtTarget.TabIndex = 22
		Me.txtTarget.Text = "txtTarget"
		'
		'txtMessage
		'
		Me.txtMessage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtMessage.BackColor = System.Drawing.Color.White
		Me.txtMessage.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtMessage.Location = New System.Drawing.Point(10, 50)
		Me.txtMessage.Multiline = True
		Me.txtMessage.Name = "txtMessage"
		Me.txtMessage.ReadOnly = True
		Me.txtMessage.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.txtMessage.Size = New System.Drawing.Size(512, 116)
		Me.txtMessage.TabIndex = 23
		Me.txtMessage.Text = "txtMessage"
		'
		'txtSource
		'
		Me.txtSource.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtSource.BackColor = System.Drawing.Color.White
		Me.txtSource.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtSource.Location = New System.Drawing.Point(62, 213)
		Me.txtSource.Name = "txtSource"
		Me.txtSource.ReadOnly = True
		Me.txtSource.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.txtSource.Size = New System.Drawing.Size(460, 21)
		Me.txtSource.TabIndex = 24
		Me.txtSource.Text = "txtSource"
		'
		'txtType
		'
		Me.txtType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtType.BackColor = System.Drawing.Color.White
		Me.txtType.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtType.Location = New System.Drawing.Point(62, 170)
		Me.txtType.Name = "txtType"
		Me.txtType.ReadOnly = True
		Me.txtType.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.txtType.Size = New System.Drawing.Size(460, 21)
		Me.txtType.TabIndex = 26
		Me.txtType.Text = "txtType"
		'
		'Label6
		'
		Me.Label6.AutoSize = True
		Me.Label6.Location = New System.Drawing.Point(29, 175)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(34, 13)
		Me.Label6.TabIndex = 25
		Me.Label6.Text = "Type:"
		'
		'Panel1
		'
		Me.Panel1.BackColor = System.Drawing.SystemColors.InactiveCaption
		Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
		Me.Panel1.Location = New System.Drawing.Point(0, 0)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(78, 530)
		Me.Panel1.TabIndex = 28
		'
		'pnlError
		'
		Me.pnlError.BackColor = System.Drawing.Color.White
		Me.pnlError.Controls.Add(Me.uiBtnSendEmail)
		Me.pnlError.Controls.Add(Me.txtMessage2)
		Me.pnlError.Controls.Add(Me.PictureBox2)
		Me.pnlError.Controls.Add(Me.Label15)
		Me.pnlError.Controls.Add(Me.Label9)
		Me.pnlError.Controls.Add(Me.Label8)
		Me.pnlError.Controls.Add(Me.txtContactPhome)
		Me.pnlError.Controls.Add(Me.txtContactEmail)
		Me.pnlError.Controls.Add(Me.Label3)
		Me.pnlError.Controls.Add(Me.RichTextBox1)
		Me.pnlError.Controls.Add(Me.Label14)
		Me.pnlError.Dock = System.Windows.Forms.DockStyle.Fill
		Me.pnlError.Location = New System.Drawing.Point(3, 3)
		Me.pnlError.Name = "pnlError"
		Me.pnlError.Size = New System.Drawing.Size(532, 432)
		Me.pnlError.TabIndex = 29
		'
		'txtMessage2
		'
		Me.txtMessage2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtMessage2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me.txtMessage2.Font = New System.Drawing.Font("Verdana", 8.25!)
		Me.txtMessage2.Location = New System.Drawing.Point(17, 84)
		Me.txtMessage2.Multiline = True
		Me.txtMessage2.Name = "txtMessage2"
		Me.txtMessage2.ReadOnly = True
		Me.txtMessage2.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.txtMessage2.Size = New System.Drawing.Size(494, 95)
		Me.txtMessage2.TabIndex = 26
		Me.txtMessage2.Text = "txtMessage2"
		'
		'PictureBox2
		'
		Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
		Me.PictureBox2.Location = New System.Drawing.Point(18, 18)
		Me.PictureBox2.Name = "PictureBox2"
		Me.PictureBox2.Size = New System.Drawing.Size(54, 51)
		Me.PictureBox2.TabIndex = 25
		Me.PictureBox2.TabStop = False
		'
		'Label15
		'
		Me.Label15.Font = New System.Drawing.Font("Verdana", 9.75!)
		Me.Label15.ForeColor = System.Drawing.Color.Maroon
		Me.Label15.Location = New System.Drawing.Point(93, 12)
		Me.Label15.Name = "Label15"
		Me.Label15.Size = New System.Drawing.Size(409, 69)
		Me.Label15.TabIndex = 24
		Me.Label15.Text = resources.GetString("Label15.Text")
		'
		'Label9
		'
		Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.Label9.BackColor = System.Drawing.Color.Transparent
		Me.Label9.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label9.Location = New System.Drawing.Point(7, 402)
		Me.Label9.Name = "Label9"
		Me.Label9.Size = New System.Drawing.Size(96, 18)
		Me.Label9.TabIndex = 23
		Me.Label9.Text = "Contact Phone:"
		'
		'Label8
		'
		Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.Label8.BackColor = System.Drawing.Color.Transparent
		Me.Label8.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label8.Location = New System.Drawing.Point(7, 379)
		Me.Label8.Name = "Label8"
		Me.Label8.Size = New System.Drawing.Size(93, 18)
		Me.Label8.TabIndex = 22
		Me.Label8.Text = "Contact Email:"
		'
		'txtContactPhome
		'
		Me.txtContactPhome.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.txtContactPhome.Location = New System.Drawing.Point(106, 398)
		Me.txtContactPhome.Name = "txtContactPhome"
		Me.txtContactPhome.Size = New System.Drawing.Size(197, 20)
		Me.txtContactPhome.TabIndex = 21
		'
		'txtContactEmail
		'
		Me.txtContactEmail.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.txtContactEmail.Location = New System.Drawing.Point(106, 373)
		Me.txtContactEmail.Name = "txtContactEmail"
		Me.txtContactEmail.Size = New System.Drawing.Size(197, 20)
		Me.txtContactEmail.TabIndex = 20
		'
		'Label3
		'
		Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.Label3.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.Location = New System.Drawing.Point(18, 323)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(486, 44)
		Me.Label3.TabIndex = 19
		Me.Label3.Text = resources.GetString("Label3.Text")
		'
		'RichTextBox1
		'
		Me.RichTextBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.RichTextBox1.Location = New System.Drawing.Point(18, 253)
		Me.RichTextBox1.Name = "RichTextBox1"
		Me.RichTextBox1.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.ForcedVertical
		Me.RichTextBox1.Size = New System.Drawing.Size(491, 65)
		Me.RichTextBox1.TabIndex = 17
		Me.RichTextBox1.Text = ""
		'
		'Label14
		'
		Me.Label14.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label14.Location = New System.Drawing.Point(15, 201)
		Me.Label14.Name = "Label14"
		Me.Label14.Size = New System.Drawing.Size(496, 46)
		Me.Label14.TabIndex = 13
		Me.Label14.Text = "What task were you doing just before the error occurred? Please provide a descript" & _
			"ion. If you have steps that can be used to reproduce the problem, please provide" & _
			" these steps:"
		'
		'pnlDetails
		'
		Me.pnlDetails.BackColor = System.Drawing.Color.White
		Me.pnlDetails.Controls.Add(Me.txtType)
		Me.pnlDetails.Controls.Add(Me.TextBox1)
		Me.pnlDetails.Controls.Add(Me.Label6)
		Me.pnlDetails.Controls.Add(Me.txtSource)
		Me.pnlDetails.Controls.Add(Me.Label2)
		Me.pnlDetails.Controls.Add(Me.txtMessage)
		Me.pnlDetails.Controls.Add(Me.Label5)
		Me.pnlDetails.Controls.Add(Me.txtTarget)
		Me.pnlDetails.Controls.Add(Me.txtRoutine)
		Me.pnlDetails.Dock = System.Windows.Forms.DockStyle.Fill
		Me.pnlDetails.Location = New System.Drawing.Point(3, 3)
		Me.pnlDetails.Name = "pnlDetails"
		Me.pnlDetails.Size = New System.Drawing.Size(532, 432)
		Me.pnlDetails.TabIndex = 30
		'
		'TabControl1
		'
		Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.TabControl1.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
		Me.TabControl1.Controls.Add(Me.TabPage1)
		Me.TabControl1.Controls.Add(Me.TabPage2)
		Me.TabControl1.Location = New System.Drawing.Point(84, 9)
		Me.TabControl1.Name = "TabControl1"
		Me.TabControl1.SelectedIndex = 0
		Me.TabControl1.Size = New System.Drawing.Size(546, 467)
		Me.TabControl1.TabIndex = 31
		'
		'TabPage1
		'
		Me.TabPage1.Controls.Add(Me.pnlError)
		Me.TabPage1.Location = New System.Drawing.Point(4, 25)
		Me.TabPage1.Name = "TabPage1"
		Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
		Me.TabPage1.Size = New System.Drawing.Size(538, 438)
		Me.TabPage1.TabIndex = 0
		Me.TabPage1.Text = "Error Message"
		Me.TabPage1.UseVisualStyleBackColor = True
		'
		'TabPage2
		'
		Me.TabPage2.Controls.Add(Me.pnlDetails)
		Me.TabPage2.Location = New System.Drawing.Point(4, 25)
		Me.TabPage2.Name = "TabPage2"
		Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
		Me.TabPage2.Size = New System.Drawing.Size(538, 438)
		Me.TabPage2.TabIndex = 1
		Me.TabPage2.Text = "Error Details"
		Me.TabPage2.UseVisualStyleBackColor = True
		'
		'uiBtnExit
		'
		Me.uiBtnExit.BackColor = System.Drawing.SystemColors.Control
		Me.uiBtnExit.DialogResult = System.Windows.Forms.DialogResult.OK
		Me.uiBtnExit.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.uiBtnExit.Location = New System.Drawing.Point(89, 492)
		Me.uiBtnExit.Name = "uiBtnExit"
		Me.uiBtnExit.Size = New System.Drawing.Size(102, 31)
		Me.uiBtnExit.TabIndex = 45
		Me.uiBtnExit.Text = "Exit Application"
		Me.uiBtnExit.UseVisualStyleBackColor = True
		'
		'frmError
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(639, 530)
		Me.Controls.Add(Me.UiButton2)
		Me.Controls.Add(Me.uiBtnExit)
		Me.Controls.Add(Me.TabControl1)
		Me.Controls.Add(Me.Panel1)
		Me.Controls.Add(Me.uiBtnDebug)
		Me.Controls.Add(Me.uiBtnClose)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmError"
		Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Unanticipated Anomaly "
		Me.TopMost = True
		Me.pnlError.ResumeLayout(False)
		Me.pnlError.PerformLayout()
		CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
		Me.pnlDetails.ResumeLayout(False)
		Me.pnlDetails.PerformLayout()
		Me.TabControl1.ResumeLayout(False)
		Me.TabPage1.ResumeLayout(False)
		Me.TabPage2.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub

End Class
