Imports System.IO
Imports System.Windows.Forms
Imports Gallanex.Common.Views
Imports Xunit

''' <summary>
''' The calendar's colour-rule editor (frmRulesCVP), opened as UsrViewCalendar's OpenColorRules opens it.
''' </summary>
Public Class RuleEditorTests

    ''' <summary>
    ''' A "between 10 and 20" rule that is opened, renamed and saved keeps its second value.
    ''' </summary>
    <Fact>
    Public Sub ColourRuleEditorKeepsTheSecondValueOfABetweenRule()
        Dim Data As New DataTable
        Data.Columns.Add("Name", GetType(String))
        Data.Columns.Add("Amount", GetType(Integer))
        Data.Rows.Add("Order", 15)
        Dim Grid As New Janus.Windows.GridEX.GridEX
        Grid.SetDataBinding(Data, "")
        Grid.RetrieveStructure()

        Dim Rule As New Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition(Drawing.Color.Black)
        Rule.Key = "Mid-size"
        Rule.Column = Grid.RootTable.Columns("Amount")
        Rule.ConditionOperator = Janus.Windows.GridEX.ConditionOperator.Between
        Rule.FilterType = "VALUE"
        Rule.Value1 = 10
        Rule.Value2 = 20

        Dim Closer As New Timer With {.Interval = 200}
        AddHandler Closer.Tick, Sub()
                                    For Each F As frmRulesCVP In Application.OpenForms.OfType(Of frmRulesCVP)().Where(Function(W) W.Visible).ToList()
                                        Closer.Stop()
                                        Dim Name As TextBox = DirectCast(F.Controls.Find("txtName", True)(0), TextBox)
                                        Name.Text = "Mid-size orders"
                                        DirectCast(F.Controls.Find("uiBtnSave", True)(0), Button).PerformClick()
                                        F.Close()
                                    Next
                                End Sub
        Using Editor As New frmRulesCVP(Nothing)
            Editor.AryConditions = New ArrayList From {Rule}
            Editor.oGrid = Grid
            Editor.CurrentRow = 0
            Editor.FirstRow = 0
            Editor.oDataSetRule = New Gallanex.Common.GridEx.Rules
            Editor.TableNameRule = Path.Combine(Path.GetTempPath(), "rules-" & Guid.NewGuid().ToString("N") & ".xml")
            Closer.Start()
            Editor.ShowDialog(Grid.RootTable)
        End Using
        Closer.Dispose()

        Assert.Equal("Mid-size orders", Rule.Key)
        Assert.Equal(20, CInt(Rule.Value2))
    End Sub

End Class
