Imports System.Windows.Forms
Imports Gallanex.Common.Views
Imports Gallanex.Common.Utilities
Imports Xunit

''' <summary>
''' The generic view (usrViewGeneric) on the sample database, as GenericViewTests makes it (the built
''' copy of usrViewGeneric.60).
''' </summary>
Public Class GenericViewClearedSelectionTests

    ''' <summary>
    ''' When the grid's selection is cleared, the "Selected" count shows 0, not the count of the selection before.
    ''' </summary>
    <Fact>
    Public Sub ClearingTheSelectionShowsNoneSelected()
        Dim App As Act.UI.ActApplication = GenericViewTests.LogOn()
        Try
            Using form As New Form
                Dim View As usrViewGeneric = GenericViewTests.NewView(App, Gallanex.Common.Classes.ACTData.ACTTableName.CONTACT, "Contact")
                form.Controls.Add(View)
                form.Show()
                View.RefreshList(True)
                Dim Grid As Janus.Windows.GridEX.GridEX = DirectCast(View.Controls.Find("GridEX", True)(0), Janus.Windows.GridEX.GridEX)
                Dim Label As Control = View.Controls.Find("lblSelectedText", True)(0)

                Grid.SelectedItems.Add(0)
                Grid.SelectedItems.Add(1)
                Assert.Equal("Selected 2", Label.Text)

                DirectCast(Grid, DataGridView).CurrentCell = Nothing
                Grid.SelectedItems.Clear()

                Assert.Equal(0, Grid.SelectedItems.Count)
                Assert.Equal("Selected 0", Label.Text)
            End Using
        Finally
            App.Close()
        End Try
    End Sub

End Class
