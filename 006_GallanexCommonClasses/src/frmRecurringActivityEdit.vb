Public Class frmRecurringActivityEdit

    Private mApplyToAll As Boolean = False

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub

#Region "Properties and functions"

#Region "Events"

    ''' <summary>
    ''' This fires on both check and uncheck, so the flag tracks rdbAll. rdbOccurrence starts
    ''' checked, which leaves it False.
    ''' </summary>
    Private Sub rdbSeries_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdbAll.CheckedChanged
        mApplyToAll = Me.rdbAll.Checked
    End Sub

#End Region

#End Region

    ''' <summary>
    ''' Setting this also moves the radio buttons.
    ''' </summary>
    Public Property isApplyToAll() As Boolean
        Get
            Return mApplyToAll
        End Get
        Set(ByVal value As Boolean)
            mApplyToAll = value
            rdbAll.Checked = value
            rdbOccurrence.Checked = Not value
        End Set
    End Property

End Class
