' Rounded text box for long text: its constructor sets the Memo data type, turns on multiline
' input and sets the height to 200.
Namespace CustomControls
Public Class BaseControlUIMemo
    Inherits TextBoxRounded

    Public Sub New()

        MyBase.New()

        Me.DataType = DataTypes.Memo
        Me.MultiLine = True
        Me.Height = 200

    End Sub

End Class
End Namespace
