Imports Xunit
Imports Gallanex.Common.Classes

''' <summary>Issue 89: the text and picker controls.</summary>
Public Class TextControlsMends89Tests

    ''' <summary>Switching on the indicator of a tab that has no row yet adds the row, switched on.</summary>
    <Fact>
    Sub IndicatorStatusOfANewTabIsStoredAsGiven()
        Dim Tabs As Data.DataTable = TabIndicators.TabsTable()

        Assert.True(TabIndicators.SetIndicatorStatus(Tabs, "notesTab", "Notes", "Act.UI.IOtherView", Nothing, True))

        Assert.Equal(1, Tabs.Rows.Count)
        Assert.True(CBool(Tabs.Rows(0).Item("Status")))
    End Sub

End Class
