Imports Janus.Windows.GridEX.EditControls
Imports Janus.Windows.UI.Dock
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI.CommandBars

Partial Public Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl

End Class
