''' <summary>
''' Form that records in a flag, false until it changes, whether the rdbAll radio button is checked,
''' and exposes that flag read-write through isApplyToAll.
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
        Set(value As Boolean)
            mApplyToAll = value
        End Set
    End Property
End Class
