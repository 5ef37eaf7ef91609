Partial Class GallanexInstalledProductCollection
#Region " Windows Form Designer generated code "

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'GallanexInstalledProductCollection
        '
        Me.Name = "GallanexInstalledProductCollection"
        Me.Size = New System.Drawing.Size(0, 0)
        Me.Visible = False
        Me.ResumeLayout(False)

    End Sub
#End Region

End Class
