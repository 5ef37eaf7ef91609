Imports Gallanex.Common.Utilities
Imports Xunit

Public Class UtilitiesTests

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

    Public Class GridPrefs
        Public Values As New Dictionary(Of String, String)
        Public Function GetValue(ByVal key As String) As String
            Return If(Values.ContainsKey(key), Values(key), "")
        End Function
    End Class

    <Fact>
    Public Sub RestoreControlGridView_gives_each_column_its_own_width()
        Using grid As New DataGridView()
            grid.Name = "People"
            grid.Columns.Add("FirstName", "First name")
            grid.Columns.Add("Name", "Name")
            Dim prefs As New GridPrefs()
            prefs.Values("People.ColumnDisplayIndex") = "FirstName:0;Name:1;"
            prefs.Values("People.ColumnWidth") = "FirstName:150;Name:80;"
            prefs.Values("People.ColumnVisible") = "FirstName:True;Name:True;"
            Dim o As Object = prefs
            Gallanex.Common.Utilities.Forms.RestoreControlGridView(grid, o)
            Assert.Equal(150, grid.Columns("FirstName").Width)
            Assert.Equal(80, grid.Columns("Name").Width)
        End Using
    End Sub

    <Fact>
    Public Sub CreateThumbNail_of_an_indexed_image()
        Using gif As New Bitmap(40, 20, Imaging.PixelFormat.Format8bppIndexed)
            Dim thumb = Images.CreateThumbNail(gif, 10)
            Assert.Equal(10, thumb.Width)
            Assert.Equal(5, thumb.Height)
        End Using
    End Sub

    <Fact>
    Public Sub SplitDelimitedLine_keeps_a_delimiter_inside_a_qualified_field()
        Dim parts = Strings.SplitDelimitedLine("a,""b,c"",d", ",", """")
        Assert.Equal(3, parts.Count)
        Assert.Equal("b,c", CType(parts(2), MySection).Section)
    End Sub
End Class
