' Adds a ColumnChanging handler to the nested AvailViewsDataTable, which checks by name whether
' the changing column is CalendarSwitch.
Partial Class ModuleOptions


	Partial Class AvailViewsDataTable

        ''' <summary>
        ''' The DataTable raises this before a proposed value is stored in any row's column.
        ''' </summary>
        Private Sub AvailViewsDataTable_ColumnChanging(sender As Object, e As DataColumnChangeEventArgs) Handles Me.ColumnChanging
            If (e.Column.ColumnName = Me.CalendarSwitchColumn.ColumnName) Then
            End If

        End Sub

    End Class

End Class
