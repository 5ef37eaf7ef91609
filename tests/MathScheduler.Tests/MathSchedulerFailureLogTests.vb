Imports System.IO
Imports System.Xml.Serialization
Imports Act.Framework
Imports Xunit

<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A scheduled AI action that fails is recorded as failed in the run's log (LogFile.Automation.txt). A missing
''' layout was dropped and the run logged "Completed!"; a script that doesn't compile left no trace in the log.
''' </summary>
Public Class MathSchedulerFailureLogTests

    <Fact>
    Public Sub MissingLayoutIsLoggedAsFailedNotCompleted()
        Dim Log As String = RunAndReadLog(Nothing, "NoSuchLayout")
        Assert.Contains("AIStudio run failed", Log)
        Assert.DoesNotContain("Completed!", Log)
    End Sub

    <Fact>
    Public Sub ScriptThatDoesNotCompileIsLogged()
        Dim Log As String = RunAndReadLog("var c = ;", "Daily")
        Assert.Contains("AIStudio script error", Log)
    End Sub

    ''' <summary>Runs the program as the AI studio's scheduled task does on a copy of the sample data, the layout "Daily" holding one action with the script given; returns the run's log.</summary>
    Private Shared Function RunAndReadLog(ByVal Script As String, ByVal LayoutName As String) As String
        Dim root As String = Path.Combine(Path.GetTempPath(), "mathscheduler-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(root)
        Dim pad As String = Path.Combine(root, "sample.pad")
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), pad)
        Dim action As New ButtonLayoutInfo()
        action.ACTCodeSnippet = Script
        Dim layout As New ButtonLayout()
        layout.Buttons.Add(action)
        Dim framework As New ActFramework()
        framework.LogOn(pad, "Alex Reed", "")
        Dim layouts As String = Path.Combine(framework.SupplementalFileManager.Workgroup.Path.ToString(), "Layouts")
        Directory.CreateDirectory(layouts)
        Using stream As FileStream = File.Create(Path.Combine(layouts, "Daily.AI"))
            Call New XmlSerializer(GetType(ButtonLayout)).Serialize(stream, layout)
        End Using

        Dim exe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Gallanex.UI.MathScheduler.exe")
        Dim args As String = String.Join(" ", {"AIStudio=True", pad, Gallanex.Common.Utilities.Security.Encrypt("Alex Reed"),
                                                Gallanex.Common.Utilities.Security.Encrypt(""), action.Id.ToString(), LayoutName}.Select(Function(a) """" & a & """"))
        Dim psi As New ProcessStartInfo("mono", """" & exe & """ " & args)
        psi.UseShellExecute = False
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        Using p As Process = Process.Start(psi)
            Assert.True(p.WaitForExit(120000))
        End Using
        Directory.Delete(root, True)

        Dim Support As String = Gallanex.Common.Utilities.GallanexEnumorators.GetPreferencePath() & Gallanex.Common.Utilities.GallanexEnumorators.SlashFolderSeprator &
                        Gallanex.Common.Utilities.GallanexEnumorators.GallanexSupportFolder & Gallanex.Common.Utilities.GallanexEnumorators.SlashFolderSeprator
        Return File.ReadAllText(Support & "LogFiles" & Gallanex.Common.Utilities.GallanexEnumorators.SlashFolderSeprator & "LogFile.Automation.txt")
    End Function
End Class
