' Rounded text box whose constructor sets its DataType to DateType.
Namespace CustomControls
Public Class BaseControlUIDate
    Inherits TextBoxRounded

    Public Sub New()
        MyBase.New()
        Me.DataType = DataTypes.DateType

    End Sub

End Class
End Namespace
