''' <summary>
''' Written from its caller (the activity edit form, 005 frmSubEntityItemEditGallanexActivities.4, gives a new
''' activity's template where an existing activity is given as Activity): no copy of the control holds it.
''' The template is kept; the pattern controls start from their lists' first entries, as for an activity
''' that does not repeat.
''' </summary>
Partial Public Class usrAppointmentRecurrencePattern

    Private _ActivityTemplate As Act.Framework.Activities.ActivityTemplate

    Public Property ActivityTemplate() As Act.Framework.Activities.ActivityTemplate
        Get
            Return _ActivityTemplate
        End Get
        Set(ByVal Value As Act.Framework.Activities.ActivityTemplate)
            _ActivityTemplate = Value
            PopulateCombos()
        End Set
    End Property

End Class
