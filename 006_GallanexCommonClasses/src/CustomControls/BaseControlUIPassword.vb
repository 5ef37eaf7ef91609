' Rounded text box for passwords: it uses the Character data type and hides typed text behind a
' dot.
Namespace CustomControls
Public Class BaseControlUIPassword
    Inherits TextBoxRounded

    Public Sub New()
        MyBase.New

        Me.DataType = DataTypes.Character
        ' TextBox1 and TextEdit1 get the same mask and orange text, so both inner editors look and
        ' behave alike.
        Me.TextBox1.PasswordChar = "●"
        Me.TextBox1.ForeColor = Color.Orange
        Me.TextEdit1.ForeColor = Color.Orange
        Me.TextEdit1.Properties.PasswordChar = "●"

    End Sub

End Class
End Namespace
