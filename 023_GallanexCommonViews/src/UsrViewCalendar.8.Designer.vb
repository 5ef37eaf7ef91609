Partial Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl

#Region " Windows Form Designer generated code "

#End Region

End Class
