Imports System.IO
Imports System.Windows.Forms
Imports Gallanex.Common.Views
Imports Gallanex.Common.Utilities
Imports Xunit

''' <summary>
''' The task list's Print (its toolbar's command behind the overflow), the list made as the plug-in makes it.
''' </summary>
Public Class TaskListPrintTests

    ''' <summary>
    ''' Print opens the print preview (modal) over the list's activity grid, its pages prepared.
    ''' </summary>
    <Fact>
    Public Sub PrintOpensThePreviewOfTheActivityGrid()
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(Path.GetDirectoryName(GetType(TaskListPrintTests).Assembly.Location), "sample.xml"), File)
        Dim App As New Act.UI.ActApplication
        App.Show()
        App.Logon(File, "Alex Reed", "")
        Try
            Using form As New Form With {.Width = 500, .Height = 600}
                Dim TaskList As New UsrViewTaskList(App, App.ActFramework, GallanexEnumorators.EntityViewMode.List, GallanexEnumorators.EntityTabMode.None, String.Empty)
                TaskList.Dock = DockStyle.Fill
                form.Controls.Add(TaskList)
                form.Show()
                For i As Integer = 1 To 10 : Application.DoEvents() : Next
                Dim Bar As ToolStrip = DirectCast(TaskList.Controls.Find("uiTaskListToolbarExtended", True)(0), ToolStrip)

                ' The preview is modal: a timer reads it once it is open, and closes it.
                Dim Preview As Gallanex.Common.GridEx.frmPrintPreview = Nothing
                Dim Printed As Janus.Windows.GridEX.GridEX = Nothing
                Using Timer As New Timer With {.Interval = 200}
                    AddHandler Timer.Tick, Sub()
                                               Preview = Application.OpenForms.OfType(Of Gallanex.Common.GridEx.frmPrintPreview)().FirstOrDefault()
                                               If Preview Is Nothing OrElse Not Preview.Visible Then Return
                                               Timer.Stop()
                                               Printed = Preview.printDocument.GridEX
                                               Preview.Close()
                                           End Sub
                    Timer.Start()
                    Bar.Items.Cast(Of ToolStripItem)().First(Function(I) I.Text.StartsWith("Print")).PerformClick()
                End Using
                Assert.NotNull(Preview)
                Assert.Same(TaskList.Controls.Find("GridExActivities", True)(0), Printed)
            End Using
        Finally
            App.Close()
        End Try
    End Sub

End Class
