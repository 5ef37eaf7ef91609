<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class usrRegister
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.txtSerialNumber = New System.Windows.Forms.TextBox()
        Me.uibtnRegister = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'txtSerialNumber
        '
        Me.txtSerialNumber.BackColor = System.Drawing.SystemColors.Info
        Me.txtSerialNumber.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSerialNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSerialNumber.Location = New System.Drawing.Point(289, 3)
        Me.txtSerialNumber.Name = "txtSerialNumber"
        Me.txtSerialNumber.Size = New System.Drawing.Size(96, 23)
        Me.txtSerialNumber.TabIndex = 2
        '
        'uibtnRegister
        '
        Me.uibtnRegister.Location = New System.Drawing.Point(393, 1)
        Me.uibtnRegister.Name = "uibtnRegister"
        Me.uibtnRegister.Size = New System.Drawing.Size(100, 26)
        Me.uibtnRegister.TabIndex = 3
        Me.uibtnRegister.Text = "&Register Now"
        '
        'usrRegister
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.txtSerialNumber)
        Me.Controls.Add(Me.uibtnRegister)
        Me.Name = "usrRegister"
        Me.Size = New System.Drawing.Size(506, 31)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtSerialNumber As System.Windows.Forms.TextBox
    Friend WithEvents uibtnRegister As System.Windows.Forms.Button
End Class
