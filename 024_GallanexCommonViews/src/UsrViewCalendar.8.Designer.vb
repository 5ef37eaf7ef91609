Partial Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents REFRESHTASKS3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator46 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents EXPORT2EXCEL5 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents PRINT3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator47 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuHelp3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents UiCboMonth As System.Windows.Forms.ComboBox
    Friend WithEvents UiCboYear As System.Windows.Forms.ComboBox
    Friend WithEvents GridEXColorRules As Janus.Windows.GridEX.GridEX
    Friend WithEvents GridEX_Options As Janus.Windows.GridEX.GridEX
    Friend WithEvents GridEX_Resources As Janus.Windows.GridEX.GridEX
    Friend WithEvents GridEx_Users As Janus.Windows.GridEX.GridEX
    Friend WithEvents GridEX_Priorities As Janus.Windows.GridEX.GridEX
    Friend WithEvents GridEX_Types As Janus.Windows.GridEX.GridEX
    Friend WithEvents uiPanelSchedule As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelScheduleContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents uiPanelTimeLine As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelTimeLineContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents calendar1 As Janus.Windows.Schedule.Calendar
    Friend WithEvents uiPanelFilters As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelFiltersContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents GridEX_Filters As Janus.Windows.GridEX.GridEX
    Friend WithEvents mnuMakeUniqColumns As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuMakeSingleColumn As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuActivityManager As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuMakeUniqColumns1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuMakeSingleColumn1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuActivityManager1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuNew As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuNewActivity As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuNewActivity1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuNew1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuOptionsAppointments As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuPrint As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuResourceSetBuilder As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuResourceSetBuilder1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuViewMode As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuViewMode1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents uiPanelCalendarButtons As System.Windows.Forms.Panel
    Friend WithEvents uiBtnMonth As Janus.Windows.EditControls.UIButton
End Class
