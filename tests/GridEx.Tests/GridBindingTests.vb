Imports System.IO
Imports System.Windows.Forms
Imports Xunit

' A grid bound to a DataSet and the name of its table shows that table's rows: the settings window's
' "More" dialog (Views' frmAboutImpactMore) lists every loaded assembly in its grid, bound to its
' Components table by SetDataBinding(DataSet, "Components").
Public Class GridBindingTests

    <Fact>
    Public Sub The_components_grid_shows_a_row_per_loaded_assembly()
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(Path.GetDirectoryName(GetType(GridBindingTests).Assembly.Location), "sample.xml"), File)
        Dim App As New Act.UI.ActApplication
        App.Logon(File, "Alex Reed", "")
        Try
            Using Form As New Gallanex.Common.Views.frmAboutImpactMore(App, App.ActFramework, Nothing, Nothing)
                Form.Show()
                Dim Grid = DirectCast(Form.Controls.Find("GridEX1", True)(0), Janus.Windows.GridEX.GridEX)
                Assert.Equal("Components", Grid.DataMember)
                Assert.Contains(Grid.GetRows(), Function(Row) CStr(Row.Cells("Name").Value) = "Gallanex.Common.Views")
            End Using
        Finally
            App.Close()
        End Try
    End Sub

End Class
