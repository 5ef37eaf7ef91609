Imports Gallanex.Common.Classes.CustomControls

Partial Class frmNewFileName
    Inherits FormGallanex

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents uiBtnCancel As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnSave As Janus.Windows.EditControls.UIButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtLayoutName As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.uiBtnCancel = New Janus.Windows.EditControls.UIButton
        Me.uiBtnSave = New Janus.Windows.EditControls.UIButton
        Me.txtLayoutName = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.Location = New System.Drawing.Point(201, 12)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(100, 32)
        Me.uiBtnCancel.TabIndex = 3
        Me.uiBtnCancel.Text = "&Cancel"
        '
        'uiBtnSave
        '
        Me.uiBtnSave.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.uiBtnSave.Location = New System.Drawing.Point(95, 12)
        Me.uiBtnSave.Name = "uiBtnSave"
        Me.uiBtnSave.Size = New System.Drawing.Size(100, 32)
        Me.uiBtnSave.TabIndex = 2
        Me.uiBtnSave.Text = "&Save"
        '
        'txtLayoutName
        '
        Me.txtLayoutName.Location = New System.Drawing.Point(21, 52)
        Me.txtLayoutName.Name = "txtLayoutName"
        Me.txtLayoutName.Size = New System.Drawing.Size(280, 21)
        Me.txtLayoutName.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(21, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(280, 22)
        Me.Label1.TabIndex = 30
        Me.Label1.Text = "Enter the name of the new file:"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Panel1.Controls.Add(Me.uiBtnCancel)
        Me.Panel1.Controls.Add(Me.uiBtnSave)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 102)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(318, 54)
        Me.Panel1.TabIndex = 180
        '
        'frmNewFileName
        '
        Me.AcceptButton = Me.uiBtnSave
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.uiBtnCancel
        Me.ClientSize = New System.Drawing.Size(318, 156)
        Me.Controls.Add(Me.txtLayoutName)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNewFileName"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "New File"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

End Class
