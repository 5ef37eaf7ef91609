Partial Public Class UsrViewOpportunityList
    Inherits UserControl

End Class
