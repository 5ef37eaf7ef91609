''' <summary>
''' OK is enabled only while the list box has a selection; index -1 means none.
''' </summary>
Public Class frmAttachToParent

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        If ListBox1.SelectedIndex > -1 Then
            uiBtnOK.Enabled = True
        Else
            uiBtnOK.Enabled = False
        End If
    End Sub
End Class
