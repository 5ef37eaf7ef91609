''' <summary>
''' The root-level class's constructor calls InitializeComponent, while the CustomControls class
''' only inherits usrAppointmentRecurrencePattern.
''' </summary>
Friend Class usrRecurrencePattern

    Public Sub New()
        InitializeComponent()
    End Sub

End Class

Namespace CustomControls

    Public Class usrRecurrencePattern
        Inherits usrAppointmentRecurrencePattern

    End Class

End Namespace
