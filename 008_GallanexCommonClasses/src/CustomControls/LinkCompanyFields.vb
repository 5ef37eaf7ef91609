' Subclasses of LinkContactFields that each fix which table gets looked up: four constructors set
' LinkedTable and the caption Text, while LinkCustomTableFields sets neither and keeps the base
' values.
Namespace CustomControls
Public Class LinkCompanyFields
    Inherits LinkContactFields

    Public Sub New()
        Me.LinkedTable = "Company"
        Me.Text = "Lookup Companies"
    End Sub

End Class

Public Class LinkGroupFields
    Inherits LinkContactFields

    Public Sub New()
        Me.LinkedTable = "Group"
        Me.Text = "Lookup Groups"
    End Sub
End Class

Public Class LinkOpportunityFields
    Inherits LinkContactFields

    Public Sub New()
        Me.LinkedTable = "Opportunity"
        Me.Text = "Lookup Opportunities"
    End Sub
End Class

Public Class LinkOpportunityProductFields
    Inherits LinkContactFields

    Public Sub New()
        ' The table name here is plural, unlike the singular names the other subclasses use.
        Me.LinkedTable = "Products"
        Me.Text = "Lookup Products"
    End Sub
End Class

Public Class LinkCustomTableFields
    Inherits LinkContactFields
End Class
End Namespace
