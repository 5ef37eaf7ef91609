''' <summary>
''' Single-bar progress form whose EscapeKeyPressed flag shows only whether the latest KeyDown was
''' Escape.
''' </summary>
Public Class frmProgressBarwithTitle
Public EscapeKeyPressed As Boolean = False

	Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub

    Private Sub Form1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        EscapeKeyPressed = (e.KeyCode = System.Windows.Forms.Keys.Escape)

    End Sub
End Class
