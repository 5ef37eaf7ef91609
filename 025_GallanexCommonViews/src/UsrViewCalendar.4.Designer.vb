Imports Janus.Windows.GridEX
Imports Janus.Windows.UI.Dock
Imports Janus.Windows.CalendarCombo
Imports Janus.Windows.ExplorerBar
Imports DevExpress.XtraCharts
Imports DevExpress.XtraGauges.Win.Gauges.Digital
Imports DevExpress.XtraPivotGrid
Imports Janus.Windows.Schedule
Partial Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents mnuClear1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuDelete4 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator36 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuOpenParent1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents c As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuOpenStatus1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator29 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_Goto_contact1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_Create_lookup1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator31 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents RESETPANELS3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSendEmails As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSendEmails1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents uiPanelGridExTasks As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelGridExTasksContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents uiPanelPowerNotes As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelPowerNotesContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents UiPanelGroup2 As Janus.Windows.UI.Dock.UIPanelGroup
    Friend WithEvents UiPanelGroupSideBar As Janus.Windows.UI.Dock.UIPanelGroup
    Friend WithEvents UiPanelGroup3 As Janus.Windows.UI.Dock.UIPanelGroup
    Friend WithEvents mnuManageTeams As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuManageTeams1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator30 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuUsersShowteams As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuUsersShowteams1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSelectTeams As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSelectTeam1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSelectResourceSet As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSelectResourceSet1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents TimerRefresh As System.Windows.Forms.Timer
    Friend WithEvents uiPanelDayView As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelDayViewContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer

    Public WithEvents oDSTasks As System.Data.DataSet
    Friend WithEvents Tasks As System.Data.DataTable
    Friend WithEvents DataColumn1 As System.Data.DataColumn
    Friend WithEvents DataColumn2 As System.Data.DataColumn
    Friend WithEvents DataColumn3 As System.Data.DataColumn
    Friend WithEvents DataColumn4 As System.Data.DataColumn
    Friend WithEvents DataColumn5 As System.Data.DataColumn
    Friend WithEvents DataColumn6 As System.Data.DataColumn
    Friend WithEvents DataColumn7 As System.Data.DataColumn
    Friend WithEvents DataColumn8 As System.Data.DataColumn
    Friend WithEvents DataColumn9 As System.Data.DataColumn
    Friend WithEvents DataColumn10 As System.Data.DataColumn
    Friend WithEvents DataColumn11 As System.Data.DataColumn
    Friend WithEvents DataColumn12 As System.Data.DataColumn
    Friend WithEvents DataColumn13 As System.Data.DataColumn
    Friend WithEvents DataColumn14 As System.Data.DataColumn
    Friend WithEvents DataColumn15 As System.Data.DataColumn
    Friend WithEvents DataColumn16 As System.Data.DataColumn
    Friend WithEvents DataColumn17 As System.Data.DataColumn
    Friend WithEvents DataColumn18 As System.Data.DataColumn
    Friend WithEvents DataColumn19 As System.Data.DataColumn
    Friend WithEvents DataColumn20 As System.Data.DataColumn
    Friend WithEvents DataColumn21 As System.Data.DataColumn
    Friend WithEvents DataColumn22 As System.Data.DataColumn
    Friend WithEvents DataColumn23 As System.Data.DataColumn
    Friend WithEvents DataColumn24 As System.Data.DataColumn
    Friend WithEvents DataColumn25 As System.Data.DataColumn
    Friend WithEvents DataColumn26 As System.Data.DataColumn
    Friend WithEvents DataColumn27 As System.Data.DataColumn
    Friend WithEvents DataColumn28 As System.Data.DataColumn
    Friend WithEvents DataColumn29 As System.Data.DataColumn
    Friend WithEvents DataColumn30 As System.Data.DataColumn
    Friend WithEvents DataColumn31 As System.Data.DataColumn
    Friend WithEvents DataColumn32 As System.Data.DataColumn
    Friend WithEvents DataColumn33 As System.Data.DataColumn
    Friend WithEvents DataColumn34 As System.Data.DataColumn
    Friend WithEvents DataColumn35 As System.Data.DataColumn
    Friend WithEvents DataColumn36 As System.Data.DataColumn
    Friend WithEvents DataColumn37 As System.Data.DataColumn
    Friend WithEvents DataColumn38 As System.Data.DataColumn
    Friend WithEvents DataColumn39 As System.Data.DataColumn
    Friend WithEvents DataColumn40 As System.Data.DataColumn
    Friend WithEvents DataColumn41 As System.Data.DataColumn
    Friend WithEvents DataColumn42 As System.Data.DataColumn
    Friend WithEvents DataColumn43 As System.Data.DataColumn
    Friend WithEvents DataColumn44 As System.Data.DataColumn
    Friend WithEvents DataColumn45 As System.Data.DataColumn
    Friend WithEvents DataColumn46 As System.Data.DataColumn
    Friend WithEvents DataColumn47 As System.Data.DataColumn
    Friend WithEvents DataColumn48 As System.Data.DataColumn
    Friend WithEvents DataColumn49 As System.Data.DataColumn
    Friend WithEvents DataColumn50 As System.Data.DataColumn
    Friend WithEvents DataColumn51 As System.Data.DataColumn
    Friend WithEvents DataColumn52 As System.Data.DataColumn
    Friend WithEvents DataColumn53 As System.Data.DataColumn
    Friend WithEvents DataColumn54 As System.Data.DataColumn
    Friend WithEvents DataColumn55 As System.Data.DataColumn
    Friend WithEvents DataColumn56 As System.Data.DataColumn
    Friend WithEvents DataColumn57 As System.Data.DataColumn
    Friend WithEvents DataColumn58 As System.Data.DataColumn
    Friend WithEvents DataColumn59 As System.Data.DataColumn
    Friend WithEvents DataColumn60 As System.Data.DataColumn
    Friend WithEvents DataColumn61 As System.Data.DataColumn
    Friend WithEvents DataColumn62 As System.Data.DataColumn
    Friend WithEvents DataColumn63 As System.Data.DataColumn
    Friend WithEvents DataColumn64 As System.Data.DataColumn
    Friend WithEvents DataColumn65 As System.Data.DataColumn
    Friend WithEvents DataColumn66 As System.Data.DataColumn
    Friend WithEvents DataColumn67 As System.Data.DataColumn
    Friend WithEvents DataColumn68 As System.Data.DataColumn
    Friend WithEvents DataColumn69 As System.Data.DataColumn
    Friend WithEvents DataColumn70 As System.Data.DataColumn
    Friend WithEvents DataColumn71 As System.Data.DataColumn
    Friend WithEvents DataColumn72 As System.Data.DataColumn
    Friend WithEvents DataColumn73 As System.Data.DataColumn
    Friend WithEvents DataColumn74 As System.Data.DataColumn
    Friend WithEvents DataColumn75 As System.Data.DataColumn
    Friend WithEvents DataColumn76 As System.Data.DataColumn
    Friend WithEvents DataColumn77 As System.Data.DataColumn
    Friend WithEvents DataColumn78 As System.Data.DataColumn
    Friend WithEvents DataColumn79 As System.Data.DataColumn
    Friend WithEvents DataColumn80 As System.Data.DataColumn
End Class
