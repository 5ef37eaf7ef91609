Imports System.IO
Imports System.Windows.Forms
Imports Gallanex.Common.Views
Imports Xunit

' WinForms under Mono is not safe across threads: the test classes run one after another.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The name dialog the view designer opens for a new column set (frmNewFileName): a name that no
''' layout file of the folder has yet closes it with OK, so the designer saves the layout.
''' </summary>
Public Class ColumnSetNameTests

    <Fact>
    Public Sub NewColumnSetNameClosesWithOk()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "views-" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(folder)
        Try
            Using form As New frmNewFileName(Nothing, folder)
                form.Show()
                form.Controls.Find("txtLayoutName", True)(0).Text = "Sales"

                DirectCast(form.Controls.Find("uiBtnSave", True)(0), Button).PerformClick()

                Assert.Equal(DialogResult.OK, form.DialogResult)
                Assert.False(form.Visible)
            End Using
        Finally
            Directory.Delete(folder, True)
        End Try
    End Sub

End Class
