Imports System.IO

Public Class frmLayoutTLP_add
    Private FolderPath As String
    Public Sub New(ByVal FolderPath As String)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.FolderPath = FolderPath
    End Sub


    Private Sub uiBtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnSave.Click
        ' FolderPath must end with a separator, as the trimmed name and .Layout are appended
        ' directly.
        If File.Exists(FolderPath & txtLayoutName.Text.Trim & ".Layout") = True Then
            ' Answering No leaves the dialog open to choose another name.
            If MessageBox.Show("Layout already exists." & vbCrLf & "Do you want to replace it?", "Save Layout", _
         MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
        End If

        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub
End Class
