' On grid group header rows, each visible Boolean column's cell shows how many of that group's
' rows hold True.
Imports Janus.Windows.GridEX

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

    Private Sub GridEX1_FormattingRow(sender As Object, e As RowLoadEventArgs)
        If e.Row.RowType = RowType.GroupHeader Then
            Dim c As GridEXColumn
            Dim o As GridEXFilterCondition
            Try
                For Each c In Me.usrGridExGeneric.GridEX.RootTable.Columns
                    If c.Visible And c.DataTypeCode = TypeCode.Boolean Then
                        ' The condition restricts the count to rows whose value in this column
                        ' equals True.
                        o = New GridEXFilterCondition(c, ConditionOperator.Equal, True)
                        ' The Count subtotal under the condition becomes the cell text, so a group
                        ' of five rows with three True gives "3".
                        e.Row.Cells(c).Text = CStr(e.Row.GetSubTotal(c, AggregateFunction.Count, o))
                    End If
                Next
            Catch x As Exception
            End Try
        End If
    End Sub
End Class
