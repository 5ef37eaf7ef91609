' Exposes the appointment recurrence-pattern control under a second class name, inheriting all its
' behavior and adding nothing.
Imports Gallanex.Common.Classes.CustomControls
Namespace CustomControls
   Public Class usrRecurrencePattern
      Inherits usrAppointmentRecurrencePattern

   End Class
End Namespace
