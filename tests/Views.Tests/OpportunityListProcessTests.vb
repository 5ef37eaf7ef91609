Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Gallanex.Common.Views
Imports Gallanex.Common.Utilities
Imports Xunit

''' <summary>
''' The opportunity list's Stage List (as the Impact plug-in's opportunity tab makes it): the whole sales process unticked,
''' no stage is ticked and the list compares the stage with "" (no stage's ID), which finds no opportunity.
''' </summary>
Public Class OpportunityListProcessTests

    Private Shared Function Tree(ByVal Parent As Control) As TreeView
        If TypeOf Parent Is TreeView Then Return DirectCast(Parent, TreeView)
        Return Parent.Controls.Cast(Of Control)().Select(Function(C) Tree(C)).FirstOrDefault(Function(T) T IsNot Nothing)
    End Function

    <Fact>
    Public Sub UntickedProcessListsNoOpportunity()
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(Path.GetDirectoryName(GetType(OpportunityListProcessTests).Assembly.Location), "sample.xml"), File)
        Dim App As New Act.UI.ActApplication
        App.Show()
        App.Logon(File, "Alex Reed", "")
        Try
            Using form As New Form
                Dim List As New UsrViewOpportunityList(App, App.ActFramework, GallanexEnumorators.EntityViewMode.FilterView, GallanexEnumorators.EntityTabMode.Cases)
                form.Controls.Add(List)
                form.Show()
                List.RefreshOpportunityListPlus()
                Dim Stages As TreeView = Tree(List)
                Dim Process As TreeNode = Stages.Nodes(0)
                Dim Shown = Function() DirectCast(DirectCast(List.Controls.Find("GridEX_Opps", True)(0), Janus.Windows.GridEX.GridEX).DataSource, DataTable).Rows.Count
                ' a click on the process's tick: the list refreshes
                Dim Click = Sub()
                                Process.Checked = Not Process.Checked
                                GetType(TreeView).GetMethod("OnAfterCheck", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Stages, {New TreeViewEventArgs(Process, TreeViewAction.ByMouse)})
                            End Sub
                Try
                    Assert.Equal(2, Shown())
                    Click()
                    Assert.Equal(0, Shown())
                    Click()
                    Assert.Equal(2, Shown())
                Finally
                    ' the ticks are the user's preferences: back to all
                    If Not Process.Checked Then Click()
                End Try
            End Using
        Finally
            App.Close()
        End Try
    End Sub

End Class
