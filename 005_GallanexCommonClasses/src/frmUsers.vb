' Dialog for picking users: the caller may set the caption and OK text before showing it,
' selecting any user enables OK, and the split checkbox switches the list between single and
' multiple selection.
Imports Gallanex.Common.Classes.CustomControls

Partial Public Class frmUsers
    Inherits FormGallanex
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Sets the form's caption, not a label control.
    ''' </summary>
    Public Sub SetLblText(ByVal sLblText As String)
        Me.Text = sLblText
    End Sub

    Public Sub SetbtnText(ByVal sBtnText As String)
        Me.uiBtnOK.Text = sBtnText
    End Sub
    Private Sub uiBtnReassign_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        ' Setting DialogResult before closing is what lets the caller tell OK apart from Cancel,
        ' which closes without setting it.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub uiBtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnCancel.Click
        Me.Close()
    End Sub

    Private Sub lstUsers_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstUsers.SelectedIndexChanged
        ' OK starts disabled in the designer; it stays enabled only while a user is selected.
        uiBtnOK.Enabled = lstUsers.SelectedIndices.Count > 0
    End Sub

    Private Sub uiChkSplit_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiChkSplit.CheckedChanged
        If uiChkSplit.Checked Then
            ' MultiSimple toggles each item on click without needing Ctrl or Shift.
            lstUsers.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Else
            lstUsers.SelectionMode = System.Windows.Forms.SelectionMode.One
        End If
    End Sub
End Class
