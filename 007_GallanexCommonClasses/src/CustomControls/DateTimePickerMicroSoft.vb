' Declares a DateTimePicker subclass that adds no members of its own.
Namespace CustomControls

    Public Class DateTimePickerMicroSoft
        Inherits DateTimePicker

    End Class

End Namespace
