' Subclass of usrAppointmentRecurrencePattern that adds no members of its own.
Namespace CustomControls

    Public Class usrRecurrencePattern : Inherits usrAppointmentRecurrencePattern


    End Class
End Namespace
