<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmPhoneTextMessage
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.lblContact = New System.Windows.Forms.Label()
        Me.lblTo = New System.Windows.Forms.Label()
        Me.txtPhone = New System.Windows.Forms.TextBox()
        Me.txtMessage = New System.Windows.Forms.TextBox()
        Me.lblCount = New System.Windows.Forms.Label()
        Me.btnSend = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.lblContact.Location = New System.Drawing.Point(12, 9)
        Me.lblContact.Name = "lblContact"
        Me.lblContact.Size = New System.Drawing.Size(360, 18)
        Me.lblTo.Location = New System.Drawing.Point(12, 33)
        Me.lblTo.Name = "lblTo"
        Me.lblTo.Size = New System.Drawing.Size(40, 18)
        Me.lblTo.Text = "To:"
        Me.txtPhone.Location = New System.Drawing.Point(56, 30)
        Me.txtPhone.Name = "txtPhone"
        Me.txtPhone.Size = New System.Drawing.Size(316, 20)
        Me.txtMessage.Location = New System.Drawing.Point(12, 58)
        Me.txtMessage.Multiline = True
        Me.txtMessage.Name = "txtMessage"
        Me.txtMessage.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtMessage.Size = New System.Drawing.Size(360, 120)
        Me.lblCount.Location = New System.Drawing.Point(12, 188)
        Me.lblCount.Name = "lblCount"
        Me.lblCount.Size = New System.Drawing.Size(180, 18)
        Me.lblCount.Text = "0 characters"
        Me.btnSend.Location = New System.Drawing.Point(216, 184)
        Me.btnSend.Name = "btnSend"
        Me.btnSend.Size = New System.Drawing.Size(75, 23)
        Me.btnSend.Text = "Send"
        Me.btnCancel.Location = New System.Drawing.Point(297, 184)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.Text = "Cancel"
        Me.AcceptButton = Me.btnSend
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(384, 216)
        Me.Controls.Add(Me.lblContact)
        Me.Controls.Add(Me.lblTo)
        Me.Controls.Add(Me.txtPhone)
        Me.Controls.Add(Me.txtMessage)
        Me.Controls.Add(Me.lblCount)
        Me.Controls.Add(Me.btnSend)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPhoneTextMessage"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Send Text Message"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents lblContact As System.Windows.Forms.Label
    Friend WithEvents lblTo As System.Windows.Forms.Label
    Friend WithEvents txtPhone As System.Windows.Forms.TextBox
    Friend WithEvents txtMessage As System.Windows.Forms.TextBox
    Friend WithEvents lblCount As System.Windows.Forms.Label
    Friend WithEvents btnSend As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
