' A contact lookup link pointed at the Opportunity table, labelled "Lookup Opportunities".
Namespace CustomControls
Public Class LinkOpportunityFields
    Inherits LinkContactFields

    Public Sub New()
        LinkedTable = "Opportunity"
        Me.Text = "Lookup Opportunities"
    End Sub

End Class
End Namespace
