Imports System.IO
Imports Xunit
Imports Gallanex.UI.SolutionsInstaller

''' <summary>040's menu functions on the host's main window after logon.</summary>
Public Class SolutionsInstallerTests

    <Fact>
    Public Sub AddedMenuItemRunsItsHandlerAndRemovedItemLeavesTheMenu()
        Dim Data As String = Host.SampleCopy()
        Dim App As New Act.UI.ActApplication
        App.Show()
        App.Logon(Data, "Alex Reed", "")
        Dim Urn As String = "act-ui://com.act/application/menu/tools/solutions"
        Dim Ran As String = Nothing

        ACTAPPFunctions.AddMenuItem(Urn, "Solutions", Sub(u) Ran = u, App)
        Dim Item As ToolStripMenuItem = Host.MenuItem(App, Urn)
        Assert.Equal("Solutions", Item.Text)
        Item.PerformClick()
        Assert.Equal(Urn, Ran)

        ACTAPPFunctions.RemoveMenuItem(Urn, App)
        Assert.Null(Host.MenuItem(App, Urn))
        Assert.False(ACTAPPFunctions.MenuItemExists(Urn, App))
        App.Close()
        File.Delete(Data)
    End Sub
End Class
