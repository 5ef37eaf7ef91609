Imports Gallanex.Common.Utilities
Imports Xunit

Public Class DateStringsTests

    <Fact>
    Public Sub Years_and_months_ahead_count_whole_months()
        Assert.Equal("+0y 11m ", DateStrings.CalculateAge(#12/17/2024#, DateStrings.AgeInterval.YearsMonths, #1/1/2024#))
    End Sub
End Class
