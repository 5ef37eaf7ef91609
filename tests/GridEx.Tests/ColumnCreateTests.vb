Imports Act.Framework.Database
Imports Gallanex.Common.GridEx
Imports Janus.Windows.GridEX
Imports Xunit

' WinForms under Mono is not safe across threads: the test classes run one after another.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

' GridExColumnCreate: the column of an entity's field in a grid over a DataTable, formatted by the
' field's ACT! data type; a second call finds the column by its key and updates it.
Public Class ColumnCreateTests

    Private Shared Function GridOverTable() As Janus.Windows.GridEX.GridEX
        Dim table As New DataTable("Opportunities")
        table.Columns.Add("Opportunity Name", GetType(String))
        table.Columns.Add("Opportunity TOTAL", GetType(Decimal))
        table.Rows.Add("Renewal", 1200D)
        Dim grid As New Janus.Windows.GridEX.GridEX()
        grid.DataSource = table
        grid.RetrieveStructure(False)
        Return grid
    End Function

    <Fact>
    Public Sub A_currency_field_gets_a_right_aligned_currency_column_keyed_by_entity_and_alias()
        Dim grid = GridOverTable()
        Dim column = GridExFunctions.GridExColumnCreate(grid, FieldDataType.SCurrency, "Opportunity", "Total", "TOTAL", "Total", True, True)

        Assert.Same(column, grid.RootTable.Columns("Opportunity TOTAL"))
        Assert.Equal("Opportunity TOTAL", column.DataMember)
        Assert.Equal("Total", column.Caption)
        Assert.Equal(TextAlignment.Far, column.TextAlignment)
        Assert.Equal("c", column.FormatString)
        Assert.Equal(TypeCode.Decimal, column.DataTypeCode)
    End Sub

    <Fact>
    Public Sub A_new_column_is_added_with_the_type_settings_of_its_field()
        Dim grid = GridOverTable()
        Dim count = grid.RootTable.Columns.Count
        Dim column = GridExFunctions.GridExColumnCreate(grid, FieldDataType.Date, "Opportunity", "Opportunity CLOSE_DATE", Nothing, "Close date", False, False)

        Assert.Equal(count + 1, grid.RootTable.Columns.Count)
        Assert.Equal("Opportunity CLOSE_DATE", column.Key)
        Assert.False(column.Visible)
        Assert.Equal(EditType.CalendarCombo, column.EditType)
        Assert.Equal(TypeCode.DateTime, column.DataTypeCode)
        Assert.Equal(75, column.Width)
    End Sub

    <Fact>
    Public Sub An_existing_column_keeps_its_caption_and_is_not_hidden_unless_asked()
        Dim grid = GridOverTable()
        Dim first = GridExFunctions.GridExColumnCreate(grid, FieldDataType.String, "Opportunity", "Opportunity Name", Nothing, "Name", True, False)
        first.Caption = "Opportunity"
        Dim again = GridExFunctions.GridExColumnCreate(grid, FieldDataType.String, "Opportunity", "Opportunity Name", Nothing, "Other", False, False)

        Assert.Same(first, again)
        Assert.Equal("Opportunity", again.Caption)
        Assert.True(again.Visible)
        GridExFunctions.GridExColumnCreate(grid, FieldDataType.String, "Opportunity", "Opportunity Name", Nothing, "Other", False, True)
        Assert.Equal("Other", again.Caption)
    End Sub

End Class
