' The two field lists usrAboutCalendar's project settings fill, which no folder holds.
Partial Class usrAboutCalendar

    ''' <summary>
    ''' The project table's field lists. This version of the panel shows none of the table's
    ''' fields (its project options are the table itself, cboProjectCustomTable, and the activity
    ''' type grids), so choosing a table has nothing more to fill.
    ''' </summary>
    Private Sub PopulateDropDownCustomFields()
    End Sub

    ''' <summary>
    ''' The contact field lists of the project options: this version of the panel has none.
    ''' </summary>
    Private Sub PopulateDropDownContactFields()
    End Sub

End Class
