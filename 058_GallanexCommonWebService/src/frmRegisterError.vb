' Closes the registration error form when its close button is clicked.
Imports System.Net.Mail
Friend Class frmRegisterError

    Private Sub uiBtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnClose.Click
        Me.Close()
    End Sub
End Class
