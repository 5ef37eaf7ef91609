Imports Gallanex.Common.GridEx
Imports Janus.Windows.GridEX
Imports Xunit

' The group-by dialog over a grid bound to a DataTable: it reads the grid's columns and groups.
Public Class GroupByTests

    Private Shared Function GridOverTable() As Janus.Windows.GridEX.GridEX
        Dim table As New DataTable("Contacts")
        table.Columns.Add("Name", GetType(String))
        table.Columns.Add("City", GetType(String))
        table.Columns.Add("Phone", GetType(String))
        table.Rows.Add("Alex Reed", "Boston", "555-0100")
        table.Rows.Add("Dana Cole", "Denver", "555-0101")
        Dim grid As New Janus.Windows.GridEX.GridEX()
        grid.DataSource = table
        grid.RetrieveStructure(False)
        Return grid
    End Function

    <Fact>
    Public Sub Groups_of_the_grid_come_back_from_the_dialog()
        Dim grid = GridOverTable()
        Dim city = grid.RootTable.Columns(1)
        Dim name = grid.RootTable.Columns(0)
        grid.RootTable.Groups.Add(New GridEXGroup With {.Column = city, .SortOrder = SortOrder.Descending})
        grid.RootTable.Groups.Add(New GridEXGroup With {.Column = name})

        Using dialog As New frmGroupBy(grid)
            Dim groups = dialog.getGroups()
            Assert.Equal(2, groups.Length)
            Assert.Same(city, groups(0).Column)
            Assert.Equal(SortOrder.Descending, groups(0).SortOrder)
            Assert.Same(name, groups(1).Column)
            Assert.Equal(SortOrder.Ascending, groups(1).SortOrder)
        End Using
    End Sub

    <Fact>
    Public Sub A_grid_without_groups_gives_no_groups()
        Using dialog As New frmGroupBy(GridOverTable())
            Assert.Empty(dialog.getGroups())
            Assert.Equal(GroupMode.Default, dialog.getGroupMode())
        End Using
    End Sub

End Class
