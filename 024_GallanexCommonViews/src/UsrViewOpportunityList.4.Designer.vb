Partial Class UsrViewOpportunityList
    Inherits System.Windows.Forms.UserControl

End Class
