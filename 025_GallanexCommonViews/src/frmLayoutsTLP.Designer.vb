Partial Class frmLayoutsTLP

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents uiBtnRemove As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnAdd As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnSelect As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnCancel As Janus.Windows.EditControls.UIButton
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.uiBtnSelect = New Janus.Windows.EditControls.UIButton
        Me.uiBtnCancel = New Janus.Windows.EditControls.UIButton
        Me.uiBtnRemove = New Janus.Windows.EditControls.UIButton
        Me.uiBtnAdd = New Janus.Windows.EditControls.UIButton
        Me.SuspendLayout()
        '
        'ListBox1
        '
        Me.ListBox1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListBox1.Location = New System.Drawing.Point(8, 8)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(168, 199)
        Me.ListBox1.Sorted = True
        Me.ListBox1.TabIndex = 0
        '
        'uiBtnSelect
        '
        Me.uiBtnSelect.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnSelect.Location = New System.Drawing.Point(192, 16)
        Me.uiBtnSelect.Name = "uiBtnSelect"
        Me.uiBtnSelect.Size = New System.Drawing.Size(75, 23)
        Me.uiBtnSelect.TabIndex = 7
        Me.uiBtnSelect.Text = "&Select"
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.Location = New System.Drawing.Point(192, 56)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(75, 23)
        Me.uiBtnCancel.TabIndex = 5
        Me.uiBtnCancel.Text = "&Cancel"
        '
        'uiBtnRemove
        '
        Me.uiBtnRemove.Location = New System.Drawing.Point(192, 176)
        Me.uiBtnRemove.Name = "uiBtnRemove"
        Me.uiBtnRemove.Size = New System.Drawing.Size(75, 23)
        Me.uiBtnRemove.TabIndex = 6
        Me.uiBtnRemove.Text = "Remove"
        '
        'uiBtnAdd
        '
        Me.uiBtnAdd.Location = New System.Drawing.Point(192, 136)
        Me.uiBtnAdd.Name = "uiBtnAdd"
        Me.uiBtnAdd.Size = New System.Drawing.Size(75, 23)
        Me.uiBtnAdd.TabIndex = 4
        Me.uiBtnAdd.Text = "&Create"
        '
        'frmLayouts
        '
        Me.AcceptButton = Me.uiBtnSelect
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.uiBtnCancel
        Me.ClientSize = New System.Drawing.Size(282, 216)
        Me.Controls.Add(Me.uiBtnSelect)
        Me.Controls.Add(Me.uiBtnCancel)
        Me.Controls.Add(Me.uiBtnRemove)
        Me.Controls.Add(Me.uiBtnAdd)
        Me.Controls.Add(Me.ListBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLayoutsTLP"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Layout"
        Me.ResumeLayout(False)

    End Sub

End Class
