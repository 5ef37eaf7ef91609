' Handles value changes in the AvailViews table, singling out the CalendarSwitch column before
' each change is applied.
Partial Class ModuleOptions
    Partial Class AvailViewsDataTable

        Private Sub AvailViewsDataTable_ColumnChanging(sender As System.Object, e As System.Data.DataColumnChangeEventArgs) Handles Me.ColumnChanging
            ' Matches by column name, so only edits to the CalendarSwitch column reach this
            ' branch.
            If (e.Column.ColumnName = Me.CalendarSwitchColumn.ColumnName) Then
            End If

        End Sub

    End Class

End Class
