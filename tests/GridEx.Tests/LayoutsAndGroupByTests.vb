Imports System.IO
Imports Gallanex.Common.GridEx
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI.CommandBars
Imports Janus.Windows.UI.Dock
Imports Xunit

' The toolbar and panel layouts and the group-by dialog.
Public Class ToolbarFunctionsTests

    <Fact>
    Public Sub A_factory_layout_that_fails_to_load_is_kept()
        Dim folder = Path.Combine(Path.GetTempPath(), "gridex81-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Dim file = Path.Combine(folder, "toolbar.xml")
        Dim factory = Path.Combine(folder, "factory.xml")
        ToolbarFunctions.ToolbarSaveLayout(file, New UICommandManager())
        System.IO.File.WriteAllText(factory, "not a layout")

        ToolbarFunctions.ToolbarLoadLayout(file, factory, New UICommandManager(), False)
        Assert.True(System.IO.File.Exists(factory))
    End Sub

End Class

Public Class PanelFunctionsTests

    <Fact>
    Public Sub A_layout_that_fails_to_load_can_be_saved_over()
        Dim folder = Path.Combine(Path.GetTempPath(), "gridex81-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Dim file = Path.Combine(folder, "panels.xml")
        System.IO.File.WriteAllText(file, "not a layout")
        Dim id = Guid.NewGuid()
        Dim m As New UIPanelManager()
        m.Panels.Add(New UIPanel With {.Id = id, .DockStyle = PanelDockStyle.Right})
        PanelFunctions.PanelLoadLayouts(file, m)

        PanelFunctions.PanelSaveLayouts(file, m)
        Dim other As New UIPanel With {.Id = id, .DockStyle = PanelDockStyle.Left}
        Dim m2 As New UIPanelManager()
        m2.Panels.Add(other)
        PanelFunctions.PanelLoadLayouts(file, m2)
        Assert.Equal(PanelDockStyle.Right, other.DockStyle)
    End Sub

End Class

Public Class GroupByHiddenColumnTests

    <Fact>
    Public Sub A_first_group_on_a_hidden_column_leaves_the_visible_group()
        Dim table As New DataTable("Contacts")
        table.Columns.Add("Name", GetType(String))
        table.Columns.Add("City", GetType(String))
        table.Rows.Add("Alex Reed", "Boston")
        Dim grid As New Janus.Windows.GridEX.GridEX()
        grid.DataSource = table
        grid.RetrieveStructure(False)
        Dim name = grid.RootTable.Columns(0)
        Dim city = grid.RootTable.Columns(1)
        name.Visible = False
        grid.RootTable.Groups.Add(New GridEXGroup With {.Column = name})
        grid.RootTable.Groups.Add(New GridEXGroup With {.Column = city})

        Using dialog As New frmGroupBy(grid)
            Dim groups = dialog.getGroups()
            Assert.Single(groups)
            Assert.Same(city, groups(0).Column)
        End Using
    End Sub

End Class
