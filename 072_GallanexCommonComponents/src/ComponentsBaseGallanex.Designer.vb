Partial Public Class ComponentsBaseGallanex

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            RemoveComponent()
        Finally
            MyBase.Dispose(disposing)
        End Try

    End Sub

    Private lblSecutiry As System.Windows.Forms.Label

    Friend WithEvents Panel1 As System.Windows.Forms.Panel

    Friend Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(0, 150)
        Me.Panel1.TabIndex = 1
        '
        'ComponentsBaseGallanex
        '
        Me.Controls.Add(Me.Panel1)
        Me.Name = "ComponentsBaseGallanex"
        Me.ResumeLayout(False)

    End Sub

End Class
