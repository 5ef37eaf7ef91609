Partial Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl

    Public WithEvents oDSTasks As DataSet
End Class
