Imports Act.Framework.Database
Imports Gallanex.Common.GridEx
Imports Janus.Windows.GridEX
Imports Xunit
Imports Excel = Microsoft.Office.Interop.Excel

' GridExFunctions: the Excel and HTML export styles, the column-set Excel
' export and the columns made by GridExColumnCreate.
Public Class GridExFunctionsTests

    Private Shared Function GridOverTable(ParamArray names() As String) As Janus.Windows.GridEX.GridEX
        Dim table As New DataTable("Contacts")
        For Each name In names
            table.Columns.Add(name, GetType(String))
        Next
        Dim grid As New Janus.Windows.GridEX.GridEX()
        grid.DataSource = table
        grid.RetrieveStructure(False)
        Return grid
    End Function

    <Fact>
    Public Sub An_Excel_header_keeps_its_alignment_and_a_style_set_to_not_bold()
        Dim grid = GridOverTable("Name", "City", "Phone")
        Dim column = grid.RootTable.Columns("Phone")
        column.HeaderAlignment = TextAlignment.Center
        column.HeaderStyle.FontBold = TriState.False
        Dim range = New Excel.Worksheet().Range("C1")

        GridExFunctions.GetHeaderStyle(column, range)

        Assert.Equal(Excel.XlHAlign.xlHAlignCenter, CType(range.HorizontalAlignment, Excel.XlHAlign))
        Assert.Equal(False, range.Font.Bold)
        Assert.Equal("Phone", range.Value)
    End Sub

    <Fact>
    Public Sub A_column_set_header_row_under_a_block_from_the_row_above_keeps_its_columns_in_place()
        Dim grid = GridOverTable("Name", "City", "Phone")
        Dim tbl = grid.RootTable
        tbl.Groups.Add(New GridEXGroup(tbl.Columns("City")))
        tbl.CellLayoutMode = CellLayoutMode.ColumnSets
        tbl.ColumnSetRowCount = 2
        Dim sheet As New Excel.Worksheet()
        Dim columnSet As New GridEXColumnSet With {.Table = tbl, .Caption = "Contact", .Position = 0}
        tbl.Columns("Name").RowSpan = 2
        columnSet.Add(tbl.Columns("Name"), 0, 0)
        columnSet.Add(tbl.Columns("City"), 0, 1)
        columnSet.Add(tbl.Columns("Phone"), 1, 1)
        tbl.ColumnSets.Add(columnSet)

        GridExFunctions.BuildColumnSetLayout(tbl, sheet)

        ' Name fills the group's indent column and its own over both header lines (A2:B3); on
        ' the second line Phone stands under City, in column C.
        Assert.Equal("Name", sheet.Range("B3").Value)
        Assert.Equal("City", sheet.Range("C2").Value)
        Assert.Equal("Phone", sheet.Range("C3").Value)
    End Sub

    <Fact>
    Public Sub Fields_added_without_an_alias_get_columns_of_their_own()
        Dim grid = GridOverTable("Name")

        Dim phone = GridExFunctions.GridExColumnCreate(grid, FieldDataType.String, "Contact", "Phone", Nothing, "Phone", True, False)
        Dim city = GridExFunctions.GridExColumnCreate(grid, FieldDataType.String, "Contact", "City", Nothing, "City", True, False)

        Assert.NotSame(phone, city)
        Assert.Equal("Contact Phone", phone.Key)
        Assert.Equal("Contact Phone", phone.DataMember)
        Assert.Equal("Contact City", city.DataMember)
        Assert.Equal("Phone", phone.Caption)
    End Sub

    <Fact>
    Public Sub An_italic_font_of_a_style_is_exported_italic_to_HTML()
        Dim style As New GridEXFormatStyle
        style.FontItalic = TriState.True
        style.Font = New System.Drawing.Font("Arial", 10, System.Drawing.FontStyle.Italic)
        Dim cell As New GridExFunctions.TableCell("x")

        GridExFunctions.ExtractStyleJPD(Nothing, cell, False, style)

        Assert.Contains("FONT-STYLE: ITALIC;", cell.HTMLOutput().ToUpper())
    End Sub

End Class
