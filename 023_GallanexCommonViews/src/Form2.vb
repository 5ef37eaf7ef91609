''' <summary>
''' Declares two empty handlers, taking paint and Janus GridEX row-load event arguments, that do
''' nothing.
''' </summary>
Public Class Form2


    Private Sub GridEX_Custom1111_Paint(sender As Object, e As PaintEventArgs)

    End Sub

    Private Sub GridEX_Custom1111_FormattingRow(sender As Object, e As Janus.Windows.GridEX.RowLoadEventArgs)

    End Sub
End Class
