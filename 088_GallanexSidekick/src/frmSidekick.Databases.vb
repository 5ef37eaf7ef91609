''' <summary>
''' The database list of the welcome panel: Log On (or a double click on a database) opens the
''' database chosen in the list; Remove takes the chosen one off the list.
''' </summary>
Partial Public Class frmSidekick

    Private Sub uiBtnLogin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnLogin.Click, lbDatabases.DoubleClick
        Try
            Dim Database As Gallanex.Common.Classes.Objects.ObjectNamed = TryCast(lbDatabases.SelectedItem, Gallanex.Common.Classes.Objects.ObjectNamed)
            If Database Is Nothing Then Exit Sub
            LoginToACTDatabase(CStr(Database.Value))
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "uiBtnLogin_Click")
        End Try
    End Sub

    Private Sub uiBtnRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnRemove.Click
        If lbDatabases.SelectedItem Is Nothing Then Exit Sub
        DataBaseListRemove()
    End Sub

End Class
