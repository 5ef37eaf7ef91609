''' <summary>
''' Extends Janus column collections to show each column's matching value from a DataRow in a
''' message box, one box per column.
''' </summary>
Module GridExExtensions
    <Runtime.CompilerServices.Extension()> _
    Public Sub Render(ByVal sender As Janus.Data.ColumnCollection, ByVal aRow As DataRow)
        Dim aColumn As Janus.Data.Column
        Dim Total As Object

        For Each aColumn In sender
            ' The row is indexed by the column's name, so every grid column needs a same-named
            ' field in the row's table.
            Total = aRow(aColumn.Name)
            MsgBox(Convert.ToString(Total))
        Next

    End Sub

End Module
