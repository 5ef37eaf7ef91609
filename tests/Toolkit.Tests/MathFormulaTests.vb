Imports System.IO
Imports System.Reflection
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Utilities
Imports Xunit

''' <summary>
''' Math › Create Formula: the formula editor opens as the settings window opens it, and its script editor
''' colours C# as it is typed (SyntaxHighlightService).
''' </summary>
Public Class MathFormulaTests

    <Fact>
    Public Sub TheFormulaEditorColoursAKeyword()
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(Path.GetDirectoryName(GetType(MathFormulaTests).Assembly.Location), "sample.xml"), File)
        Dim App As New Act.UI.ActApplication
        App.Logon(File, "Alex Reed", "")
        Try
            Dim Framework As Act.Framework.ActFramework = App.ActFramework
            Dim Preferences As New Preferences_Impact(GallanexEnumorators.GetPreferencePath & "\" & GallanexEnumorators.GallanexSupportFolder & "Gallanex.UI.Toolkit\",
                                                      Framework.SupplementalFileManager.Workgroup.Path.ToString, Framework.CurrentDatabase)
            Using f As New frmMathFunctionEdit(App, Framework, ACTData.ACTTableName.Contacts, "CONTACT", Preferences, True, True, Nothing, False, Nothing, Nothing)
                f.FormulaText = "x = 1; // one" & vbLf & "return x;"
                Dim Editor = CType(f.GetType().GetProperty("RichEditScript", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(f), RichTextBox)
                Editor.Select(Editor.Text.IndexOf("return"), 6)
                Assert.Equal(Color.FromArgb(0, 0, 255).ToArgb, Editor.SelectionColor.ToArgb)
                Editor.Select(Editor.Text.IndexOf("//"), 6)
                Assert.Equal(Color.FromArgb(0, 128, 0).ToArgb, Editor.SelectionColor.ToArgb)
            End Using
        Finally
            App.Close()
        End Try
    End Sub
End Class
