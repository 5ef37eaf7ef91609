Namespace CustomControls
Partial Class BaseControlClock
    Inherits System.Windows.Forms.UserControl

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If (disposing) Then

            If Not (components Is Nothing) Then

                components.Dispose()

            End If

        End If

        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.txtDigital = New System.Windows.Forms.TextBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'txtDigital
        '
        Me.txtDigital.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtDigital.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.txtDigital.Font = New System.Drawing.Font("Bahnschrift Light", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDigital.Location = New System.Drawing.Point(0, 110)
        Me.txtDigital.Name = "txtDigital"
        Me.txtDigital.ReadOnly = True
        Me.txtDigital.Size = New System.Drawing.Size(130, 20)
        Me.txtDigital.TabIndex = 1
        Me.txtDigital.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'BaseControlClock
        '
        Me.BackColor = System.Drawing.Color.White
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.txtDigital)
        Me.Name = "BaseControlClock"
        Me.Size = New System.Drawing.Size(130, 130)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents txtDigital As System.Windows.Forms.TextBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer

End Class
End Namespace
