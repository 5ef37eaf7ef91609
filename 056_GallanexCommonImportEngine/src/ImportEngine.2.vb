' Passes the host's plugin load call on to the class's own OnLoad routine.
Imports Act.UI

Partial Public Class ImportEngine

    Private Sub IPlugin_OnLoad(ByVal App As Act.UI.ActApplication) Implements Act.UI.IPlugin.OnLoad
        Me.OnLoad(App)
    End Sub

End Class
