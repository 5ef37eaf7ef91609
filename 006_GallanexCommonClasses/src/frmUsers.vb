''' <summary>
''' Lets the caller choose one or more users from a list and confirm the choice. Before showing the
''' dialog, a caller can change the window caption and the OK button text. OK returns
''' DialogResult.OK, while Cancel closes without setting it. The split checkbox switches the list
''' between single and multiple selection.
''' </summary>
Public Class frmUsers

#Region " Public Methods "

    ''' <summary>
    ''' Despite the name, this sets the window caption rather than a label.
    ''' </summary>
    Public Sub SetLblText(ByVal sLblText As String)
        Me.Text = sLblText
    End Sub

    Public Sub SetbtnText(ByVal sBtnText As String)
        uiBtnOK.Text = sBtnText
    End Sub

#End Region

#Region " Event Handlers "

    ''' <summary>
    ''' Despite the name, this handles the OK button.
    ''' </summary>
    Private Sub uiBtnReassign_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub uiBtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnCancel.Click

        Me.Close()

    End Sub

    Private Sub lstUsers_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstUsers.SelectedIndexChanged

        ' The OK button starts disabled in the designer and is enabled only while a user is selected.
        Me.uiBtnOK.Enabled = Me.lstUsers.SelectedIndices.Count > 0

    End Sub

    ''' <summary>
    ''' When split is checked, each click toggles a user's selection; otherwise only one user can be
    ''' selected.
    ''' </summary>
    Private Sub uiChkSplit_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiChkSplit.CheckedChanged

        If Me.uiChkSplit.Checked Then
            Me.lstUsers.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Else
            Me.lstUsers.SelectionMode = System.Windows.Forms.SelectionMode.One
        End If

    End Sub

#End Region

End Class
