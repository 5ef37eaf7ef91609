' Subclass of usrDateTimePickerRange whose constructor adds nothing beyond the base constructor.
Namespace CustomControls
Public Class DateTimePickerRange : Inherits usrDateTimePickerRange

    Public Sub New()


    End Sub

End Class
End Namespace
