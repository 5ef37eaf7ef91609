Imports System.Globalization
Imports System.Threading
Imports Gallanex.Common.Utilities
Imports Xunit

Public Class DatesTests

    <Fact>
    Public Sub Past_runs_to_the_end_of_yesterday()
        Assert.Equal(Date.Today.AddTicks(-1), Dates.GetDateFromRangeString("Contact", "Past", False, "", ""))
    End Sub

    <Fact>
    Public Sub All_Dates_gives_no_filter_under_a_day_first_culture()
        Dim Before As CultureInfo = Thread.CurrentThread.CurrentCulture
        Thread.CurrentThread.CurrentCulture = New CultureInfo("de-DE")
        Try
            Assert.Equal("", Dates.GetDateRangeWhereString("Contact", "All Dates", "CREATEDATE", "", ""))
        Finally
            Thread.CurrentThread.CurrentCulture = Before
        End Try
    End Sub
End Class
