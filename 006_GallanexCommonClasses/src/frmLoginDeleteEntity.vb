''' <summary>
''' Dialog that sets DialogResult OK only after a user name is entered; Cancel closes it without
''' setting OK.
''' </summary>
Public Class frmLoginDeleteEntity
    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uibtnOK.Click
        ' Only an exactly empty name is rejected, so a name of only spaces passes.
        If txtUsername.Text = String.Empty Then
            MessageBox.Show("Please enter a user name.")
            txtUsername.Focus()
            Return
        End If
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uibtnCancel.Click
        Me.Close()
    End Sub

End Class
