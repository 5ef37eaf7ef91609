''' <summary>
''' Dialog for choosing users: callers set the label and OK caption, show it modally, then read its
''' result and list selection. The split checkbox switches the list between single and multiple
''' selection.
''' </summary>
Public Class frmUsers

    Public Sub SetLblText(ByVal sLblText As String)
        lblText.Text = sLblText
    End Sub

    Public Sub SetbtnText(ByVal sBtnText As String)
        uiBtnOK.Text = sBtnText
    End Sub

    Private Sub uiBtnReassign_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        ' Setting DialogResult before Close lets a ShowDialog caller tell confirmation apart from
        ' Cancel, which closes without setting a result.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub uiBtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnCancel.Click
        Me.Close()
    End Sub

    Private Sub lstUsers_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstUsers.SelectedIndexChanged
        ' OK starts disabled in the designer and is enabled only while a user is selected.
        uiBtnOK.Enabled = lstUsers.SelectedIndices.Count > 0
    End Sub

    Private Sub uiChkSplit_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiChkSplit.CheckedChanged
        If uiChkSplit.Checked = True Then
            ' MultiSimple makes each click toggle an item, so several users can be selected at
            ' once.
            lstUsers.SelectionMode = SelectionMode.MultiSimple
        Else
            lstUsers.SelectionMode = SelectionMode.One
        End If
    End Sub

End Class
