Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Act.Framework.Opportunities
Imports Gallanex.Common.Views
Imports Gallanex.Common.Utilities
Imports Xunit

''' <summary>
''' The opportunity list (UsrViewOpportunityList, as the Impact plug-in's opportunity tab makes it) narrowed by its filter
''' panels, whose date, status, stage and user criteria it hands ACT!'s GetOpportunities: on the sample with "Kitchen
''' fit-out" won yesterday and "Tool supply 2025" (at the stage Proposal) due today.
''' </summary>
Public Class OpportunityListFilterTests

    Private Shared Function Grid(ByVal Parent As Control, ByVal Name As String) As Janus.Windows.GridEX.GridEX
        Return DirectCast(Parent.Controls.Find(Name, True)(0), Janus.Windows.GridEX.GridEX)
    End Function

    ''' <summary>The names the list shows, in order.</summary>
    Private Shared Function Shown(ByVal List As UsrViewOpportunityList) As String()
        Dim Rows As DataTable = DirectCast(Grid(List, "GridEX_Opps").DataSource, DataTable)
        Return Rows.Rows.Cast(Of DataRow)().Select(Function(R) CStr(R("OPPORTUNITY Name"))).OrderBy(Function(N) N).ToArray()
    End Function

    ''' <summary>A click on the tick of a panel's row (the row of that key): the list refreshes.</summary>
    Private Shared Sub ClickTick(ByVal Panel As Janus.Windows.GridEX.GridEX, ByVal Key As String)
        Dim Row As Janus.Windows.GridEX.GridEXRow = Panel.GetRows().First(Function(R) CStr(R.DataRow.Key) = Key)
        Dim Tick As DataGridViewColumn = Panel.Columns.Cast(Of DataGridViewColumn)().First(Function(C) TypeOf C.Tag Is Janus.Windows.GridEX.GridEXColumn AndAlso DirectCast(C.Tag, Janus.Windows.GridEX.GridEXColumn).ActAsSelector)
        Panel.CurrentCell = Panel.Rows(Row.RowIndex).Cells(Tick.Index)
        GetType(DataGridView).GetMethod("OnCellMouseClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Panel,
            {New DataGridViewCellMouseEventArgs(Tick.Index, Row.RowIndex, 2, 2, New MouseEventArgs(MouseButtons.Left, 1, 2, 2, 0))})
    End Sub

    ''' <summary>The Stage List's tree (the process and its stages).</summary>
    Private Shared Function StageList(ByVal Parent As Control) As TreeView
        If TypeOf Parent Is TreeView Then Return DirectCast(Parent, TreeView)
        For Each Child As Control In Parent.Controls
            Dim Found As TreeView = StageList(Child)
            If Found IsNot Nothing Then Return Found
        Next
        Return Nothing
    End Function

    ''' <summary>A click on the tick of a node of the Stage List (the process or a stage): the list refreshes.</summary>
    Private Shared Sub ClickNode(ByVal Stages As TreeView, ByVal Node As TreeNode)
        Node.Checked = Not Node.Checked
        GetType(TreeView).GetMethod("OnAfterCheck", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Stages, {New TreeViewEventArgs(Node, TreeViewAction.ByMouse)})
    End Sub

    ''' <summary>A click on the tick of a stage of the Stage List: the list refreshes.</summary>
    Private Shared Sub ClickStage(ByVal Stages As TreeView, ByVal Stage As String)
        ClickNode(Stages, Stages.Nodes(0).Nodes.Cast(Of TreeNode)().First(Function(N) N.Text = Stage))
    End Sub

    <Fact>
    Public Sub FilterPanelsNarrowTheList()
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(Path.GetDirectoryName(GetType(OpportunityListFilterTests).Assembly.Location), "sample.xml"), File)
        Dim App As New Act.UI.ActApplication
        App.Show()
        App.Logon(File, "Alex Reed", "")
        Try
            Dim Sample As Opportunity() = App.ActFramework.Opportunities.GetOpportunities(Nothing).Cast(Of Opportunity)().ToArray()
            Dim Won As Opportunity = Sample.First(Function(O) O.Name = "Kitchen fit-out")
            Won.Status = OpportunityStatus.Won
            Won.ActualCloseDate = Date.Today.AddDays(-1)
            Won.Update()
            Dim Due As Opportunity = Sample.First(Function(O) O.Name = "Tool supply 2025")
            Due.EstimatedCloseDate = Date.Today
            Due.Update()
            Using form As New Form
                Dim List As New UsrViewOpportunityList(App, App.ActFramework, GallanexEnumorators.EntityViewMode.FilterView, GallanexEnumorators.EntityTabMode.Cases)
                form.Controls.Add(List)
                form.Show()
                List.RefreshOpportunityListPlus()
                Dim Ranges As Janus.Windows.GridEX.GridEX = Grid(List, "GridEXDateRange")
                Dim Statuses As Janus.Windows.GridEX.GridEX = Grid(List, "GridEXStatus")
                Dim Stages As TreeView = StageList(List)
                Dim Products As Janus.Windows.GridEX.GridEX = Grid(List, "GridEXProductList")
                Dim Keys As String() = Ranges.GetRows().Select(Function(R) CStr(R.DataRow.Key)).ToArray()
                Try
                    ' All Dates, every status and stage, the user's opportunities
                    Assert.Equal({"Kitchen fit-out", "Tool supply 2025"}, Shown(List))
                    Ranges.Row = Array.IndexOf(Keys, "Today")
                    Assert.Equal({"Tool supply 2025"}, Shown(List))
                    Ranges.Row = Array.IndexOf(Keys, "All Dates")
                    ClickTick(Statuses, "Open")
                    Assert.Equal({"Kitchen fit-out"}, Shown(List))
                    ClickTick(Statuses, "Open")
                    ClickStage(Stages, "Proposal")
                    Assert.Equal({"Kitchen fit-out"}, Shown(List))
                    ClickStage(Stages, "Proposal")
                    ' a product unticked: only opportunities holding a ticked product ("Tool supply 2025" holds the drill, CD-100)
                    ClickTick(Products, "TC-20")
                    Assert.Equal({"Tool supply 2025"}, Shown(List))
                Finally
                    ' the panels' choices are the user's preferences: back to all
                    Ranges.Row = Array.IndexOf(Keys, "All Dates")
                    If Not Statuses.GetRows().First(Function(R) CStr(R.DataRow.Key) = "Open").IsChecked Then ClickTick(Statuses, "Open")
                    If Not Stages.Nodes(0).Nodes.Cast(Of TreeNode)().First(Function(N) N.Text = "Proposal").Checked Then ClickStage(Stages, "Proposal")
                    If Not Products.GetRows().First(Function(R) CStr(R.DataRow.Key) = "TC-20").IsChecked Then ClickTick(Products, "TC-20")
                End Try
            End Using
        Finally
            App.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The whole sales process unticked in the Stage List: no stage is ticked and the list compares the stage with "" (no
    ''' stage's ID), which finds no opportunity; ticked again, all.
    ''' </summary>
    <Fact>
    Public Sub UntickedProcessListsNoOpportunity()
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(Path.GetDirectoryName(GetType(OpportunityListFilterTests).Assembly.Location), "sample.xml"), File)
        Dim App As New Act.UI.ActApplication
        App.Show()
        App.Logon(File, "Alex Reed", "")
        Try
            Using form As New Form
                Dim List As New UsrViewOpportunityList(App, App.ActFramework, GallanexEnumorators.EntityViewMode.FilterView, GallanexEnumorators.EntityTabMode.Cases)
                form.Controls.Add(List)
                form.Show()
                List.RefreshOpportunityListPlus()
                Dim Stages As TreeView = StageList(List)
                Dim Process As TreeNode = Stages.Nodes(0)
                Try
                    Assert.Equal(2, Shown(List).Length)
                    ClickNode(Stages, Process)
                    Assert.Empty(Shown(List))
                    ClickNode(Stages, Process)
                    Assert.Equal(2, Shown(List).Length)
                Finally
                    ' the ticks are the user's preferences: back to all
                    If Not Process.Checked Then ClickNode(Stages, Process)
                End Try
            End Using
        Finally
            App.Close()
        End Try
    End Sub

End Class
