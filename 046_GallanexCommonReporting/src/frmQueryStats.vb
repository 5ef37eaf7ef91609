''' <summary>
''' Shows the passed statistics text, or an empty DATASET element when it is empty or Nothing, with
''' the caret at the end.
''' </summary>
Public Class frmQueryStats

    Public Sub New(ByVal QueryStatString As String)
        InitializeComponent()

        If QueryStatString = String.Empty Then
            txtQueryStats.Text = "<DATASET></DATASET>"
        Else
            txtQueryStats.Text = QueryStatString
        End If

        txtQueryStats.SelectionStart = txtQueryStats.Text.Length

    End Sub

End Class
