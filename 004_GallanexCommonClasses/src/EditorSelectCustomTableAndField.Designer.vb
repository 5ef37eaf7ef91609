<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditorSelectCustomTableAndField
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
        Me.uiBtnOK = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.uiBtnCancel = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.lstFields = New System.Windows.Forms.ListBox()
        Me.lstCustomTables = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pnlBottonMaster.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnOK)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnCancel)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 309)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(491, 65)
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.Enabled = False
        Me.uiBtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnOK.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnOK.Location = New System.Drawing.Point(213, 17)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(130, 36)
        Me.uiBtnOK.TabIndex = 1
        Me.uiBtnOK.Text = "OK"
        Me.uiBtnOK.UseVisualStyleBackColor = True
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCancel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnCancel.Location = New System.Drawing.Point(349, 17)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(130, 36)
        Me.uiBtnCancel.TabIndex = 0
        Me.uiBtnCancel.Text = "Cancel"
        Me.uiBtnCancel.UseVisualStyleBackColor = True
        '
        'lstFields
        '
        Me.lstFields.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstFields.Location = New System.Drawing.Point(218, 43)
        Me.lstFields.Name = "lstFields"
        Me.lstFields.Size = New System.Drawing.Size(261, 251)
        Me.lstFields.Sorted = True
        Me.lstFields.TabIndex = 182
        '
        'lstCustomTables
        '
        Me.lstCustomTables.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstCustomTables.Location = New System.Drawing.Point(21, 43)
        Me.lstCustomTables.Name = "lstCustomTables"
        Me.lstCustomTables.Size = New System.Drawing.Size(177, 251)
        Me.lstCustomTables.Sorted = True
        Me.lstCustomTables.TabIndex = 183
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(22, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(155, 18)
        Me.Label1.TabIndex = 184
        Me.Label1.Text = "Select the parent table"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(219, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(168, 18)
        Me.Label2.TabIndex = 185
        Me.Label2.Text = "Select the field to display"
        '
        'EditorSelectCustomTableAndField
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(491, 374)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lstCustomTables)
        Me.Controls.Add(Me.lstFields)
        Me.Name = "EditorSelectCustomTableAndField"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Parent Table And Field"
        Me.Controls.SetChildIndex(Me.lstFields, 0)
        Me.Controls.SetChildIndex(Me.lstCustomTables, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents uiBtnOK As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents uiBtnCancel As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents lstFields As System.Windows.Forms.ListBox
    Friend WithEvents lstCustomTables As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
