<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDiagLevel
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
        Me.uibtnOK = New System.Windows.Forms.Button()
        Me.uibtnCancel = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkSafeMode = New DevExpress.XtraEditors.CheckEdit()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.rad3 = New System.Windows.Forms.RadioButton()
        Me.rad2 = New System.Windows.Forms.RadioButton()
        Me.rad1 = New System.Windows.Forms.RadioButton()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'uibtnOK
        '
        Me.uibtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uibtnOK.Location = New System.Drawing.Point(389, 257)
        Me.uibtnOK.Name = "uibtnOK"
        Me.uibtnOK.Size = New System.Drawing.Size(99, 30)
        Me.uibtnOK.TabIndex = 3
        Me.uibtnOK.Text = "OK"
        Me.uibtnOK.UseVisualStyleBackColor = True
        '
        'uibtnCancel
        '
        Me.uibtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uibtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uibtnCancel.Location = New System.Drawing.Point(495, 257)
        Me.uibtnCancel.Name = "uibtnCancel"
        Me.uibtnCancel.Size = New System.Drawing.Size(99, 30)
        Me.uibtnCancel.TabIndex = 4
        Me.uibtnCancel.Text = "Exit"
        Me.uibtnCancel.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.chkSafeMode)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.rad3)
        Me.GroupBox1.Controls.Add(Me.rad2)
        Me.GroupBox1.Controls.Add(Me.rad1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 32)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(582, 211)
        Me.GroupBox1.TabIndex = 5
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Set the Diagnostics level"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.DarkRed
        Me.Label2.Location = New System.Drawing.Point(120, 179)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(396, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Safe mode does not restore UI settings such as Panels and Toolbar."
        '
        'chkSafeMode
        '
        Me.chkSafeMode.AutoSize = True
        Me.chkSafeMode.Location = New System.Drawing.Point(30, 178)
        Me.chkSafeMode.Name = "chkSafeMode"
        Me.chkSafeMode.Size = New System.Drawing.Size(78, 17)
        Me.chkSafeMode.TabIndex = 6
        Me.chkSafeMode.Text = "Safe Mode"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.DarkRed
        Me.Label1.Location = New System.Drawing.Point(51, 126)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(501, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "This level will also display system tables in the user interface that are normally" & _
            " hidden"
        '
        'rad3
        '
        Me.rad3.AutoSize = True
        Me.rad3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rad3.Location = New System.Drawing.Point(30, 97)
        Me.rad3.Name = "rad3"
        Me.rad3.Size = New System.Drawing.Size(100, 19)
        Me.rad3.TabIndex = 2
        Me.rad3.TabStop = True
        Me.rad3.Text = "RadioButton3"
        Me.rad3.UseVisualStyleBackColor = True
        '
        'rad2
        '
        Me.rad2.AutoSize = True
        Me.rad2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rad2.Location = New System.Drawing.Point(30, 66)
        Me.rad2.Name = "rad2"
        Me.rad2.Size = New System.Drawing.Size(100, 19)
        Me.rad2.TabIndex = 1
        Me.rad2.TabStop = True
        Me.rad2.Text = "RadioButton2"
        Me.rad2.UseVisualStyleBackColor = True
        '
        'rad1
        '
        Me.rad1.AutoSize = True
        Me.rad1.Checked = True
        Me.rad1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rad1.Location = New System.Drawing.Point(30, 36)
        Me.rad1.Name = "rad1"
        Me.rad1.Size = New System.Drawing.Size(100, 19)
        Me.rad1.TabIndex = 0
        Me.rad1.TabStop = True
        Me.rad1.Text = "RadioButton1"
        Me.rad1.UseVisualStyleBackColor = True
        '
        'frmDiagLevel
        '
        Me.AcceptButton = Me.uibtnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.uibtnCancel
        Me.ClientSize = New System.Drawing.Size(606, 299)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.uibtnCancel)
        Me.Controls.Add(Me.uibtnOK)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDiagLevel"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Gallanex.Common.Diagnostics"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uibtnOK As System.Windows.Forms.Button
    Friend WithEvents uibtnCancel As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rad3 As System.Windows.Forms.RadioButton
    Friend WithEvents rad2 As System.Windows.Forms.RadioButton
    Friend WithEvents rad1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkSafeMode As DevExpress.XtraEditors.CheckEdit
End Class
