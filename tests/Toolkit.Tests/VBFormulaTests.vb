Imports System.IO
Imports Gallanex.Common.Utilities
Imports Xunit

''' <summary>
''' A VB formula run as Impact's dynamic math runs it (CompilerDynamicVB.Run on the host's objects). The evaluator
''' references the add-ons by their installed names in the host program's Plugins folder (Gallanex.Common.*.v5.dll);
''' the test host's folder holds none, so the compile stops at the first of them, and the formula reports it.
''' </summary>
Public Class VBFormulaTests

    <Fact>
    Public Sub AFormulaWhoseAddOnsAreNotBesideTheHostReportsTheMissingLibrary()
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(Path.GetDirectoryName(GetType(VBFormulaTests).Assembly.Location), "sample.xml"), File)
        Dim App As New Act.UI.ActApplication
        App.Logon(File, "Alex Reed", "")
        Try
            Dim Compiler As New CompilerDynamicVB(App, App.ActFramework, "5")
            Dim ex = Assert.Throws(Of Exception)(Function() Compiler.Run("2 * 3 + 1", True, App))
            Assert.StartsWith("ERROR: could not find library '", ex.Message)
            Assert.EndsWith("Gallanex.Common.Utilities.v5.dll'", ex.Message)
        Finally
            App.Close()
        End Try
    End Sub
End Class
