' Collects a user name in a dialog: OK refuses an empty name with a warning and returns focus to
' the box.
Imports System
Imports System.Security.Cryptography

Public Class frmLoginDeleteEntity
    Inherits CustomControls.FormGallanex

    Private Sub OK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uibtnOK.Click
        If txtUsername.Text = String.Empty Then
            MessageBox.Show("Please enter a user name.")
            txtUsername.Focus()
            Exit Sub
        End If

        ' Callers read DialogResult to tell a confirmed entry from a cancelled one.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uibtnCancel.Click
        Me.Close()
    End Sub
End Class
