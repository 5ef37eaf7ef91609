Imports Xunit
Imports Gallanex.Common.Classes

''' <summary>The tab indicators (TabIndicators) and the number box (TextBoxNumericGallanex).</summary>
Public Class TabIndicatorsAndNumberBoxTests

    ''' <summary>Switching on the indicator of a tab that has no row yet adds the row, switched on.</summary>
    <Fact>
    Sub IndicatorStatusOfANewTabIsStoredAsGiven()
        Dim Tabs As Data.DataTable = TabIndicators.TabsTable()

        Assert.True(TabIndicators.SetIndicatorStatus(Tabs, "notesTab", "Notes", "Act.UI.IOtherView", Nothing, True))

        Assert.Equal(1, Tabs.Rows.Count)
        Assert.True(CBool(Tabs.Rows(0).Item("Status")))
    End Sub

    ''' <summary>A number box on a field that is not Money shows a fractional value with its fraction.</summary>
    <Fact>
    Sub NumberBoxShowsTheFractionOfAValue()
        Using Box As New CustomControls.TextBoxNumericGallanex
            Box.ACTFieldDescriptor = New Act.Framework.CustomEntities.CustomEntityFieldDescriptor()
            Box.DecimalDigits = 2

            Box.Value = 3.75D

            Assert.Equal((3.75D).ToString("n2"), Box.Text)
        End Using
    End Sub

End Class
