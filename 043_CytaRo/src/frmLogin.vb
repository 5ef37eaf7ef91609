''' <summary>
''' Shows a form titled with the caller's text, and the OK and Cancel handlers each only close it.
''' </summary>
Public Class frmLogin

    Public Sub New(ByVal title As String)
        InitializeComponent()
        Me.Text = title

    End Sub

    Private Sub OK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnOK.Click
        Me.Close()
    End Sub

    Private Sub Cancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnCancel.Click
        Me.Close()
    End Sub

End Class
