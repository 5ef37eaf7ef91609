Imports System.IO
Imports System.Linq
Imports Xunit
Imports Gallanex.UI.SolutionsInstaller

''' <summary>040's menu functions on the host's main window after logon.</summary>
Public Class SolutionsInstallerTests

    Private Shared Function MenuItem(ByVal Items As ToolStripItemCollection, ByVal Urn As String) As ToolStripMenuItem
        For Each Item As ToolStripMenuItem In Items.OfType(Of ToolStripMenuItem)()
            If Item.Name = Urn Then Return Item
            Dim Found As ToolStripMenuItem = MenuItem(Item.DropDownItems, Urn)
            If Found IsNot Nothing Then Return Found
        Next
        Return Nothing
    End Function

    <Fact>
    Public Sub AddedMenuItemRunsItsHandlerAndRemovedItemLeavesTheMenu()
        Dim Data As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), Data)
        Dim App As New Act.UI.ActApplication
        App.Show()
        App.Logon(Data, "Alex Reed", "")
        Dim Urn As String = "act-ui://com.act/application/menu/tools/solutions"
        Dim Ran As String = Nothing

        ACTAPPFunctions.AddMenuItem(Urn, "Solutions", Sub(u) Ran = u, App)
        Dim Item As ToolStripMenuItem = MenuItem(App.MainMenuStrip.Items, Urn)
        Assert.Equal("Solutions", Item.Text)
        Item.PerformClick()
        Assert.Equal(Urn, Ran)

        ACTAPPFunctions.RemoveMenuItem(Urn, App)
        Assert.Null(MenuItem(App.MainMenuStrip.Items, Urn))
        Assert.False(ACTAPPFunctions.MenuItemExists(Urn, App))
        App.Close()
        File.Delete(Data)
    End Sub
End Class
