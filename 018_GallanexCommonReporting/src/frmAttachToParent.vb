''' <summary>
''' Enables the OK button only while a list item is selected.
''' </summary>
Public Class frmAttachToParent
    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        ' SelectedIndex is -1 when nothing is selected.
        If ListBox1.SelectedIndex > -1 Then
            uiBtnOK.Enabled = True
        Else
            uiBtnOK.Enabled = False
        End If

    End Sub
End Class
