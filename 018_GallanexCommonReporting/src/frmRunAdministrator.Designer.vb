<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRunAdministrator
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
        Me.txtSMTPUserName = New System.Windows.Forms.TextBox()
        Me.txtEmailAddress = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtSMTPClient = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtSMTPPassword = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtEmailSubject = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtSMTPPasswordConfirm = New System.Windows.Forms.TextBox()
        Me.uibtnOK = New Janus.Windows.EditControls.UIButton()
        Me.uiBtnCancel = New Janus.Windows.EditControls.UIButton()
        Me.pnlAdminEmail = New DevExpress.XtraEditors.GroupControl()
        Me.uiBtnTestEmail = New Janus.Windows.EditControls.UIButton()
        Me.radEmailSendUsingSMTP = New System.Windows.Forms.RadioButton()
        Me.radEmailSendUsingOutlook = New System.Windows.Forms.RadioButton()
        Me.pnlEmailInfo = New System.Windows.Forms.Panel()
        Me.chkEnableSsl = New System.Windows.Forms.CheckBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtSMTPPort = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtFromAddress = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.chkCreateActivity = New System.Windows.Forms.CheckBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        CType(Me.pnlAdminEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAdminEmail.SuspendLayout()
        Me.pnlEmailInfo.SuspendLayout()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtSMTPUserName
        '
        Me.txtSMTPUserName.Location = New System.Drawing.Point(125, 132)
        Me.txtSMTPUserName.Name = "txtSMTPUserName"
        Me.txtSMTPUserName.Size = New System.Drawing.Size(172, 21)
        Me.txtSMTPUserName.TabIndex = 4
        '
        'txtEmailAddress
        '
        Me.txtEmailAddress.Location = New System.Drawing.Point(125, 6)
        Me.txtEmailAddress.Name = "txtEmailAddress"
        Me.txtEmailAddress.Size = New System.Drawing.Size(172, 21)
        Me.txtEmailAddress.TabIndex = 0
        Me.txtEmailAddress.Text = "Your@email.address"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(59, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 13)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "To email :"
        '
        'txtSMTPClient
        '
        Me.txtSMTPClient.Location = New System.Drawing.Point(125, 56)
        Me.txtSMTPClient.Name = "txtSMTPClient"
        Me.txtSMTPClient.Size = New System.Drawing.Size(172, 21)
        Me.txtSMTPClient.TabIndex = 2
        Me.txtSMTPClient.Text = "smtpout.secureserver.net"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(9, 60)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(96, 13)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "SMTP Client/Host :"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(13, 135)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(92, 13)
        Me.Label4.TabIndex = 19
        Me.Label4.Text = "SMTP UserName :"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(18, 158)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(89, 13)
        Me.Label5.TabIndex = 21
        Me.Label5.Text = "SMTP Password :"
        '
        'txtSMTPPassword
        '
        Me.txtSMTPPassword.Location = New System.Drawing.Point(125, 155)
        Me.txtSMTPPassword.Name = "txtSMTPPassword"
        Me.txtSMTPPassword.Size = New System.Drawing.Size(172, 21)
        Me.txtSMTPPassword.TabIndex = 5
        Me.txtSMTPPassword.UseSystemPasswordChar = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(33, 55)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(67, 13)
        Me.Label6.TabIndex = 23
        Me.Label6.Text = "EmailSubject"
        '
        'txtEmailSubject
        '
        Me.txtEmailSubject.Location = New System.Drawing.Point(120, 52)
        Me.txtEmailSubject.Name = "txtEmailSubject"
        Me.txtEmailSubject.Size = New System.Drawing.Size(276, 21)
        Me.txtEmailSubject.TabIndex = 6
        Me.txtEmailSubject.Text = "Impact Auto run error"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(3, 182)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(100, 13)
        Me.Label7.TabIndex = 25
        Me.Label7.Text = "Password Confirm :"
        '
        'txtSMTPPasswordConfirm
        '
        Me.txtSMTPPasswordConfirm.Location = New System.Drawing.Point(125, 179)
        Me.txtSMTPPasswordConfirm.Name = "txtSMTPPasswordConfirm"
        Me.txtSMTPPasswordConfirm.Size = New System.Drawing.Size(172, 21)
        Me.txtSMTPPasswordConfirm.TabIndex = 6
        Me.txtSMTPPasswordConfirm.UseSystemPasswordChar = True
        '
        'uibtnOK
        '
        Me.uibtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uibtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uibtnOK.Location = New System.Drawing.Point(236, 477)
        Me.uibtnOK.Name = "uibtnOK"
        Me.uibtnOK.Size = New System.Drawing.Size(100, 30)
        Me.uibtnOK.TabIndex = 2
        Me.uibtnOK.Text = "OK"
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.Location = New System.Drawing.Point(352, 477)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnCancel.TabIndex = 3
        Me.uiBtnCancel.Text = "Cancel"
        '
        'pnlAdminEmail
        '
        Me.pnlAdminEmail.Controls.Add(Me.uiBtnTestEmail)
        Me.pnlAdminEmail.Controls.Add(Me.radEmailSendUsingSMTP)
        Me.pnlAdminEmail.Controls.Add(Me.radEmailSendUsingOutlook)
        Me.pnlAdminEmail.Controls.Add(Me.pnlEmailInfo)
        Me.pnlAdminEmail.Location = New System.Drawing.Point(16, 21)
        Me.pnlAdminEmail.Name = "pnlAdminEmail"
        Me.pnlAdminEmail.Size = New System.Drawing.Size(440, 268)
        Me.pnlAdminEmail.TabIndex = 1
        Me.pnlAdminEmail.Text = "Sender Email Account"
        '
        'uiBtnTestEmail
        '
        Me.uiBtnTestEmail.Enabled = False
        Me.uiBtnTestEmail.Location = New System.Drawing.Point(19, 175)
        Me.uiBtnTestEmail.Name = "uiBtnTestEmail"
        Me.uiBtnTestEmail.Size = New System.Drawing.Size(95, 57)
        Me.uiBtnTestEmail.TabIndex = 32
        Me.uiBtnTestEmail.Text = "Send Test Email"
        '
        'radEmailSendUsingSMTP
        '
        Me.radEmailSendUsingSMTP.AutoSize = True
        Me.radEmailSendUsingSMTP.Checked = True
        Me.radEmailSendUsingSMTP.Location = New System.Drawing.Point(19, 66)
        Me.radEmailSendUsingSMTP.Name = "radEmailSendUsingSMTP"
        Me.radEmailSendUsingSMTP.Size = New System.Drawing.Size(106, 17)
        Me.radEmailSendUsingSMTP.TabIndex = 30
        Me.radEmailSendUsingSMTP.TabStop = True
        Me.radEmailSendUsingSMTP.Text = "Send using SMTP"
        Me.radEmailSendUsingSMTP.UseVisualStyleBackColor = True
        '
        'radEmailSendUsingOutlook
        '
        Me.radEmailSendUsingOutlook.AutoSize = True
        Me.radEmailSendUsingOutlook.Location = New System.Drawing.Point(19, 37)
        Me.radEmailSendUsingOutlook.Name = "radEmailSendUsingOutlook"
        Me.radEmailSendUsingOutlook.Size = New System.Drawing.Size(117, 17)
        Me.radEmailSendUsingOutlook.TabIndex = 29
        Me.radEmailSendUsingOutlook.Text = "Send using Outlook"
        Me.radEmailSendUsingOutlook.UseVisualStyleBackColor = True
        '
        'pnlEmailInfo
        '
        Me.pnlEmailInfo.Controls.Add(Me.chkEnableSsl)
        Me.pnlEmailInfo.Controls.Add(Me.Label13)
        Me.pnlEmailInfo.Controls.Add(Me.txtSMTPPort)
        Me.pnlEmailInfo.Controls.Add(Me.Label12)
        Me.pnlEmailInfo.Controls.Add(Me.Label1)
        Me.pnlEmailInfo.Controls.Add(Me.txtEmailAddress)
        Me.pnlEmailInfo.Controls.Add(Me.txtSMTPPassword)
        Me.pnlEmailInfo.Controls.Add(Me.txtSMTPUserName)
        Me.pnlEmailInfo.Controls.Add(Me.Label5)
        Me.pnlEmailInfo.Controls.Add(Me.txtFromAddress)
        Me.pnlEmailInfo.Controls.Add(Me.Label4)
        Me.pnlEmailInfo.Controls.Add(Me.Label2)
        Me.pnlEmailInfo.Controls.Add(Me.Label7)
        Me.pnlEmailInfo.Controls.Add(Me.txtSMTPClient)
        Me.pnlEmailInfo.Controls.Add(Me.Label3)
        Me.pnlEmailInfo.Controls.Add(Me.txtSMTPPasswordConfirm)
        Me.pnlEmailInfo.Location = New System.Drawing.Point(131, 58)
        Me.pnlEmailInfo.Name = "pnlEmailInfo"
        Me.pnlEmailInfo.Size = New System.Drawing.Size(303, 206)
        Me.pnlEmailInfo.TabIndex = 0
        '
        'chkEnableSsl
        '
        Me.chkEnableSsl.AutoSize = True
        Me.chkEnableSsl.Location = New System.Drawing.Point(125, 108)
        Me.chkEnableSsl.Name = "chkEnableSsl"
        Me.chkEnableSsl.Size = New System.Drawing.Size(78, 17)
        Me.chkEnableSsl.TabIndex = 30
        Me.chkEnableSsl.Text = "Enable SSL"
        Me.chkEnableSsl.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(199, 86)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(76, 13)
        Me.Label13.TabIndex = 29
        Me.Label13.Text = "try   80  or  25"
        '
        'txtSMTPPort
        '
        Me.txtSMTPPort.Location = New System.Drawing.Point(125, 81)
        Me.txtSMTPPort.Name = "txtSMTPPort"
        Me.txtSMTPPort.Size = New System.Drawing.Size(64, 21)
        Me.txtSMTPPort.TabIndex = 3
        Me.txtSMTPPort.Text = "80"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(84, 87)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(34, 13)
        Me.Label12.TabIndex = 27
        Me.Label12.Text = "Port :"
        '
        'txtFromAddress
        '
        Me.txtFromAddress.Location = New System.Drawing.Point(125, 29)
        Me.txtFromAddress.Name = "txtFromAddress"
        Me.txtFromAddress.Size = New System.Drawing.Size(172, 21)
        Me.txtFromAddress.TabIndex = 1
        Me.txtFromAddress.Text = "From@email.address"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(43, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 13)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "From email :"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(117, 76)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(233, 13)
        Me.Label9.TabIndex = 18
        Me.Label9.Text = "This subject line is used when there is an error."
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(33, 32)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(318, 13)
        Me.Label8.TabIndex = 28
        Me.Label8.Text = "This email address will also receive error notifications."
        '
        'GroupControl1
        '
        Me.GroupControl1.Controls.Add(Me.TextBox1)
        Me.GroupControl1.Controls.Add(Me.Label10)
        Me.GroupControl1.Controls.Add(Me.chkCreateActivity)
        Me.GroupControl1.Controls.Add(Me.txtEmailSubject)
        Me.GroupControl1.Controls.Add(Me.Label6)
        Me.GroupControl1.Controls.Add(Me.Label9)
        Me.GroupControl1.Controls.Add(Me.Label8)
        Me.GroupControl1.Location = New System.Drawing.Point(16, 298)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(440, 159)
        Me.GroupControl1.TabIndex = 18
        Me.GroupControl1.Text = "Error email reporting"
        '
        'chkCreateActivity
        '
        Me.chkCreateActivity.AutoSize = True
        Me.chkCreateActivity.Enabled = False
        Me.chkCreateActivity.Location = New System.Drawing.Point(120, 114)
        Me.chkCreateActivity.Name = "chkCreateActivity"
        Me.chkCreateActivity.Size = New System.Drawing.Size(154, 17)
        Me.chkCreateActivity.TabIndex = 31
        Me.chkCreateActivity.Text = "Create an activity on error"
        Me.chkCreateActivity.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.Enabled = False
        Me.TextBox1.Location = New System.Drawing.Point(120, 133)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(276, 21)
        Me.TextBox1.TabIndex = 32
        Me.TextBox1.Text = "Error sending"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Enabled = False
        Me.Label10.Location = New System.Drawing.Point(33, 136)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(56, 13)
        Me.Label10.TabIndex = 33
        Me.Label10.Text = "Regarding"
        '
        'frmRunAdministrator
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(466, 519)
        Me.Controls.Add(Me.GroupControl1)
        Me.Controls.Add(Me.pnlAdminEmail)
        Me.Controls.Add(Me.uiBtnCancel)
        Me.Controls.Add(Me.uibtnOK)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRunAdministrator"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sender Email"
        CType(Me.pnlAdminEmail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAdminEmail.ResumeLayout(False)
        Me.pnlAdminEmail.PerformLayout()
        Me.pnlEmailInfo.ResumeLayout(False)
        Me.pnlEmailInfo.PerformLayout()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        Me.GroupControl1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtSMTPUserName As System.Windows.Forms.TextBox
    Friend WithEvents txtEmailAddress As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtSMTPClient As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtSMTPPassword As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtEmailSubject As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtSMTPPasswordConfirm As System.Windows.Forms.TextBox
    Friend WithEvents uibtnOK As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnCancel As Janus.Windows.EditControls.UIButton
    Friend WithEvents pnlAdminEmail As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtFromAddress As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents radEmailSendUsingSMTP As System.Windows.Forms.RadioButton
    Friend WithEvents radEmailSendUsingOutlook As System.Windows.Forms.RadioButton
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents pnlEmailInfo As System.Windows.Forms.Panel
    Friend WithEvents uiBtnTestEmail As Janus.Windows.EditControls.UIButton
    Friend WithEvents txtSMTPPort As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents chkEnableSsl As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents chkCreateActivity As System.Windows.Forms.CheckBox
End Class
