Partial Class ComponentsBaseGallanex
    Inherits System.Windows.Forms.UserControl

    Private lblSecutiry As System.Windows.Forms.Label

    Friend Sub InitializeComponent(ByVal populateData As Boolean)
        SuspendLayout()
        Name = "ComponentsBaseGallanex"
        Size = New Size(151, 150)
        ResumeLayout(False)
    End Sub

End Class
