' The plain progress window that the views and lists show while they work through selected records
' (oProgressBar.ProgressBar1): no folder holds it; it is frmProgressBarwithTitle without the titles.
Public Class frmProgressBar

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

End Class
