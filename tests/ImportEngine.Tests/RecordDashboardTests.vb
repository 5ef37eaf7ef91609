Imports System.IO
Imports System.Windows.Forms
Imports Xunit
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Dashboards.v4

''' <summary>
''' The record dashboards of 010, each placed from the host's dashboard view as the host makes it (its parameterless
''' constructor, then its framework component connected), on a copy of the sample whose contact Alex Reed and
''' opportunity "Tool supply 2025" were created today.
''' </summary>
Public Class RecordDashboardTests

    ''' <summary>
    ''' Contacts Dashboard is made without error and lists the sample contacts under its first date range, All Dates;
    ''' the Date Range panel's Today leaves the contact created today.
    ''' </summary>
    <Fact>
    Public Sub ContactsDashboardListsTheContactsByTheirDateRange()
        Dim App As Act.UI.ActApplication = Place("Contacts Dashboard")
        Try
            Dim Component As Control = App.CurrentView.Controls.Find("dashboard", True)(0).Controls.OfType(Of DashboardComponentCLP)().Single()
            Dim Grid As GridEX = CType(Host.Find(Component, "GridEX"), GridEX)
            Assert.Equal({"Alex Reed", "Dana Moss", "Lee Carter", "Pat Nguyen", "Sam Ortiz"}, Names(Grid, "CONTACT Contact"))
            Dim Ranges As GridEX = CType(Host.Find(Component, "GridEX_DateRange"), GridEX)
            Ranges.Row = Ranges.GetRows().First(Function(R) CStr(R.Cells(0).Value) = "Today").Position
            Assert.Equal({"Alex Reed"}, Names(Grid, "CONTACT Contact"))
        Finally
            App.Close()
        End Try
    End Sub

    ''' <summary>Opportunities Dashboard shows the opportunity list, which lists the sample opportunities (All Dates).</summary>
    <Fact>
    Public Sub OpportunitiesDashboardListsTheOpportunities()
        Dim App As Act.UI.ActApplication = Place("Opportunities Dashboard")
        Try
            Dim Component As Control = App.CurrentView.Controls.Find("dashboard", True)(0).Controls.OfType(Of DashboardComponentOLP)().Single()
            Assert.Equal({"Kitchen fit-out", "Tool supply 2025"}, Names(CType(Host.Find(Component, "GridEX_Opps"), GridEX), "OPPORTUNITY NAME"))
        Finally
            App.Close()
        End Try
    End Sub

    ''' <summary>Logs on to the sample copy and places the component named from the dashboard view's toolbox.</summary>
    Private Shared Function Place(ByVal Component As String) As Act.UI.ActApplication
        Dim Data As String = Host.SampleCopy()
        Dim Today As String = Date.Today.ToString("yyyy-MM-dd") & "T09:00:00"
        File.WriteAllText(Data, File.ReadAllText(Data).Replace("2024-01-08T09:00:00", Today).Replace("2024-03-12T10:00:00", Today))
        Dim App As Act.UI.ActApplication = Host.Start(GetType(DashboardComponentCLP), Data)
        App.UIDashboardManager.ShowDashboardView()
        CType(Host.Find(App.CurrentView, "toolbox"), ComboBox).SelectedItem = Component
        Return App
    End Function

    Private Shared Function Names(ByVal Grid As GridEX, ByVal Column As String) As String()
        Return Grid.Rows.Cast(Of DataGridViewRow)().Select(Function(R) CStr(CType(R.DataBoundItem, DataRowView)(Column))).OrderBy(Function(N) N).ToArray()
    End Function

End Class
