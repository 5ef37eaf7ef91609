Imports System.IO
Imports Gallanex.Common.GridEx
Imports Xunit

' ExportToCSV: the rows of a DataTable, in the columns the grid's table shows, quoted.
Public Class ExportTests

    <Fact>
    Public Sub Csv_export_writes_every_row_in_the_visible_columns_quoted()
        Dim table As New DataTable("Contacts")
        table.Columns.Add("Name", GetType(String))
        table.Columns.Add("City", GetType(String))
        table.Columns.Add("Notes", GetType(String))
        table.Rows.Add("Alex ""Al"" Reed", "Boston", "private")
        table.Rows.Add("Dana Cole", DBNull.Value, "private")
        Dim grid As New Janus.Windows.GridEX.GridEX()
        grid.DataSource = table
        grid.RetrieveStructure(False)
        grid.RootTable.Columns("Notes").Visible = False
        Dim file As String = Path.GetTempFileName()

        Assert.Equal(file, GridExFunctions.ExportToCSV(grid.RootTable, table, file))

        Dim lines = IO.File.ReadAllLines(file)
        Assert.Equal(3, lines.Length)
        Assert.StartsWith("""Name"",""City""", lines(0))
        Assert.StartsWith("""Alex """"Al"""" Reed"",""Boston""", lines(1))
        Assert.StartsWith("""Dana Cole"",""""", lines(2))
        Assert.DoesNotContain("private", IO.File.ReadAllText(file))
    End Sub

End Class
