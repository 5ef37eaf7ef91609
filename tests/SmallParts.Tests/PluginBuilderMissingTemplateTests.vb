Imports System.IO
Imports System.Linq
Imports Xunit

''' <summary>
''' 063's plug-in builder: when the chosen language's project template is missing, the wizard tells so and
''' stays open; it no longer goes on to rebuild an empty solution and report the plug-in created (offering to debug it).
''' </summary>
Public Class PluginBuilderMissingTemplateTests

    Private Shared Function AllButtons(ByVal c As Control) As IEnumerable(Of Button)
        Return c.Controls.OfType(Of Button)().Concat(c.Controls.Cast(Of Control)().SelectMany(Function(x) AllButtons(x)))
    End Function

    <Fact>
    Public Sub MissingTemplateCreatesNothingAndReportsNoSuccess()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "vsprojects-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Dim host As New VsAddinHost.Host(folder, "Gallanex.ACT.PluginBuilder", "Gallanex.ACT.PluginBuilder.Connect")
        host.Connect()
        Dim errorShown As Boolean = False
        ' Each tick posts one click: Yes or OK on an open message box (OK is the missing template's error), else on the
        ' wizard C# and Next, or Cancel once the error was shown.
        Dim t As New Timer With {.Interval = 300}
        AddHandler t.Tick, Sub()
                               Dim box As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault()
                               If box Is Nothing Then Return
                               Dim yes As Button = AllButtons(box).FirstOrDefault(Function(b) b.Text.Replace("&", "") = "Yes")
                               Dim ok As Button = AllButtons(box).FirstOrDefault(Function(b) b.Text.Replace("&", "") = "OK")
                               If yes IsNot Nothing Then
                                   box.BeginInvoke(New Action(AddressOf yes.PerformClick))
                               ElseIf box.Name <> "frmSolutionWizard" AndAlso ok IsNot Nothing Then
                                   errorShown = True
                                   box.BeginInvoke(New Action(AddressOf ok.PerformClick))
                               ElseIf box.Name = "frmSolutionWizard" Then
                                   CType(box.Controls.Find("radCSharp", True)(0), RadioButton).Checked = True
                                   Dim name As String = If(errorShown, "uiBtnCancel", "uiBtnNext")
                                   box.BeginInvoke(New Action(AddressOf CType(box.Controls.Find(name, True)(0), Button).PerformClick))
                               End If
                           End Sub
        t.Start()
        Try
            Assert.True(host.Run("Gallanex.ACT.PluginBuilder.Connect.GallanexACTPluginMaker"))
        Finally
            t.Stop()
            Directory.Delete(folder, True)
        End Try
        Assert.True(errorShown)
        Assert.DoesNotContain(host.Dte.OutputLines, Function(l) l.StartsWith("Build.RebuildSolution"))
        Assert.DoesNotContain(host.Dte.OutputLines, Function(l) l.StartsWith("Debugger.Go"))
    End Sub

End Class
