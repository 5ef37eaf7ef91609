' A second subclass of usrDateTimePickerRange, also adding no members.
Namespace CustomControls
Public Class DateTimePickerRangeCustom
    Inherits usrDateTimePickerRange
End Class
End Namespace
