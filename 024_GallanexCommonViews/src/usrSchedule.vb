' A user control whose constructor builds its designer layout, then keeps the host application and
' framework objects it receives.
Imports Janus.Windows.Schedule
Imports Act.UI
Imports Act.Framework
Imports Janus.Windows.GridEX
Public Class usrSchedule

    Friend HostApplication As ActApplication
    Friend HostFramework As ActFramework
    Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal VisualStyle As Janus.Windows.GridEX.VisualStyle)
        With Me
            InitializeComponent()
            ' These are set after InitializeComponent, so they are still Nothing while the
            ' designer code runs.
            .HostApplication = HostApplication
            .HostFramework = HostFramework
        End With
    End Sub

End Class
