Imports Xunit
Imports Plugin = Gallanex.Common.ImportEngine.ImportEngine

Public Class ImportEnginePluginTests

    ''' <summary>The host finds the import engine's plug-in class in its assembly and starts it: OnLoad, then logon (AfterLogon).</summary>
    <Fact>
    Public Sub PluginLoadsAtHostStart()
        Dim Plugins = ActHost.PluginLoader.CreatePlugins(GetType(Plugin).Assembly)
        Assert.Contains(Plugins, Function(P) TypeOf P Is Plugin)
        Using App As Act.UI.ActApplication = Host.Start(GetType(Plugin), Host.SampleCopy())
            Assert.True(App.ActFramework.IsLoggedOn)
        End Using
    End Sub

End Class
