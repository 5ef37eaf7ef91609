Public Class usrSchedule
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal VisualStyle As Janus.Windows.GridEX.VisualStyle)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()


        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
    End Sub

    ''' <summary>
    ''' Friend, so other code in this assembly can reach the hosting CRM application and framework.
    ''' </summary>
    Friend HostApplication As Act.UI.ActApplication
    Friend HostFramework As Act.Framework.ActFramework
End Class
