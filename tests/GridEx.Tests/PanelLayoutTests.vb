Imports System.IO
Imports Gallanex.Common.GridEx
Imports Janus.Windows.UI.Dock
Imports Xunit

' Docking-panel layouts: a panel's place is saved and loaded back; a missing layout file is written
' from the panels as they are, and the default panel settings are applied after every load.
Public Class PanelLayoutTests

    Private Shared ReadOnly Folder As String = InitFolder()

    Private Shared Function InitFolder() As String
        Dim p = Path.Combine(Path.GetTempPath(), "gridex-panels-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(p)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.Combine(p, "config"))
        Return p
    End Function

    Private Shared Function Manager(panel As UIPanel) As UIPanelManager
        Dim m As New UIPanelManager()
        m.Panels.Add(panel)
        Return m
    End Function

    <Fact>
    Public Sub A_saved_layout_puts_the_panel_back()
        Dim file = Path.Combine(Folder, "panels.xml")
        Dim id = Guid.NewGuid()
        Dim panel As New UIPanel With {.Id = id, .DockStyle = PanelDockStyle.Right}
        panel.AutoHide = True
        PanelFunctions.PanelSaveLayouts(file, Manager(panel))

        Dim other As New UIPanel With {.Id = id, .DockStyle = PanelDockStyle.Left}
        Dim m = Manager(other)
        PanelFunctions.PanelLoadLayouts(file, m)
        Assert.Equal(PanelDockStyle.Right, other.DockStyle)
        Assert.True(other.AutoHide)
        Assert.Equal(CaptionDoubleClickAction.DockAsTabbedDocument, m.DefaultPanelSettings.CaptionDoubleClickAction)
        Assert.False(m.DefaultPanelSettings.CloseButtonVisible)
    End Sub

    <Fact>
    Public Sub A_missing_layout_file_is_written_from_the_panels()
        Dim file = Path.Combine(Folder, "new-panels.xml")
        Dim panel As New UIPanel With {.DockStyle = PanelDockStyle.Bottom}
        Dim m = Manager(panel)
        PanelFunctions.PanelLoadLayouts(file, m)
        Assert.True(System.IO.File.Exists(file))
        Assert.Equal(PanelDockStyle.Bottom, panel.DockStyle)
        Assert.Equal(TabDisplayMode.ToolTipText, m.DefaultPanelSettings.AutoHideTabDisplay)
    End Sub

End Class
