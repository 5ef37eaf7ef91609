Partial Class CascadingPanel

    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager =
            New System.ComponentModel.ComponentResourceManager(GetType(CascadingPanel))
        Me.SuspendLayout()
        '
        'CascadingPanel
        '
        Me.Name = "CascadingPanel"
        Me.Size = New System.Drawing.Size(200, 150)
        Me.ResumeLayout(False)

    End Sub

End Class
