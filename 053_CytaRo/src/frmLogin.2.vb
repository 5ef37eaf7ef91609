' Login dialog titled by its constructor argument; OK and Cancel both just close it, and neither
' handler here records which one was pressed.
Imports System.Windows.Forms

Public Class frmLogin
    Sub New(ByVal title As String)
        InitializeComponent()
        Me.Text = title
    End Sub

    'Close form
    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        Me.Close()
    End Sub

    'Cancel and close form
    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnCancel.Click
        Me.Close()
    End Sub

End Class
