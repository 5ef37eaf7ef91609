<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAboutAutomation
	Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAboutAutomation))
		Me.uiBtnCancel = New System.Windows.Forms.Button()
		Me.uiBtnOK = New System.Windows.Forms.Button()
		Me.uiBtnApply = New System.Windows.Forms.Button()
		Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
		Me.btnEmailAssist = New DevExpress.XtraEditors.DropDownButton()
		Me.btnEmailAuto = New DevExpress.XtraEditors.DropDownButton()
		Me.DropDownButton1 = New DevExpress.XtraEditors.DropDownButton()
		Me.DropDownButton2 = New DevExpress.XtraEditors.DropDownButton()
		Me.DropDownButton3 = New DevExpress.XtraEditors.DropDownButton()
		Me.DropDownButton4 = New DevExpress.XtraEditors.DropDownButton()
		Me.pnlBottonMaster.SuspendLayout()
		Me.SuspendLayout()
		'
		'pnlBottonMaster
		'
		Me.pnlBottonMaster.Controls.Add(Me.uiBtnCancel)
		Me.pnlBottonMaster.Controls.Add(Me.uiBtnOK)
		Me.pnlBottonMaster.Controls.Add(Me.uiBtnApply)
		Me.pnlBottonMaster.Controls.Add(Me.LinkLabel1)
		Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 571)
		Me.pnlBottonMaster.Size = New System.Drawing.Size(884, 55)
		'
		'uiBtnCancel
		'
		Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.uiBtnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
		Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.uiBtnCancel.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.uiBtnCancel.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.uiBtnCancel.Location = New System.Drawing.Point(756, 9)
		Me.uiBtnCancel.Name = "uiBtnCancel"
		Me.uiBtnCancel.Size = New System.Drawing.Size(115, 36)
		Me.uiBtnCancel.TabIndex = 159
		Me.uiBtnCancel.Text = "Cancel"
		Me.uiBtnCancel.UseVisualStyleBackColor = False
		'
		'uiBtnOK
		'
		Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.uiBtnOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
		Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
		Me.uiBtnOK.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.uiBtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.uiBtnOK.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.uiBtnOK.Location = New System.Drawing.Point(514, 9)
		Me.uiBtnOK.Name = "uiBtnOK"
		Me.uiBtnOK.Size = New System.Drawing.Size(115, 36)
		Me.uiBtnOK.TabIndex = 157
		Me.uiBtnOK.Text = "OK"
		Me.uiBtnOK.UseVisualStyleBackColor = False
		'
		'uiBtnApply
		'
		Me.uiBtnApply.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.uiBtnApply.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
		Me.uiBtnApply.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.uiBtnApply.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.uiBtnApply.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.uiBtnApply.Location = New System.Drawing.Point(635, 9)
		Me.uiBtnApply.Name = "uiBtnApply"
		Me.uiBtnApply.Size = New System.Drawing.Size(115, 36)
		Me.uiBtnApply.TabIndex = 158
		Me.uiBtnApply.Text = "Apply"
		Me.uiBtnApply.UseVisualStyleBackColor = False
		'
		'LinkLabel1
		'
		Me.LinkLabel1.AutoSize = True
		Me.LinkLabel1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.LinkLabel1.Location = New System.Drawing.Point(14, 21)
		Me.LinkLabel1.Name = "LinkLabel1"
		Me.LinkLabel1.Size = New System.Drawing.Size(126, 16)
		Me.LinkLabel1.TabIndex = 160
		Me.LinkLabel1.TabStop = True
		Me.LinkLabel1.Text = "www.crm-addon.example"
		'
		'btnEmailAssist
		'
		Me.btnEmailAssist.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
		Me.btnEmailAssist.ImageOptions.ImageIndex = 19
		Me.btnEmailAssist.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
		Me.btnEmailAssist.Location = New System.Drawing.Point(60, 53)
		Me.btnEmailAssist.LookAndFeel.UseDefaultLookAndFeel = False
		Me.btnEmailAssist.LookAndFeel.UseWindowsXPTheme = True
		Me.btnEmailAssist.Name = "btnEmailAssist"
		Me.btnEmailAssist.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
		Me.btnEmailAssist.Size = New System.Drawing.Size(226, 59)
		Me.btnEmailAssist.TabIndex = 244
		Me.btnEmailAssist.Text = "Email Assistant Incoming"
		'
		'btnEmailAuto
		'
		Me.btnEmailAuto.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
		Me.btnEmailAuto.ImageOptions.ImageIndex = 19
		Me.btnEmailAuto.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
		Me.btnEmailAuto.Location = New System.Drawing.Point(320, 53)
		Me.btnEmailAuto.LookAndFeel.UseDefaultLookAndFeel = False
		Me.btnEmailAuto.LookAndFeel.UseWindowsXPTheme = True
		Me.btnEmailAuto.Name = "btnEmailAuto"
		Me.btnEmailAuto.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
		Me.btnEmailAuto.Size = New System.Drawing.Size(226, 59)
		Me.btnEmailAuto.TabIndex = 245
		Me.btnEmailAuto.Text = "Email Automation Outgoing"
		'
		'DropDownButton1
		'
		Me.DropDownButton1.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
		Me.DropDownButton1.ImageOptions.ImageIndex = 19
		Me.DropDownButton1.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
		Me.DropDownButton1.Location = New System.Drawing.Point(60, 250)
		Me.DropDownButton1.LookAndFeel.UseDefaultLookAndFeel = False
		Me.DropDownButton1.LookAndFeel.UseWindowsXPTheme = True
		Me.DropDownButton1.Name = "DropDownButton1"
		Me.DropDownButton1.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
		Me.DropDownButton1.Size = New System.Drawing.Size(226, 59)
		Me.DropDownButton1.TabIndex = 246
		Me.DropDownButton1.Text = "Zappier"
		'
		'DropDownButton2
		'
		Me.DropDownButton2.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
		Me.DropDownButton2.ImageOptions.ImageIndex = 19
		Me.DropDownButton2.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
		Me.DropDownButton2.Location = New System.Drawing.Point(320, 250)
		Me.DropDownButton2.LookAndFeel.UseDefaultLookAndFeel = False
		Me.DropDownButton2.LookAndFeel.UseWindowsXPTheme = True
		Me.DropDownButton2.Name = "DropDownButton2"
		Me.DropDownButton2.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
		Me.DropDownButton2.Size = New System.Drawing.Size(226, 59)
		Me.DropDownButton2.TabIndex = 247
		Me.DropDownButton2.Text = "WordPress"
		'
		'DropDownButton3
		'
		Me.DropDownButton3.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
		Me.DropDownButton3.ImageOptions.ImageIndex = 19
		Me.DropDownButton3.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
		Me.DropDownButton3.Location = New System.Drawing.Point(60, 347)
		Me.DropDownButton3.LookAndFeel.UseDefaultLookAndFeel = False
		Me.DropDownButton3.LookAndFeel.UseWindowsXPTheme = True
		Me.DropDownButton3.Name = "DropDownButton3"
		Me.DropDownButton3.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
		Me.DropDownButton3.Size = New System.Drawing.Size(226, 59)
		Me.DropDownButton3.TabIndex = 248
		Me.DropDownButton3.Text = "Quickbooks"
		'
		'DropDownButton4
		'
		Me.DropDownButton4.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
		Me.DropDownButton4.ImageOptions.ImageIndex = 19
		Me.DropDownButton4.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
		Me.DropDownButton4.Location = New System.Drawing.Point(320, 347)
		Me.DropDownButton4.LookAndFeel.UseDefaultLookAndFeel = False
		Me.DropDownButton4.LookAndFeel.UseWindowsXPTheme = True
		Me.DropDownButton4.Name = "DropDownButton4"
		Me.DropDownButton4.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
		Me.DropDownButton4.Size = New System.Drawing.Size(226, 59)
		Me.DropDownButton4.TabIndex = 249
		Me.DropDownButton4.Text = "DocuSign"
		'
		'frmAboutAutomation
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(884, 626)
		Me.Controls.Add(Me.DropDownButton4)
		Me.Controls.Add(Me.DropDownButton3)
		Me.Controls.Add(Me.DropDownButton2)
		Me.Controls.Add(Me.DropDownButton1)
		Me.Controls.Add(Me.btnEmailAuto)
		Me.Controls.Add(Me.btnEmailAssist)
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Name = "frmAboutAutomation"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Impact Automation"
		Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
		Me.Controls.SetChildIndex(Me.btnEmailAssist, 0)
		Me.Controls.SetChildIndex(Me.btnEmailAuto, 0)
		Me.Controls.SetChildIndex(Me.DropDownButton1, 0)
		Me.Controls.SetChildIndex(Me.DropDownButton2, 0)
		Me.Controls.SetChildIndex(Me.DropDownButton3, 0)
		Me.Controls.SetChildIndex(Me.DropDownButton4, 0)
		Me.pnlBottonMaster.ResumeLayout(False)
		Me.pnlBottonMaster.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
    Friend WithEvents uiBtnCancel As System.Windows.Forms.Button
    Friend WithEvents uiBtnOK As System.Windows.Forms.Button
    Friend WithEvents uiBtnApply As System.Windows.Forms.Button
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents btnEmailAssist As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btnEmailAuto As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents DropDownButton1 As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents DropDownButton2 As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents DropDownButton3 As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents DropDownButton4 As DevExpress.XtraEditors.DropDownButton
End Class
