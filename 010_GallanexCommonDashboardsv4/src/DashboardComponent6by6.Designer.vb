Partial Class DashboardComponent6by6
    Inherits Act.Framework.ComponentModel.Core.Dashboard.BaseComponent

    Private usr6by6 As New usr6by6

    Private Sub InitializeComponent()

        Me.SuspendLayout()

        InitializeDashboard()

        Me.ResumeLayout(False)

    End Sub

End Class
