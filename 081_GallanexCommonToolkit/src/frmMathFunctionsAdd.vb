' Records the first text box passed to SetField as field A and shows its field name.
Imports Gallanex.Common.Classes
Public Class frmMathFunctionsAdd

    Dim oFieldA, oFieldB, oFieldC As Object

    Public Sub SetField(ByVal sender As Object)

        ' Only the first call is accepted; later calls exit.
        If Me.oFieldA Is Nothing Then
            oFieldA = sender
            ' This is a late-bound call; the fourth-level parent must expose FieldName at runtime.
            lblFieldA.Text = CObj(CType(sender, TextBox).Parent.Parent.Parent.Parent).FieldName
        Else
            Exit Sub
        End If

    End Sub

End Class
