Partial Public Class UsrViewOpportunityList
    Inherits System.Windows.Forms.UserControl

End Class
