' The controls 024's designer half of the calendar (InitializeComponent, linked) makes that 025's
' declarations lack, declared as 024's files declare them.
Partial Class UsrViewCalendar

    Friend WithEvents GridEX_Options As Janus.Windows.GridEX.GridEX
    Friend WithEvents Separator40 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator41 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator45 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator46 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuQuery3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents uiPanelOptions As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelOptionsContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer

End Class
