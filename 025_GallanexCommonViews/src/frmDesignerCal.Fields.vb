' The two field lists frmDesignerCal's LoadPreferences fills, which no folder holds.
Partial Class frmDesignerCal

    ''' <summary>
    ''' The project table's field lists (start, end, labels, form, groupings) for the table chosen,
    ''' as choosing it fills them.
    ''' </summary>
    Private Sub PopulateDropDownCustomFields()
        If Me.cboCustomTables.SelectedItem IsNot Nothing Then cboCustomTables_SelectedIndexChanged(Me.cboCustomTables, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' The contact field lists of the project options. This version of the form has none (its
    ''' project lists hold the project table's own fields, above), so there is nothing to fill.
    ''' </summary>
    Private Sub PopulateDropDownContactFields()
    End Sub

End Class
