' Rounded text box whose constructor sets its DataType to Currency.
Namespace CustomControls
Public Class BaseControlUICurrency
    Inherits TextBoxRounded

    Public Sub New()
        MyBase.New()

        Me.DataType = DataTypes.Currency
    End Sub

End Class
End Namespace
