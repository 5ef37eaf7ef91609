Namespace CustomControls
Public Class ControlCharacterMultiLine
    Inherits ControlCharacter

    Public Sub New()
        MyBase.New()
        Me.Multiline = True
        ' Set after Multiline, since single-line text boxes keep their fixed height.
        Me.Height = 48
    End Sub
End Class
End Namespace
