' Three lookup controls reuse LinkContactFields as is, changing only the table they link to and
' their caption, both set after the base constructor has run.
Namespace CustomControls
Public Class LinkCompanyFields
    Inherits LinkContactFields
    Public Sub New()

        MyBase.New()
        ' Set after MyBase.New, so this overrides any LinkedTable value the base constructor
        ' assigns.
        LinkedTable = "Company"
        Me.Text = "Lookup Companies"

    End Sub

End Class

Public Class LinkGroupFields
    Inherits LinkContactFields
    Public Sub New()

        MyBase.New()
        ' Only LinkedTable and Text differ from the Company control; everything else comes from
        ' the base class.
        LinkedTable = "Group"
        Me.Text = "Lookup Groups"

    End Sub

End Class

Public Class LinkOpportunityFields
    Inherits LinkContactFields
    Public Sub New()
        MyBase.New()
        LinkedTable = "Opportunity"
        Me.Text = "Lookup Opportunities"

    End Sub

End Class

End Namespace
