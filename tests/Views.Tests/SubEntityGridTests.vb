Imports System.Windows.Forms
Imports Gallanex.Common.Views
Imports Xunit

''' <summary>
''' The list grids.
''' </summary>
Public Class SubEntityGridTests

    ''' <summary>
    ''' In the sub-entity grid (usrGridExSubEntity), a left click on the first row while several other rows are selected
    ''' adds the first row to the selection (its position 0 was taken for no row).
    ''' </summary>
    <Fact>
    Public Sub AClickOnTheFirstRowAddsItToASelectionOfSeveralRows()
        Using form As New Form With {.Width = 600, .Height = 400}
            Dim SubEntity As New usrGridExSubEntity(Nothing, Nothing, Nothing) With {.Dock = DockStyle.Fill}
            form.Controls.Add(SubEntity)
            form.Show()
            Dim Grid As Janus.Windows.GridEX.GridEX = SubEntity.GridEXSubEntity
            Dim Rows As New DataTable
            Rows.Columns.Add("Name")
            For Each Name As String In {"Ames", "Baker", "Cole", "Dunn"}
                Rows.Rows.Add(Name)
            Next
            Grid.SetDataBinding(Rows, "")
            Grid.SelectionMode = Janus.Windows.GridEX.SelectionMode.MultipleSelection
            Application.DoEvents()
            Grid.ClearSelection()
            Grid.Rows(2).Selected = True
            Grid.Rows(3).Selected = True

            Dim FirstRow As Drawing.Rectangle = Grid.GetRowDisplayRectangle(0, False)
            GetType(usrGridExSubEntity).GetMethod("GridEXSubEntity_MouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(SubEntity,
                New Object() {Grid, New MouseEventArgs(MouseButtons.Left, 1, FirstRow.X + FirstRow.Width \ 2, FirstRow.Y + FirstRow.Height \ 2, 0)})

            Assert.True(Grid.Rows(0).Selected)
        End Using
    End Sub

End Class
