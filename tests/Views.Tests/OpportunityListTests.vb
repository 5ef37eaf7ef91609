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

    <Fact>
    Public Sub OpportunityListShowsTheSampleOpportunities()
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

                ' The opportunity grid is bound to the list's Opportunities table.
                Dim Grid As Janus.Windows.GridEX.GridEX = DirectCast(List.Controls.Find("GridEX_Opps", True)(0), Janus.Windows.GridEX.GridEX)
                Dim Shown As New List(Of String)
                For Each Row As DataRow In DirectCast(Grid.DataSource, DataTable).Rows
                    Shown.Add(CStr(Row("OPPORTUNITY Name")))
                Next
                Shown.Sort()
                Assert.Equal(New String() {"Kitchen fit-out", "Tool supply 2025"}, Shown.ToArray())
            End Using
        Finally
            App.Close()
        End Try
    End Sub

End Class
