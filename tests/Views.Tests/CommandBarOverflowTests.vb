Imports System.IO
Imports System.Windows.Forms
Imports Gallanex.Common.Views
Imports Gallanex.Common.Utilities
Imports Xunit

''' <summary>
''' The command bars of the task list (uiTaskListToolbarExtended) and the opportunity list (uiOpportunityListToolbar), the
''' lists made as the plug-in makes them and shown in a window narrower than their commands.
''' </summary>
Public Class CommandBarOverflowTests

    ''' <summary>
    ''' Each command on the bar is drawn apart from the others (none over the first ones), and those beyond the bar's width,
    ''' Print among them, are behind its overflow button.
    ''' </summary>
    <Fact>
    Public Sub CommandsBeyondTheBarsWidthGoBehindItsOverflow()
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(Path.GetDirectoryName(GetType(CommandBarOverflowTests).Assembly.Location), "sample.xml"), File)
        Dim App As New Act.UI.ActApplication
        App.Show()
        App.Logon(File, "Alex Reed", "")
        Try
            Dim Views As New Dictionary(Of String, Control) From {
                {"uiTaskListToolbarExtended", New UsrViewTaskList(App, App.ActFramework, GallanexEnumorators.EntityViewMode.List, GallanexEnumorators.EntityTabMode.None, String.Empty)},
                {"uiOpportunityListToolbar", New UsrViewOpportunityList(App, App.ActFramework, GallanexEnumorators.EntityViewMode.List, GallanexEnumorators.EntityTabMode.None)}}
            For Each View In Views
                Using form As New Form With {.Width = 500, .Height = 600}
                    View.Value.Dock = DockStyle.Fill
                    form.Controls.Add(View.Value)
                    form.Show()
                    For i As Integer = 1 To 10 : Application.DoEvents() : Next
                    Dim Bar As ToolStrip = DirectCast(View.Value.Controls.Find(View.Key, True)(0), ToolStrip)
                    Dim Shown As List(Of ToolStripItem) = Bar.Items.Cast(Of ToolStripItem)().Where(Function(I) I.Placement = ToolStripItemPlacement.Main AndAlso I.Available).ToList()
                    Assert.Empty(Shown.Where(Function(A) Shown.Any(Function(B) B IsNot A AndAlso A.Bounds.IntersectsWith(B.Bounds))).Select(Function(A) A.Text))
                    Assert.True(Bar.OverflowButton.Visible)
                    Assert.Equal(ToolStripItemPlacement.Overflow, Bar.Items.Cast(Of ToolStripItem)().First(Function(I) I.Text.StartsWith("Print")).Placement)
                End Using
            Next
        Finally
            App.Close()
        End Try
    End Sub

End Class
