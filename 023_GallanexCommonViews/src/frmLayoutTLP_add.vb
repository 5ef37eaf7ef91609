' Dialog that asks for a layout name and closes with OK, first asking for confirmation when a
' ".Layout" file of that name already exists in the given folder.
Imports System.IO

Public Class frmLayoutTLP_add
    Private FolderPath As String

    Sub New(ByVal FolderPath As String)
        InitializeComponent()
        Me.FolderPath = FolderPath
    End Sub

    Private Sub uiBtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnSave.Click
        ' The path is plain concatenation, so FolderPath must end with a separator: "Layouts\"
        ' plus " Main " gives "Layouts\Main.Layout".
        If File.Exists(Me.FolderPath & txtLayoutName.Text.Trim & ".Layout") Then
            ' Answering No leaves the dialog open so another name can be typed.
            If MessageBox.Show("Layout already exists." & vbCrLf & "Do you want to replace it?", "Save Layout", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Me.DialogResult = DialogResult.OK
                Me.Close()
            End If

        Else
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub
End Class
