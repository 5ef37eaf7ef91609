' Shows a grid column's properties in a property grid for viewing or editing; OK closes the form.
Imports Janus.Windows.GridEX

Public Class frmSelectColumnDetails

    Public Sub SetPropertyGrid(ByVal cColumn As GridEXColumn)
        Me.propertyGrid1.SelectedObject = cColumn
    End Sub

    Private Sub uiBtnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        Me.Close()
    End Sub
End Class
