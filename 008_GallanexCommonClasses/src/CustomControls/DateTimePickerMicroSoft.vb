' Subclasses the Windows Forms DateTimePicker; the constructor adds nothing.
Namespace CustomControls
Public Class DateTimePickerMicroSoft
    Inherits DateTimePicker
    Public Sub New()

    End Sub


End Class
End Namespace
