' The two-bar progress window of the geocoding jobs (Classes' GeoCode, the views' settings window): no
' folder holds it. ProgressBar1 counts the files with lblTop under it, ProgressBar2 the records of the
' current file with lblBottom ("n of m"); Escape asks the running job to stop, as in
' frmProgressBarDualwithTitle.
Public Class frmProgressBarDual

    Public EscapeKeyPressed As Boolean = False

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub frmProgressBarDual_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        EscapeKeyPressed = (e.KeyCode = System.Windows.Forms.Keys.Escape)
    End Sub

End Class
