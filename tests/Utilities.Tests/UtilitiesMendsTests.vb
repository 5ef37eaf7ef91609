Imports Gallanex.Common.Utilities
Imports Xunit

Public Class UtilitiesMendsTests

    <Fact>
    Public Sub SelectDistinct_of_a_number_column_with_a_null()
        Dim t As New DataTable("Orders")
        t.Columns.Add("Qty", GetType(Integer))
        For Each q In {5, 7, 5}
            t.Rows.Add(q)
        Next
        t.Rows.Add(DBNull.Value)
        Dim d = New DataSetHelper().SelectDistinct("Quantities", t, "Qty")
        Assert.Equal({"5", "7"}, d.Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString()).ToArray())
    End Sub

    <Fact>
    Public Sub CalculateAge_in_months_and_days_keeps_the_whole_years()
        Assert.Equal("12m 3d ", DateStrings.CalculateAge(#1/1/2023#, DateStrings.AgeInterval.MonthsDays, #1/4/2024#))
    End Sub
End Class
