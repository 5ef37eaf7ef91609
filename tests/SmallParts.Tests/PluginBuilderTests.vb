Imports System.IO
Imports System.Linq
Imports System.Xml.Linq
Imports Xunit

''' <summary>
''' 063's add-in in the Visual Studio host example, clicked through as a user does: a timer presses the
''' wizard's Next button and answers its message boxes.
''' </summary>
Public Class PluginBuilderTests

    Private Const Create As String = "Gallanex.ACT.PluginBuilder.Connect.GallanexACTPluginMaker"

    Private Shared Function NewHost(ByRef folder As String) As VsAddinHost.Host
        folder = Path.Combine(Path.GetTempPath(), "vsprojects-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Dim host As New VsAddinHost.Host(folder, "Gallanex.ACT.PluginBuilder", "Gallanex.ACT.PluginBuilder.Connect")
        host.Connect()
        Return host
    End Function

    ''' <summary>
    ''' Each tick posts one click: Yes on an open message box, else Next on the open wizard. Posted, so
    ''' that the tick ends and the timer goes on ticking in the dialog that the click opens.
    ''' </summary>
    Private Shared Function ClickThrough() As Timer
        Dim t As New Timer With {.Interval = 300}
        AddHandler t.Tick, Sub()
                               Dim box As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault()
                               If box Is Nothing Then Return
                               Dim yes As Button = AllButtons(box).FirstOrDefault(Function(b) b.Text.Replace("&", "") = "Yes")
                               If yes IsNot Nothing Then
                                   box.BeginInvoke(New Action(AddressOf yes.PerformClick))
                               ElseIf box.Name = "frmSolutionWizard" Then
                                   box.BeginInvoke(New Action(AddressOf CType(box.Controls.Find("uiBtnNext", True)(0), Button).PerformClick))
                               End If
                           End Sub
        t.Start()
        Return t
    End Function

    Private Shared Function AllButtons(ByVal c As Control) As IEnumerable(Of Button)
        Return c.Controls.OfType(Of Button)().Concat(c.Controls.Cast(Of Control)().SelectMany(Function(x) AllButtons(x)))
    End Function

    <Fact>
    Public Sub WizardCreatesThePluginSolutionInTheProjectsFolder()
        Dim folder As String = Nothing
        Dim host As VsAddinHost.Host = NewHost(folder)
        Dim t As Timer = ClickThrough()

        Assert.True(host.Run(Create))
        t.Stop()

        Dim solution As String = Path.Combine(folder, "myACTPlugin")
        Assert.True(File.Exists(Path.Combine(solution, "myACTPlugin.sln")))
        Dim project As XElement = XDocument.Load(Path.Combine(solution, "myACTPlugin.vbproj")).Root
        Assert.Equal("GallanexAddons.myACTPlugin", project.Descendants("AssemblyName").Single().Value)
        Assert.Equal("Gallanex Computing, Inc.", project.Descendants("Company").Single().Value)
        Assert.Equal("About myACTPlugin", project.Descendants("Description").Single().Value)
        Assert.Equal("myACTPlugin", project.Descendants("AssemblyTitle").Single().Value)
        Assert.True(File.Exists(Path.Combine(solution, "SDKExample.vb")))
        Dim user As XElement = XDocument.Load(Path.Combine(solution, "myACTPlugin.vbproj.user")).Root
        Assert.Equal({"Program", "Program"}, user.Descendants("StartAction").Select(Function(e) e.Value).ToArray())
        Assert.EndsWith("ACTSage.exe", user.Descendants("StartProgram").First().Value)
        Assert.Contains(host.Dte.OutputLines, Function(l) l.StartsWith("Build.RebuildSolution"))
        Assert.Contains(host.Dte.OutputLines, Function(l) l.StartsWith("Debugger.Go"))
        Directory.Delete(folder, True)
    End Sub

    <Fact>
    Public Sub AnotherCommandIsNotTheAddInsToRun()
        Dim folder As String = Nothing
        Assert.False(NewHost(folder).Run("Gallanex.ACT.PluginBuilder.Connect.Other"))
        Directory.Delete(folder, True)
    End Sub
End Class
