Imports System.IO
Imports Gallanex.Common.GridEx
Imports Janus.Windows.UI.CommandBars
Imports Xunit

' Toolbar layouts: saved to a file and loaded back; an empty layout falls back to the factory one;
' a file that is no layout is deleted.
Public Class LayoutTests

    Private Shared ReadOnly Folder As String = InitFolder()

    Private Shared Function InitFolder() As String
        Dim p = Path.Combine(Path.GetTempPath(), "gridex-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(p)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.Combine(p, "config"))
        Return p
    End Function

    Private Shared Function Manager(ParamArray keys() As String) As UICommandManager
        Dim m As New UICommandManager()
        For Each k In keys
            m.Commands.Add(New UICommand(k, k & " text"))
        Next
        Return m
    End Function

    <Fact>
    Public Sub Toolbar_layout_saved_and_loaded_keeps_the_commands()
        Dim file = Path.Combine(Folder, "sub", "toolbar.xml")
        ToolbarFunctions.ToolbarSaveLayout(file, Manager("New", "Print"))

        Dim loaded As New UICommandManager()
        ToolbarFunctions.ToolbarLoadLayout(file, "", loaded, False)
        Assert.Equal(2, loaded.Commands.Count)
        Assert.Equal("Print text", loaded.Commands("Print").Text)
    End Sub

    <Fact>
    Public Sub An_empty_layout_loads_the_factory_layout()
        Dim file = Path.Combine(Folder, "empty.xml")
        Dim factory = Path.Combine(Folder, "factory.xml")
        ToolbarFunctions.ToolbarSaveLayout(file, Manager())
        ToolbarFunctions.ToolbarSaveLayout(factory, Manager("Export"))

        Dim loaded As New UICommandManager()
        ToolbarFunctions.ToolbarLoadLayout(file, factory, loaded, False)
        Assert.Equal("Export", loaded.Commands(0).Key)
    End Sub

    <Fact>
    Public Sub A_file_that_is_no_layout_is_deleted_and_changes_nothing()
        Dim file = Path.Combine(Folder, "broken.xml")
        System.IO.File.WriteAllText(file, "not a layout")
        Dim m = Manager("Keep")
        ToolbarFunctions.ToolbarLoadLayout(file, "", m, False)
        Assert.False(System.IO.File.Exists(file))
        Assert.Equal("Keep", m.Commands(0).Key)
    End Sub

End Class
