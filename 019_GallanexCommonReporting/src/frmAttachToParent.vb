''' <summary>
''' Keeps the OK button enabled only while the list box has a selected item; a SelectedIndex of -1,
''' meaning no selection, disables it again.
''' </summary>
Public Class frmAttachToParent

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        If Me.ListBox1.SelectedIndex > -1 Then
            Me.uiBtnOK.Enabled = True
        Else
            Me.uiBtnOK.Enabled = False
        End If

    End Sub
End Class
