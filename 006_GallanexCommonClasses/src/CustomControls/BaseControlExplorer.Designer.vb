Namespace CustomControls
    Partial Class BaseControlExplorer
        Inherits Gallanex.Common.Classes.CustomControls.usrExplorer

        Private Sub InitializeComponent()
            Me.SuspendLayout()
            ' 
            ' BaseControlExplorer
            ' 
            Me.Name = "BaseControlExplorer"
            Me.ResumeLayout(False)
        End Sub

    End Class
End Namespace
