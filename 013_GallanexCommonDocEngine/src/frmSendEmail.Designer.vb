<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSendEmail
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
        Me.btnCreate = New DevExpress.XtraEditors.DropDownButton()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnCancel = New DevExpress.XtraEditors.DropDownButton()
        Me.lstTo = New System.Windows.Forms.ListBox()
        Me.lstCC = New System.Windows.Forms.ListBox()
        Me.btnMoveUp = New DevExpress.XtraEditors.DropDownButton()
        Me.btnMoveDown = New DevExpress.XtraEditors.DropDownButton()
        Me.SuspendLayout()
        '
        'btnCreate
        '
        Me.btnCreate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCreate.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnCreate.DropDownArrowStyle = CType(2, DevExpress.XtraEditors.DropDownArrowStyle)
        Me.btnCreate.ImageOptions.ImageIndex = 0
        Me.btnCreate.ImageOptions.Location = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.btnCreate.Location = New System.Drawing.Point(25, 318)
        Me.btnCreate.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnCreate.LookAndFeel.UseWindowsXPTheme = True
        Me.btnCreate.Name = "btnCreate"
        Me.btnCreate.Size = New System.Drawing.Size(100, 35)
        Me.btnCreate.TabIndex = 6
        Me.btnCreate.Text = "Create"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(12, 15)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(28, 13)
        Me.Label11.TabIndex = 248
        Me.Label11.Text = "TO :"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(12, 147)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(27, 13)
        Me.Label1.TabIndex = 249
        Me.Label1.Text = "CC :"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.DropDownArrowStyle = CType(2, DevExpress.XtraEditors.DropDownArrowStyle)
        Me.btnCancel.ImageOptions.ImageIndex = 0
        Me.btnCancel.ImageOptions.Location = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.btnCancel.Location = New System.Drawing.Point(131, 318)
        Me.btnCancel.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnCancel.LookAndFeel.UseWindowsXPTheme = True
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 35)
        Me.btnCancel.TabIndex = 252
        Me.btnCancel.Text = "Cancel"
        '
        'lstTo
        '
        Me.lstTo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstTo.FormattingEnabled = True
        Me.lstTo.ItemHeight = 16
        Me.lstTo.Location = New System.Drawing.Point(12, 31)
        Me.lstTo.Name = "lstTo"
        Me.lstTo.Size = New System.Drawing.Size(219, 84)
        Me.lstTo.TabIndex = 253
        '
        'lstCC
        '
        Me.lstCC.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstCC.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstCC.FormattingEnabled = True
        Me.lstCC.ItemHeight = 16
        Me.lstCC.Location = New System.Drawing.Point(12, 164)
        Me.lstCC.Name = "lstCC"
        Me.lstCC.Size = New System.Drawing.Size(219, 148)
        Me.lstCC.TabIndex = 254
        '
        'btnMoveUp
        '
        Me.btnMoveUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMoveUp.DropDownArrowStyle = CType(2, DevExpress.XtraEditors.DropDownArrowStyle)
        Me.btnMoveUp.ImageOptions.ImageIndex = 0
        Me.btnMoveUp.ImageOptions.Location = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.btnMoveUp.Location = New System.Drawing.Point(12, 120)
        Me.btnMoveUp.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnMoveUp.LookAndFeel.UseWindowsXPTheme = True
        Me.btnMoveUp.Name = "btnMoveUp"
        Me.btnMoveUp.Size = New System.Drawing.Size(105, 24)
        Me.btnMoveUp.TabIndex = 255
        Me.btnMoveUp.Text = "Move Selected Up"
        '
        'btnMoveDown
        '
        Me.btnMoveDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMoveDown.DropDownArrowStyle = CType(2, DevExpress.XtraEditors.DropDownArrowStyle)
        Me.btnMoveDown.ImageOptions.ImageIndex = 0
        Me.btnMoveDown.ImageOptions.Location = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.btnMoveDown.Location = New System.Drawing.Point(120, 120)
        Me.btnMoveDown.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnMoveDown.LookAndFeel.UseWindowsXPTheme = True
        Me.btnMoveDown.Name = "btnMoveDown"
        Me.btnMoveDown.Size = New System.Drawing.Size(111, 24)
        Me.btnMoveDown.TabIndex = 256
        Me.btnMoveDown.Text = "Move Selected Down"
        '
        'frmSendEmail
        '
        Me.AcceptButton = Me.btnCreate
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(243, 363)
        Me.Controls.Add(Me.btnMoveDown)
        Me.Controls.Add(Me.btnMoveUp)
        Me.Controls.Add(Me.lstCC)
        Me.Controls.Add(Me.lstTo)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.btnCreate)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSendEmail"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Send Email"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCreate As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents lstTo As System.Windows.Forms.ListBox
    Friend WithEvents lstCC As System.Windows.Forms.ListBox
    Friend WithEvents btnMoveUp As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btnMoveDown As DevExpress.XtraEditors.DropDownButton
End Class
