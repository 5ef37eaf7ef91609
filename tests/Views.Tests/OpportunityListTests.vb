Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms
Imports Gallanex.Common.Views
Imports Gallanex.Common.Utilities
Imports Xunit

''' <summary>
''' The opportunity list (UsrViewOpportunityList) created as the Impact plug-in's opportunity tab creates it,
''' on the sample database: its first refresh lists the sample opportunities.
''' </summary>
Public Class OpportunityListTests

    ''' <summary>
    ''' The opportunity grid shows the columns of the list's default layout (the grid's design-time layout), by their captions,
    ''' and each sample opportunity's name, contact, company, stage and total in them.
    ''' </summary>
    <Fact>
    Public Sub OpportunityGridShowsTheDefaultLayoutsColumns()
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(Path.GetDirectoryName(GetType(OpportunityListTests).Assembly.Location), "sample.xml"), File)
        Dim App As New Act.UI.ActApplication
        App.Show()
        App.Logon(File, "Alex Reed", "")
        Try
            Using form As New Form
                Dim List As New UsrViewOpportunityList(App, App.ActFramework, GallanexEnumorators.EntityViewMode.FilterView, GallanexEnumorators.EntityTabMode.Cases)
                form.Controls.Add(List)
                form.Show()
                List.RefreshOpportunityListPlus()

                Dim Grid As Janus.Windows.GridEX.GridEX = DirectCast(List.Controls.Find("GridEX_Opps", True)(0), Janus.Windows.GridEX.GridEX)
                Dim Shown As DataGridViewColumn() = Grid.Columns.Cast(Of DataGridViewColumn)().Where(Function(C) C.Visible).OrderBy(Function(C) C.DisplayIndex).ToArray()
                Assert.Equal({"Contact", "Company", "Record Manager", "Name", "Stage", "Status", "Total", "Weighted"}, Shown.Select(Function(C) C.HeaderText).ToArray())
                ' name, contact, company, stage and total of each row (the record manager left out)
                Dim Cells As Integer() = {3, 0, 1, 4, 6}
                Assert.Equal({"Kitchen fit-out|Pat Nguyen|Blue Harbor Foods|Qualified|4500", "Tool supply 2025|Lee Carter|Blue Harbor Foods|Proposal|12000"},
                             Grid.Rows.Cast(Of DataGridViewRow)().Select(Function(R) String.Join("|", Cells.Select(Function(C) R.Cells(Shown(C).Index).FormattedValue))).OrderBy(Function(T) T).ToArray())
            End Using
        Finally
            App.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The list's default colour rule "Total > $10,000" (on the Total column) shows in the grid: the Total cell of the 12,000
    ''' opportunity is drawn in the rule's back colour, that of the 4,500 one is not.
    ''' </summary>
    <Fact>
    Public Sub ColourRuleColoursTheTotalOfTheRowItMatches()
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(Path.GetDirectoryName(GetType(OpportunityListTests).Assembly.Location), "sample.xml"), File)
        Dim App As New Act.UI.ActApplication
        App.Show()
        App.Logon(File, "Alex Reed", "")
        Try
            Using form As New Form
                Dim List As New UsrViewOpportunityList(App, App.ActFramework, GallanexEnumorators.EntityViewMode.FilterView, GallanexEnumorators.EntityTabMode.Cases)
                form.Controls.Add(List)
                form.Show()
                List.RefreshOpportunityListPlus()

                Dim Grid As Janus.Windows.GridEX.GridEX = DirectCast(List.Controls.Find("GridEX_Opps", True)(0), Janus.Windows.GridEX.GridEX)
                Dim Rule As Janus.Windows.GridEX.GridEXFormatCondition = Grid.RootTable.FormatConditions.Single(Function(C) C.Key = "Total > $10,000")
                Grid.ClearSelection()
                Dim Total As Integer = Grid.Columns.Cast(Of DataGridViewColumn)().First(Function(C) C.DataPropertyName = "OPPORTUNITY Total").Index
                Dim Shown As New Dictionary(Of String, Color)
                Using Picture As New Bitmap(Grid.Width, Grid.Height)
                    Grid.DrawToBitmap(Picture, New Rectangle(Point.Empty, Grid.Size))
                    For Each Row As DataGridViewRow In Grid.Rows
                        Dim Cell As Rectangle = Grid.GetCellDisplayRectangle(Total, Row.Index, True)
                        Shown(CStr(DirectCast(Row.DataBoundItem, DataRowView)("OPPORTUNITY Name"))) = Picture.GetPixel(Cell.X + Cell.Width \ 2, Cell.Y + 2)
                    Next
                End Using
                Assert.Equal(Rule.FormatStyle.BackColor.ToArgb(), Shown("Tool supply 2025").ToArgb())
                Assert.NotEqual(Rule.FormatStyle.BackColor.ToArgb(), Shown("Kitchen fit-out").ToArgb())
            End Using
        Finally
            App.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The list's refresh of the changes only (its timer's and the plug-in's): an opportunity renamed since the last refresh,
    ''' read back through ACT!'s OLE DB provider by its edit date, shows its new name in its row.
    ''' </summary>
    <Fact>
    Public Sub RefreshOfChangesShowsAnOpportunityRenamedSince()
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(Path.GetDirectoryName(GetType(OpportunityListTests).Assembly.Location), "sample.xml"), File)
        Dim App As New Act.UI.ActApplication
        App.Show()
        App.Logon(File, "Alex Reed", "")
        Try
            Using form As New Form
                Dim List As New UsrViewOpportunityList(App, App.ActFramework, GallanexEnumorators.EntityViewMode.FilterView, GallanexEnumorators.EntityTabMode.Cases)
                form.Controls.Add(List)
                form.Show()
                List.RefreshOpportunityListPlus()
                Threading.Thread.Sleep(1100)

                Dim Renamed As Act.Framework.Opportunities.Opportunity = App.ActFramework.Opportunities.GetOpportunities(Nothing).Cast(Of Act.Framework.Opportunities.Opportunity)().First(Function(O) O.Name = "Kitchen fit-out")
                Renamed.Name = "Kitchen refit"
                Renamed.Update()
                List.RefreshOpportunityListPlusChanges()

                Dim Grid As Janus.Windows.GridEX.GridEX = DirectCast(List.Controls.Find("GridEX_Opps", True)(0), Janus.Windows.GridEX.GridEX)
                Dim Shown As String() = DirectCast(Grid.DataSource, DataTable).Rows.Cast(Of DataRow)().Select(Function(R) CStr(R("OPPORTUNITY Name"))).OrderBy(Function(N) N).ToArray()
                Assert.Equal(New String() {"Kitchen refit", "Tool supply 2025"}, Shown)
            End Using
        Finally
            App.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The product picker frmSetProducts as the opportunity's product lines list opens it (Add): it lists the database's
    ''' products, which the list reads by SQL from ACT!'s PRODUCT view through the OLE DB provider.
    ''' </summary>
    <Fact>
    Public Sub ProductPickerListsTheDatabaseProducts()
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(Path.GetDirectoryName(GetType(OpportunityListTests).Assembly.Location), "sample.xml"), File)
        Dim App As New Act.UI.ActApplication
        App.Show()
        App.Logon(File, "Alex Reed", "")
        Dim Listed As New List(Of String)
        Dim Closer As New Timer With {.Interval = 200}
        AddHandler Closer.Tick, Sub()
                                    For Each F As Form In Application.OpenForms.OfType(Of frmSetProducts)().Where(Function(W) W.Visible).ToList()
                                        Dim Grid As Janus.Windows.GridEX.GridEX = DirectCast(F.Controls.Find("GridEXSingle", True)(0), Janus.Windows.GridEX.GridEX)
                                        Listed.AddRange(DirectCast(Grid.DataSource, DataTable).Rows.Cast(Of DataRow)().Select(Function(R) CStr(R("Name"))))
                                        F.Close()
                                    Next
                                End Sub
        Try
            Using form As New Form
                Dim Folder As String = Path.Combine(Path.GetTempPath(), "products-" & Guid.NewGuid().ToString("N")) & "\"
                Dim Preferences As New Gallanex.Common.Classes.Preferences_View(Folder, Folder, "Sample", "Product_Service", False, String.Empty)
                Dim Lines As New usrOpportunityProducts(App, App.ActFramework, Preferences, GallanexEnumorators.HostApplicationType.BaseComponent)
                form.Controls.Add(Lines)
                form.Show()
                App.ApplicationState.CurrentOpportunity = App.ActFramework.Opportunities.GetOpportunities(Nothing).Cast(Of Act.Framework.Opportunities.Opportunity)().First()
                Closer.Start()
                ' the list's Add command
                GetType(usrOpportunityProducts).GetMethod("OpenAddLineItems", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Lines, Nothing)
            End Using
        Finally
            Closer.Dispose()
            App.Close()
        End Try
        Assert.Equal({"Cordless drill", "Tool case"}, Listed.OrderBy(Function(N) N).ToArray())
    End Sub

    ''' <summary>
    ''' Made as an opportunity's own tab (sub-view in the opportunity tab mode, which loads no list), its refresh runs to its
    ''' end: the next refresh is not skipped, and the host's current opportunities stay as they were.
    ''' </summary>
    <Fact>
    Public Sub OpportunityTabRefreshRunsToItsEnd()
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(Path.GetDirectoryName(GetType(OpportunityListTests).Assembly.Location), "sample.xml"), File)
        Dim App As New Act.UI.ActApplication
        App.Show()
        App.Logon(File, "Alex Reed", "")
        Try
            Using form As New Form
                Dim List As New UsrViewOpportunityList(App, App.ActFramework, GallanexEnumorators.EntityViewMode.SubView, GallanexEnumorators.EntityTabMode.Opportunity)
                form.Controls.Add(List)
                form.Show()
                Dim Current As Act.Framework.Opportunities.OpportunityList = App.ActFramework.Opportunities.GetOpportunities(Nothing)
                App.ApplicationState.SetCurrentOpportunityList(Current, Nothing)
                List.RefreshOpportunityListPlus()
                Assert.False(CBool(GetType(UsrViewOpportunityList).GetField("SkipRefresh", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(List)))
                Assert.Same(Current, App.ApplicationState.CurrentOpportunities)
            End Using
        Finally
            App.Close()
        End Try
    End Sub

End Class
