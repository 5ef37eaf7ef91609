' Rounded text box whose constructor sets its DataType to Character.
Namespace CustomControls
Public Class BaseControlUICharacter
	Inherits TextBoxRounded

	Public Sub New()
		MyBase.New()
		Me.DataType = DataTypes.Character
	End Sub

End Class
End Namespace
