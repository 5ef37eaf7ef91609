Imports System.IO
Imports System.Windows.Forms
Imports Gallanex.Common.Views
Imports Xunit

''' <summary>
''' The views' dialogs: the calendar's resource set builder and the memory settings window.
''' </summary>
Public Class ResourceSetMemoryAndRuleDialogTests

    ''' <summary>
    ''' Save on a new resource set with nothing selected, where the database has no resources, asks for an item and
    ''' leaves the builder open (it set the empty available list's index 0 and threw).
    ''' </summary>
    <Fact>
    Public Sub SavingAnEmptySetWithNoResourcesAsksForAnItem()
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "sets-" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
        Using Builder As New frmResourceSetBuilder(Nothing, Nothing, Folder, True), Answers As New Timer With {.Interval = 150}
            AddHandler Answers.Tick, Sub()
                                         For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
                                             If F.Visible AndAlso F.GetType().FullName.Contains("MessageBox") Then F.DialogResult = DialogResult.OK
                                         Next
                                     End Sub
            Builder.Show()
            DesignerTests.Find(Of Control)(Builder, "txtSetName").Text = "Rooms"
            Answers.Start()
            DesignerTests.Find(Of Button)(Builder, "uiBtnSave").PerformClick()
            Assert.True(Builder.Visible)
            Assert.False(File.Exists(Folder & "Rooms.res"))
        End Using
    End Sub

    ''' <summary>
    ''' Reset Defaults in the memory settings window, opened as the about window's memory tab opens it, leaves it open,
    ''' and Save then returns OK with the defaults (the button's Cancel result closed it and the defaults were dropped).
    ''' </summary>
    <Fact>
    Public Sub ResetDefaultsLeavesTheSettingsOpenForSave()
        Using Settings As New frmSettings(), Clicks As New Timer With {.Interval = 150}
            Dim Ticks As Integer = 0
            AddHandler Clicks.Tick, Sub()
                                        Ticks += 1
                                        If Ticks = 1 Then DesignerTests.Find(Of Button)(Settings, "UiButton2").PerformClick()
                                        If Ticks = 2 Then
                                            Clicks.Stop()
                                            DesignerTests.Find(Of Button)(Settings, "uibtnSave").PerformClick()
                                        End If
                                    End Sub
            Clicks.Start()
            Assert.Equal(DialogResult.OK, Settings.ShowDialog())
            Assert.Equal(CheckState.Checked, DesignerTests.Find(Of CheckBox)(Settings, "chkManageMemoryAutomatically").CheckState)
        End Using
    End Sub

    ''' <summary>
    ''' Add in the opportunity list's colour-rule editor (frmRulesOLP), while a rule on another field than the new rule's
    ''' is loaded, keeps that rule's field (the field box took the new rule's field before the switch, and the rule left
    ''' was saved with it).
    ''' </summary>
    <Fact>
    Public Sub AddingAColourRuleKeepsTheFieldOfTheRuleLeft()
        Dim Data As New DataTable
        Data.Columns.Add("OPPORTUNITY Name", GetType(String))
        Data.Columns.Add("Amount", GetType(Integer))
        Data.Rows.Add("Order", 15)
        Dim Grid As New Janus.Windows.GridEX.GridEX
        Grid.SetDataBinding(Data, "")
        Grid.RetrieveStructure()
        Dim Rules As New ArrayList
        For Each Field As String In {"OPPORTUNITY Name", "Amount"}
            Dim Rule As New Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition(Drawing.Color.Black)
            Rule.Key = Field
            Rule.Column = Grid.RootTable.Columns(Field)
            Rule.ConditionOperator = Janus.Windows.GridEX.ConditionOperator.NotIsEmpty
            Rule.FilterType = "VALUE"
            Rules.Add(Rule)
        Next
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "olp-" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
        Using Editor As New frmRulesOLP(Nothing, Nothing, Nothing, New Gallanex.Common.Classes.Preferences_OpportunityList(Folder, Folder)), Clicks As New Timer With {.Interval = 200}
            AddHandler Clicks.Tick, Sub()
                                        Clicks.Stop()
                                        DesignerTests.Find(Of Button)(Editor, "uiBtnAdd").PerformClick()
                                        Editor.Close()
                                    End Sub
            Editor.AryConditions = Rules
            Editor.oGrid = Grid
            Editor.CurrentRow = 1
            Editor.oDataSetRule = New Gallanex.Common.GridEx.Rules
            Editor.TableNameRule = Folder & "rules.xml"
            Clicks.Start()
            Editor.ShowDialog(Grid.RootTable)
        End Using
        Assert.Equal(3, Rules.Count)
        Assert.Equal("Amount", DirectCast(Rules(1), Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition).Column.Key)
    End Sub

End Class
