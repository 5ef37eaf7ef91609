Partial Class ComponentsBaseOppProductGallanex
    Inherits System.Windows.Forms.UserControl

    Private lblSecutiry As Label

    Friend Sub InitializeComponent(ByVal populateData As Boolean)

        Me.SuspendLayout()

        ' ComponentsBaseOppGallanex
        Me.Name = "ComponentsBaseOppGallanex"
        Me.Size = New System.Drawing.Size(151, 150)
        Me.ResumeLayout(False)

    End Sub
End Class
