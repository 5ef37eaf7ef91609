Public Class frmLayoutTLP_add

    Dim FolderPath As String
    Sub New(ByVal FolderPath As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.FolderPath = FolderPath
    End Sub

    Private Sub uiBtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnSave.Click

        ' FolderPath must end with a separator; "Layouts\" plus "Daily" checks
        ' "Layouts\Daily.Layout".
        If System.IO.File.Exists(FolderPath & txtLayoutName.Text.Trim & ".Layout") Then
            Dim intResult = MessageBox.Show("Layout already exists." & vbCrLf & "Do you want to replace it?", "Save Layout", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            ' Answering No keeps the dialog open so another name can be typed.
            If intResult <> Windows.Forms.DialogResult.Yes Then Exit Sub
        End If
        Me.DialogResult = DialogResult.OK
        Me.Close()

    End Sub

End Class
