Partial Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl

End Class
