Namespace CustomControls
''' <summary>
''' All list behaviour comes from DropDownListGallanex; this class adds none.
''' </summary>
Public Class DropDownListLookupGallanex
    Inherits Classes.CustomControls.DropDownListGallanex

    Public Sub New()
    End Sub

    Private Sub RefreshUI(ByVal sender As Object)
        Dim er As String = "dd"
    End Sub

End Class
End Namespace
