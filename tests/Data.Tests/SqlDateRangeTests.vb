Imports Gallanex.Common.Data
Imports Xunit

' The named date ranges end at the last second of their period.
Public Class SqlDateRangeTests

    <Fact>
    Public Sub Current_year_and_quarter_end_on_their_last_second()
        Dim year As Integer = Date.Today.Year
        Assert.Equal("( [CONTACT].[CREATE_DATE] BETWEEN '" & year & "/01/01 12:00:00 AM' AND '" & year & "/12/31 11:59:59 PM' )",
                     SQL.GetDateFromRangeString(Nothing, "Contact", "Current Year", "[CONTACT].[CREATE_DATE]", "", ""))
        Dim quarterEnd As Date = New Date(year, ((Date.Today.Month - 1) \ 3) * 3 + 1, 1).AddMonths(3).AddSeconds(-1)
        Assert.EndsWith(" AND '" & quarterEnd.ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture) & " 11:59:59 PM' )",
                        SQL.GetDateFromRangeString(Nothing, "Contact", "Current Quarter", "[CONTACT].[CREATE_DATE]", "", ""))
    End Sub

End Class
