' Exposes usrDateTimePickerRange under CustomControls with no members added.
Namespace CustomControls
Public Class DateTimePickerRange
    Inherits usrDateTimePickerRange

End Class
End Namespace
