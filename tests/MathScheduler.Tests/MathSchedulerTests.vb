Imports System.IO
Imports System.Xml.Serialization
Imports Act.Framework
Imports Xunit

Public Class MathSchedulerTests

    ''' <summary>
    ''' The AI studio's scheduled task: "AIStudio=True", the data file, the encrypted user and password, the action's
    ''' ID and the layout's name. The program logs on, runs that action's script from the workgroup's layout and ends.
    ''' </summary>
    <Fact>
    Public Sub ScheduledAIActionRunsItsScriptOnTheDatabase()
        Dim root As String = Path.Combine(Path.GetTempPath(), "mathscheduler-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(root)
        Dim pad As String = Path.Combine(root, "sample.pad")
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), pad)
        Dim lee As String = "00000000-0000-0000-0002-000000000004"

        Dim action As New ButtonLayoutInfo()
        action.ACTCodeSnippet = "var c = HostFramework.Contacts.GetContactsByID(null, new[] { new Guid(""" & lee & """) })[0]; c.FullName = ""Lee Carter (scheduled)""; c.Update();"
        Dim layout As New ButtonLayout()
        layout.Buttons.Add(New ButtonLayoutInfo())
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
                                                Gallanex.Common.Utilities.Security.Encrypt(""), action.Id.ToString(), "Daily"}.Select(Function(a) """" & a & """"))
        Dim psi As New ProcessStartInfo("mono", """" & exe & """ " & args)
        psi.UseShellExecute = False
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        Using p As Process = Process.Start(psi)
            Assert.True(p.WaitForExit(120000))
        End Using

        framework = New ActFramework()
        framework.LogOn(pad, "Alex Reed", "")
        Assert.Equal("Lee Carter (scheduled)", framework.Contacts.GetContactsByID(Nothing, {New Guid(lee)})(0).FullName)
        Directory.Delete(root, True)
    End Sub
End Class
