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
        Me.uibtnOK = New System.Windows.Forms.Button
        Me.uibtnCancel = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.chkSafeMode = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.rad3 = New System.Windows.Forms.RadioButton
        Me.rad1 = New System.Windows.Forms.RadioButton
        Me.Label3 = New System.Windows.Forms.Label
        Me.chkTraceMode = New System.Windows.Forms.CheckBox
        Me.pnlBottonMaster.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.uibtnOK)
        Me.pnlBottonMaster.Controls.Add(Me.uibtnCancel)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 256)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(500, 65)
        '
        'uibtnOK
        '
        Me.uibtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uibtnOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.uibtnOK.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.uibtnOK.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.uibtnOK.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.uibtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uibtnOK.Location = New System.Drawing.Point(222, 17)
        Me.uibtnOK.Name = "uibtnOK"
        Me.uibtnOK.Size = New System.Drawing.Size(130, 36)
        Me.uibtnOK.TabIndex = 3
        Me.uibtnOK.Text = "OK"
        Me.uibtnOK.UseVisualStyleBackColor = False
        '
        'uibtnCancel
        '
        Me.uibtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uibtnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.uibtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uibtnCancel.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.uibtnCancel.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.uibtnCancel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.uibtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uibtnCancel.Location = New System.Drawing.Point(358, 17)
        Me.uibtnCancel.Name = "uibtnCancel"
        Me.uibtnCancel.Size = New System.Drawing.Size(130, 36)
        Me.uibtnCancel.TabIndex = 4
        Me.uibtnCancel.Text = "Exit"
        Me.uibtnCancel.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.DarkRed
        Me.Label2.Location = New System.Drawing.Point(44, 171)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(246, 29)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Safe mode does not restore UI settings such as Panels and Toolbar."
        '
        'chkSafeMode
        '
        Me.chkSafeMode.Location = New System.Drawing.Point(22, 149)
        Me.chkSafeMode.Name = "chkSafeMode"
        Me.chkSafeMode.Size = New System.Drawing.Size(78, 19)
        Me.chkSafeMode.TabIndex = 6
        Me.chkSafeMode.Text = "Safe Mode"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.DarkRed
        Me.Label1.Location = New System.Drawing.Point(44, 112)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(240, 27)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "This level will also display system tables in the user interface that are normall" & _
            "y hidden"
        '
        'rad3
        '
        Me.rad3.AutoSize = True
        Me.rad3.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rad3.Location = New System.Drawing.Point(22, 84)
        Me.rad3.Name = "rad3"
        Me.rad3.Size = New System.Drawing.Size(100, 20)
        Me.rad3.TabIndex = 2
        Me.rad3.TabStop = True
        Me.rad3.Text = "RadioButton3"
        Me.rad3.UseVisualStyleBackColor = True
        '
        'rad1
        '
        Me.rad1.AutoSize = True
        Me.rad1.Checked = True
        Me.rad1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rad1.Location = New System.Drawing.Point(22, 51)
        Me.rad1.Name = "rad1"
        Me.rad1.Size = New System.Drawing.Size(100, 20)
        Me.rad1.TabIndex = 0
        Me.rad1.TabStop = True
        Me.rad1.Text = "RadioButton1"
        Me.rad1.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.DarkRed
        Me.Label3.Location = New System.Drawing.Point(44, 230)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(255, 18)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Generates a trace file ( Requires restart )"
        '
        'chkTraceMode
        '
        Me.chkTraceMode.Location = New System.Drawing.Point(22, 208)
        Me.chkTraceMode.Name = "chkTraceMode"
        Me.chkTraceMode.Size = New System.Drawing.Size(78, 19)
        Me.chkTraceMode.TabIndex = 8
        Me.chkTraceMode.Text = "Trace Files"
        '
        'frmDiagLevel
        '
        Me.AcceptButton = Me.uibtnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.uibtnCancel
        Me.ClientSize = New System.Drawing.Size(500, 321)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.chkTraceMode)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.chkSafeMode)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.rad1)
        Me.Controls.Add(Me.rad3)
        Me.Name = "frmDiagLevel"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Gallanex.Common.Diagnostics"
        Me.Controls.SetChildIndex(Me.rad3, 0)
        Me.Controls.SetChildIndex(Me.rad1, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.chkSafeMode, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.Controls.SetChildIndex(Me.chkTraceMode, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents uibtnOK As System.Windows.Forms.Button
    Friend WithEvents uibtnCancel As System.Windows.Forms.Button
    Friend WithEvents rad3 As System.Windows.Forms.RadioButton
    Friend WithEvents rad1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkSafeMode As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkTraceMode As System.Windows.Forms.CheckBox
End Class
