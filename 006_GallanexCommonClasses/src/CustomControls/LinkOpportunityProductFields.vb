' A contact lookup link pointed at the "Products" table, labelled "Lookup Products".
Namespace CustomControls
Public Class LinkOpportunityProductFields
    Inherits LinkContactFields


    Public Sub New()
        LinkedTable = "Products"
        Me.Text = "Lookup Products"
    End Sub

End Class
End Namespace
