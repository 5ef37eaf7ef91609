''' <summary>
''' Shows a list of users with a confirm button, a cancel button and a split check box. Callers can
''' relabel the panel and the confirm button before showing it. Confirming sets DialogResult to OK
''' and then closes. Cancelling only closes, which a modal dialog reports as Cancel. The check box
''' switches the list between single and multiple selection.
''' </summary>
Public Class frmUsers
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    Public Sub SetLblText(ByVal sLblText As String)
        pnlMain.Text = sLblText
    End Sub
    Public Sub SetbtnText(ByVal sBtnText As String)
        uiBtnOK.Text = sBtnText
    End Sub

    Private Sub uiBtnReassign_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        DialogResult = DialogResult.OK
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
        If uiChkSplit.Checked Then
            ' In MultiSimple mode each click toggles an item, so several users can be selected
            ' without modifier keys.
            lstUsers.SelectionMode = SelectionMode.MultiSimple
        Else
            lstUsers.SelectionMode = SelectionMode.One
        End If
    End Sub
End Class
