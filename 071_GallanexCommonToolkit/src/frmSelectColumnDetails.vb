' Shows a Janus grid column in a property grid so its settings can be edited in place; OK only
' closes the form.
Option Strict On

Imports Gallanex.Common.Classes.CustomControls
Imports Janus.Windows.GridEX
Public Class frmSelectColumnDetails

    Public Sub SetPropertyGrid(ByVal cColumn As GridEXColumn)
        propertyGrid1.SelectedObject = (cColumn) 'set item
    End Sub

    Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        Me.Close()
    End Sub


End Class
