Imports Gallanex.Common.Data
Imports Xunit

' The script helpers take dates given as text, as IsDate accepts them.
Public Class ValueTests

    <Fact>
    Public Sub Date_text_is_read_as_a_date()
        Assert.Equal(2024, Value.GetYear("2024-03-05"))
        Assert.Equal(1, Value.DateDiffDay("2024-03-05", "2024-03-06"))
        Assert.Equal(New Date(2024, 3, 6), Value.AddDays("2024-03-05", 1))
    End Sub

End Class
