' Declares an empty class in CustomControls, with no base type or members.
Namespace CustomControls

    Public Class DateTimePickerRange

    End Class

End Namespace
