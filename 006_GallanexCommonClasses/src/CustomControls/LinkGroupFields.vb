' A contact lookup link pointed at the Group table, with its own caption.
Namespace CustomControls
Public Class LinkGroupFields
    Inherits LinkContactFields

    Public Sub New()
        LinkedTable = "Group"
        Me.Text = "Lookup Groups"
    End Sub

End Class
End Namespace
