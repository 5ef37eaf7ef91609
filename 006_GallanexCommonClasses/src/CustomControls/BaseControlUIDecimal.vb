' Rounded text box whose constructor sets its DataType to DecimalType.
Namespace CustomControls
Public Class BaseControlUIDecimal
    Inherits TextBoxRounded

    Public Sub New()
        MyBase.New()
        Me.DataType = DataTypes.DecimalType

    End Sub

End Class
End Namespace
