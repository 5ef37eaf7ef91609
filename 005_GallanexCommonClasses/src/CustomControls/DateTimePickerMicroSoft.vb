' Plain subclass of the WinForms DateTimePicker that adds no members or behavior.
Namespace CustomControls

    Public Class DateTimePickerMicroSoft : Inherits System.Windows.Forms.DateTimePicker



    End Class

End Namespace
