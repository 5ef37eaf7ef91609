''' <summary>
''' Records whether an edit of a recurring activity applies to the whole series or only to one
''' occurrence, and keeps that choice in step with the two radio buttons.
''' </summary>
Public Class frmRecurringActivityEdit

    Private mApplyToAll As Boolean = False

    Private Sub rdbSeries_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbAll.CheckedChanged
        mApplyToAll = rdbAll.Checked

    End Sub

    Public Property isApplyToAll() As Boolean
        Get
            Return mApplyToAll
        End Get
        Set(ByVal value As Boolean)
            ' Stores the flag and shows it on the radio buttons.
            mApplyToAll = value
            ' Changing rdbAll.Checked raises the CheckedChanged handler, which writes the same
            ' value back into mApplyToAll.
            rdbAll.Checked = value
            rdbOccurrence.Checked = Not value
        End Set
    End Property
End Class
