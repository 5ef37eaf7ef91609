Partial Class frmRTFFind
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents chkWholeWord As System.Windows.Forms.CheckBox
    Friend WithEvents btnFind As System.Windows.Forms.Button

    Friend WithEvents lblFind As System.Windows.Forms.Label
    Friend WithEvents txtFind As System.Windows.Forms.TextBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents chkMatchCase As System.Windows.Forms.CheckBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.chkWholeWord = New System.Windows.Forms.CheckBox
        Me.btnFind = New System.Windows.Forms.Button
        Me.lblFind = New System.Windows.Forms.Label
        Me.txtFind = New System.Windows.Forms.TextBox
        Me.btnCancel = New System.Windows.Forms.Button
        Me.chkMatchCase = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'chkWholeWord
        '
        Me.chkWholeWord.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkWholeWord.Location = New System.Drawing.Point(8, 42)
        Me.chkWholeWord.Name = "chkWholeWord"
        Me.chkWholeWord.Size = New System.Drawing.Size(136, 16)
        Me.chkWholeWord.TabIndex = 9
        Me.chkWholeWord.Text = "Match &whole word only"
        '
        'btnFind
        '
        Me.btnFind.Enabled = False
        Me.btnFind.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnFind.Location = New System.Drawing.Point(264, 8)
        Me.btnFind.Name = "btnFind"
        Me.btnFind.Size = New System.Drawing.Size(88, 24)
        Me.btnFind.TabIndex = 7
        Me.btnFind.Text = "&Find Next"
        '
        'lblFind
        '
        Me.lblFind.AutoSize = True
        Me.lblFind.Location = New System.Drawing.Point(8, 16)
        Me.lblFind.Name = "lblFind"
        Me.lblFind.Size = New System.Drawing.Size(56, 13)
        Me.lblFind.TabIndex = 4
        Me.lblFind.Text = "Fi&nd what:"
        '
        'txtFind
        '
        Me.txtFind.Location = New System.Drawing.Point(64, 12)
        Me.txtFind.Name = "txtFind"
        Me.txtFind.Size = New System.Drawing.Size(192, 20)
        Me.txtFind.TabIndex = 5
        Me.txtFind.Text = ""
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Location = New System.Drawing.Point(264, 40)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(88, 24)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "Cancel"
        '
        'chkMatchCase
        '
        Me.chkMatchCase.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkMatchCase.Location = New System.Drawing.Point(8, 71)
        Me.chkMatchCase.Name = "chkMatchCase"
        Me.chkMatchCase.Size = New System.Drawing.Size(136, 16)
        Me.chkMatchCase.TabIndex = 8
        Me.chkMatchCase.Text = "Match &case"
        '
        'FindForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(360, 94)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.chkWholeWord, Me.btnFind, Me.lblFind, Me.txtFind, Me.btnCancel, Me.chkMatchCase})
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FindForm"
        Me.ShowInTaskbar = False
        Me.Text = "Find"
        Me.ResumeLayout(False)

    End Sub

End Class
