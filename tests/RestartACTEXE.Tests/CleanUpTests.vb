Imports System.IO
Imports Xunit

Public Class CleanUpTests

    ''' <summary>
    ''' Runs the program from a Plugins folder of its own, as ACT! starts it: it deletes the cached
    ''' DependentDlls.xml and the versioned DLLs that a newer version replaced, and keeps the rest.
    ''' </summary>
    <Fact>
    Public Sub RestartCleansCacheAndOldDlls()
        Dim root As String = Path.Combine(Path.GetTempPath(), "restart-" & Guid.NewGuid().ToString("N"))
        Dim plugins As String = Path.Combine(root, "Plugins")
        Directory.CreateDirectory(plugins)
        Dim exe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, GetType(Gallanex.Common.RestartACTEXE.Form1).Assembly.GetName().Name & ".exe")
        For Each name As String In {Path.GetFileName(exe), "Gallanex.Common.Classes.dll", "DevComponents.dll", "DevExpress.dll"}
            File.Copy(Path.Combine(Path.GetDirectoryName(exe), name), Path.Combine(plugins, name))
        Next
        For Each name As String In {"Gallanex.Common.Views.v10.dll", "Gallanex.Common.Views.v12.dll", "Gallanex.UI.Impact.v5.dll", "Other.v1.dll"}
            File.WriteAllText(Path.Combine(plugins, name), "")
        Next
        Dim cache As String = Path.Combine(root, "config", "ACT", "ACT for Web", "DependentDlls.xml")
        Directory.CreateDirectory(Path.GetDirectoryName(cache))
        File.WriteAllText(cache, "<x/>")

        Dim psi As New ProcessStartInfo("mono", """" & Path.Combine(plugins, Path.GetFileName(exe)) & """")
        psi.UseShellExecute = False
        psi.EnvironmentVariables("XDG_CONFIG_HOME") = Path.Combine(root, "config")
        Using p As Process = Process.Start(psi)
            Assert.True(p.WaitForExit(60000))
        End Using

        Assert.False(File.Exists(cache))
        Assert.False(File.Exists(Path.Combine(plugins, "Gallanex.Common.Views.v10.dll")))
        Assert.True(File.Exists(Path.Combine(plugins, "Gallanex.Common.Views.v12.dll")))
        Assert.True(File.Exists(Path.Combine(plugins, "Gallanex.UI.Impact.v5.dll")))
        Assert.True(File.Exists(Path.Combine(plugins, "Other.v1.dll")))
        Directory.Delete(root, True)
    End Sub
End Class
