Imports System.Windows.Forms
Imports Gallanex.Common.Views
Imports Xunit

''' <summary>
''' The update-opportunities dialog.
''' </summary>
Public Class UpdateOpportunitiesStagesTests

    ''' <summary>
    ''' With no opportunity at a stage, the sales process has no stages: the dialog still opens, lists
    ''' none and updates no stage.
    ''' </summary>
    <Fact>
    Public Sub UpdateOpportunitiesOpensForAProcessWithoutStages()
        Dim App As Act.UI.ActApplication = GenericViewTests.LogOn(Sub(Data) Data.Descendants("Stage").Remove())
        Try
            Using form As New UpdateOpportunities(App.ActFramework, Nothing)
                form.Show()
                form.UpdateProcessStage = True
                Assert.Empty(DirectCast(form.Controls.Find("cboStage", True)(0), ComboBox).Items)
                Assert.Null(form.GetOppStage())
            End Using
        Finally
            App.Close()
        End Try
    End Sub

End Class
