Imports Janus.Windows.Schedule

Partial Class UsrViewCalendar
    Inherits UserControl

End Class
