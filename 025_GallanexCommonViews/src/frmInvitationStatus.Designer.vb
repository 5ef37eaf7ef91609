<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInvitationStatus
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInvitationStatus))
        Me.ImageListAppointments = New System.Windows.Forms.ImageList(Me.components)
        Me.uibtnSendEmail = New System.Windows.Forms.Button
        Me.uibtnClose = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.chkShowAllUsers = New DevExpress.XtraEditors.CheckEdit
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.UsrInvitationStatus1 = New Gallanex.Common.Classes.usrAppointmentInvitationStatus
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageListAppointments
        '
        Me.ImageListAppointments.ImageStream = CType(resources.GetObject("ImageListAppointments.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListAppointments.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ImageListAppointments.Images.SetKeyName(0, "Green")
        Me.ImageListAppointments.Images.SetKeyName(1, "Yellow")
        Me.ImageListAppointments.Images.SetKeyName(2, "RedFlag")
        Me.ImageListAppointments.Images.SetKeyName(3, "Red")
        '
        'uibtnSendEmail
        '
        Me.uibtnSendEmail.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uibtnSendEmail.Enabled = False
        Me.uibtnSendEmail.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uibtnSendEmail.Location = New System.Drawing.Point(193, 11)
        Me.uibtnSendEmail.Name = "uibtnSendEmail"
        Me.uibtnSendEmail.Size = New System.Drawing.Size(100, 30)
        Me.uibtnSendEmail.TabIndex = 17
        Me.uibtnSendEmail.Text = "Send Email"
        Me.uibtnSendEmail.UseVisualStyleBackColor = True
        Me.uibtnSendEmail.Visible = False
        '
        'uibtnClose
        '
        Me.uibtnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uibtnClose.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uibtnClose.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uibtnClose.Location = New System.Drawing.Point(312, 11)
        Me.uibtnClose.Name = "uibtnClose"
        Me.uibtnClose.Size = New System.Drawing.Size(100, 30)
        Me.uibtnClose.TabIndex = 12
        Me.uibtnClose.Text = "Close"
        Me.uibtnClose.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.chkShowAllUsers)
        Me.Panel1.Controls.Add(Me.uibtnClose)
        Me.Panel1.Controls.Add(Me.uibtnSendEmail)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 396)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(424, 51)
        Me.Panel1.TabIndex = 21
        '
        'chkShowAllUsers
        '
        Me.chkShowAllUsers.AutoSize = True
        Me.chkShowAllUsers.Location = New System.Drawing.Point(24, 22)
        Me.chkShowAllUsers.Name = "chkShowAllUsers"
        Me.chkShowAllUsers.Size = New System.Drawing.Size(94, 17)
        Me.chkShowAllUsers.TabIndex = 18
        Me.chkShowAllUsers.Text = "Show all users"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.UsrInvitationStatus1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(424, 396)
        Me.Panel2.TabIndex = 22
        '
        'UsrInvitationStatus1
        '
        Me.UsrInvitationStatus1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UsrInvitationStatus1.Location = New System.Drawing.Point(0, 0)
        Me.UsrInvitationStatus1.Name = "UsrInvitationStatus1"
        Me.UsrInvitationStatus1.Size = New System.Drawing.Size(424, 396)
        Me.UsrInvitationStatus1.TabIndex = 22
        '
        'frmInvitationStatus
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(424, 447)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmInvitationStatus"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Invitation Status"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uibtnSendEmail As System.Windows.Forms.Button
    Friend WithEvents uibtnClose As System.Windows.Forms.Button
    Friend WithEvents ImageListAppointments As System.Windows.Forms.ImageList
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As Gallanex.Common.Classes.usrAppointmentInvitationStatus
    Friend WithEvents UsrInvitationStatus1 As Gallanex.Common.Classes.usrAppointmentInvitationStatus
    Friend WithEvents chkShowAllUsers As DevExpress.XtraEditors.CheckEdit
End Class
