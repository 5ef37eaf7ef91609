<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCalculatedFields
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCalculatedFields))
        Me.uiBtnOK = New System.Windows.Forms.Button()
        Me.lstCalculatedFields = New System.Windows.Forms.ListBox()
        Me.uiBtnAdd = New System.Windows.Forms.Button()
        Me.uiBtnRemove = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.Location = New System.Drawing.Point(190, 358)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnOK.TabIndex = 5
        Me.uiBtnOK.Text = "OK"
        Me.uiBtnOK.UseVisualStyleBackColor = True
        '
        'lstCalculatedFields
        '
        Me.lstCalculatedFields.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lstCalculatedFields.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstCalculatedFields.FormattingEnabled = True
        Me.lstCalculatedFields.ItemHeight = 16
        Me.lstCalculatedFields.Location = New System.Drawing.Point(12, 12)
        Me.lstCalculatedFields.Name = "lstCalculatedFields"
        Me.lstCalculatedFields.Size = New System.Drawing.Size(457, 276)
        Me.lstCalculatedFields.TabIndex = 4
        '
        'uiBtnAdd
        '
        Me.uiBtnAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uiBtnAdd.Location = New System.Drawing.Point(-17, 358)
        Me.uiBtnAdd.Name = "uiBtnAdd"
        Me.uiBtnAdd.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnAdd.TabIndex = 6
        Me.uiBtnAdd.Text = "Add"
        Me.uiBtnAdd.UseVisualStyleBackColor = True
        Me.uiBtnAdd.Visible = False
        '
        'uiBtnRemove
        '
        Me.uiBtnRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uiBtnRemove.Location = New System.Drawing.Point(35, 358)
        Me.uiBtnRemove.Name = "uiBtnRemove"
        Me.uiBtnRemove.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnRemove.TabIndex = 7
        Me.uiBtnRemove.Text = "Remove"
        Me.uiBtnRemove.UseVisualStyleBackColor = True
        Me.uiBtnRemove.Visible = False
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(67, 302)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(347, 36)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "To add or remove please right-click on the fields list and select " & _
            """Edit Calculated Fields"" from the popup menu"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmCalculatedFields
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(481, 400)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.uiBtnRemove)
        Me.Controls.Add(Me.uiBtnAdd)
        Me.Controls.Add(Me.uiBtnOK)
        Me.Controls.Add(Me.lstCalculatedFields)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCalculatedFields"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Calculated Fields"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uiBtnOK As System.Windows.Forms.Button
    Friend WithEvents lstCalculatedFields As System.Windows.Forms.ListBox
    Friend WithEvents uiBtnAdd As System.Windows.Forms.Button
    Friend WithEvents uiBtnRemove As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
