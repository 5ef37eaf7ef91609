Namespace CustomControls
''' <summary>
''' Distinct from the Component-based Classes.DropDownListCascade; it derives from
''' DropDownListGallanex instead.
''' </summary>
Public Class DropDownListCascade
    Inherits Classes.CustomControls.DropDownListGallanex

    Public Sub New()
    End Sub

    Private Sub RefreshUI(ByVal sender As Object)
        Dim er As String = "dd"
    End Sub

End Class
End Namespace
