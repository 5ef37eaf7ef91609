' A contact lookup link pointed at the Company table, with its own caption.
Namespace CustomControls
Public Class LinkCompanyFields
    Inherits LinkContactFields

    Public Sub New()
        LinkedTable = "Company"
        Me.Text = "Lookup Companies"
    End Sub

End Class
End Namespace
