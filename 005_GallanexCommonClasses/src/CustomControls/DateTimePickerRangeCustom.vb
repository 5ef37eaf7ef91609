' Subclass of usrDateTimePickerRange whose constructor also calls InitializeComponent on
' construction.
Namespace CustomControls
Public Class DateTimePickerRangeCustom : Inherits usrDateTimePickerRange

    Public Sub New()

        InitializeComponent()

    End Sub

End Class

End Namespace
