Imports System.IO
Imports System.Windows.Forms
Imports Act.Framework.Opportunities
Imports Gallanex.Common.Views
Imports Gallanex.Common.Utilities
Imports Xunit

''' <summary>
''' The opportunity list (UsrViewOpportunityList, as OpportunityListFilterTests makes it).
''' </summary>
Public Class OpportunityListDateRangeTests

    ''' <summary>
    ''' Next Month in the Dates panel lists an opportunity due on the last day of next month (the range ran from a day
    ''' after the previous month's length, e.g. from the 31st of this month after a 30-day month).
    ''' </summary>
    <Fact>
    Public Sub NextMonthListsTheLastDayOfNextMonth()
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(Path.GetDirectoryName(GetType(OpportunityListDateRangeTests).Assembly.Location), "sample.xml"), File)
        Dim App As New Act.UI.ActApplication
        App.Show()
        App.Logon(File, "Alex Reed", "")
        Try
            Dim Due As Opportunity = App.ActFramework.Opportunities.GetOpportunities(Nothing).Cast(Of Opportunity)().First(Function(O) O.Name = "Tool supply 2025")
            Due.EstimatedCloseDate = New Date(Date.Today.Year, Date.Today.Month, 1).AddMonths(2).AddDays(-1)
            Due.Update()
            Using form As New Form
                Dim List As New UsrViewOpportunityList(App, App.ActFramework, GallanexEnumorators.EntityViewMode.FilterView, GallanexEnumorators.EntityTabMode.Cases)
                form.Controls.Add(List)
                form.Show()
                List.RefreshOpportunityListPlus()
                Dim Ranges As Janus.Windows.GridEX.GridEX = DirectCast(List.Controls.Find("GridEXDateRange", True)(0), Janus.Windows.GridEX.GridEX)
                Dim Keys As String() = Ranges.GetRows().Select(Function(R) CStr(R.DataRow.Key)).ToArray()
                Try
                    Ranges.Row = Array.IndexOf(Keys, "Next Month")
                    Dim Rows As DataTable = DirectCast(DirectCast(List.Controls.Find("GridEX_Opps", True)(0), Janus.Windows.GridEX.GridEX).DataSource, DataTable)
                    Assert.Contains("Tool supply 2025", Rows.Rows.Cast(Of DataRow)().Select(Function(R) CStr(R("OPPORTUNITY Name"))))
                Finally
                    ' the panel's choice is the user's preference: back to all
                    Ranges.Row = Array.IndexOf(Keys, "All Dates")
                End Try
            End Using
        Finally
            App.Close()
        End Try
    End Sub

End Class
