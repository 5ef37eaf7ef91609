' Rounded text box whose constructor sets its DataType to Number.
Namespace CustomControls
Public Class BaseControlUINumber
    Inherits TextBoxRounded

    Public Sub New()
        MyBase.New()

        Me.DataType = DataTypes.Number
    End Sub

End Class
End Namespace
