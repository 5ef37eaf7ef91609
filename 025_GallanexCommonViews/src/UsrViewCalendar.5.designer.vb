Imports Janus.Windows.GridEX
Imports Janus.Windows.CalendarCombo
Imports Janus.Windows.ExplorerBar
Imports Janus.Windows.UI
Imports Janus.Windows.UI.Dock
Imports Janus.Windows.UI.CommandBars
Imports Janus.Windows.UI.StatusBar
Imports Janus.Windows.EditControls
Imports Janus.Windows.FilterEditor
Imports Janus.Windows.Ribbon
Imports Janus.Windows.Schedule
Imports Janus.Windows.TimeLine
Imports System.Data
Imports System.Windows.Forms

Partial Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents DataColumn81 As System.Data.DataColumn
    Friend WithEvents DataColumn82 As System.Data.DataColumn
    Friend WithEvents DataColumn83 As System.Data.DataColumn
    Friend WithEvents DataColumn84 As System.Data.DataColumn
    Friend WithEvents DataColumn85 As System.Data.DataColumn
    Friend WithEvents DataColumn86 As System.Data.DataColumn
    Friend WithEvents DataColumn87 As System.Data.DataColumn
    Friend WithEvents DataColumn88 As System.Data.DataColumn
    Friend WithEvents DataColumn89 As System.Data.DataColumn
    Friend WithEvents DataColumn90 As System.Data.DataColumn
    Friend WithEvents DataColumn91 As System.Data.DataColumn
    Friend WithEvents DataColumn92 As System.Data.DataColumn
    Friend WithEvents DataColumn93 As System.Data.DataColumn
    Friend WithEvents DataColumn94 As System.Data.DataColumn
    Friend WithEvents DataColumn95 As System.Data.DataColumn
    Friend WithEvents DataColumn96 As System.Data.DataColumn
    Friend WithEvents DataColumn97 As System.Data.DataColumn
    Friend WithEvents DataColumn98 As System.Data.DataColumn
    Friend WithEvents DataColumn99 As System.Data.DataColumn
    Friend WithEvents DataColumn100 As System.Data.DataColumn
    Friend WithEvents DataColumn101 As System.Data.DataColumn
    Friend WithEvents DataColumn102 As System.Data.DataColumn
    Friend WithEvents DataColumn103 As System.Data.DataColumn
    Friend WithEvents DataColumn104 As System.Data.DataColumn
    Friend WithEvents DataColumn105 As System.Data.DataColumn
    Friend WithEvents DataColumn106 As System.Data.DataColumn
    Friend WithEvents DataColumn107 As System.Data.DataColumn
    Friend WithEvents DataColumn108 As System.Data.DataColumn
    Friend WithEvents DataColumn109 As System.Data.DataColumn
    Friend WithEvents DataColumn110 As System.Data.DataColumn
    Friend WithEvents DataColumn111 As System.Data.DataColumn
    Friend WithEvents DataColumn112 As System.Data.DataColumn
    Friend WithEvents DataColumn113 As System.Data.DataColumn
    Friend WithEvents DataColumn115 As System.Data.DataColumn
    Friend WithEvents DataColumn116 As System.Data.DataColumn
    Friend WithEvents DataColumn231 As System.Data.DataColumn
    Friend WithEvents DataColumn233 As System.Data.DataColumn
    Friend WithEvents DataColumn234 As System.Data.DataColumn
    Friend WithEvents ParentID As System.Data.DataColumn
    Friend WithEvents ACTActivity As System.Data.DataColumn
    Friend WithEvents DataColumn238 As System.Data.DataColumn
    Friend WithEvents Contacts As System.Data.DataTable
    Friend WithEvents DataColumn237 As System.Data.DataColumn
    Friend WithEvents DataColumn240 As System.Data.DataColumn
    Friend WithEvents DataColumn239 As System.Data.DataColumn
    Friend WithEvents mnuOpenSeries1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_Schedule_Series As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSetDayColor As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSetDayColor1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuNew2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ImgPanels As System.Windows.Forms.ImageList
    Friend WithEvents uiPanelDateRange As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelDateRangeContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents GridEX_DateRange As Janus.Windows.GridEX.GridEX
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents uiBtnViewMode As Janus.Windows.EditControls.UIButton
    Friend WithEvents UibtnGotoToday As Janus.Windows.EditControls.UIButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents mnuAttachtoUnattach1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuAttachtoUnattach As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuMapIt2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents pnlCalendarHeader As System.Windows.Forms.Panel
    Friend WithEvents lblCalendarHeader As System.Windows.Forms.Label
    Friend WithEvents uiBtnNext As System.Windows.Forms.Button
    Friend WithEvents uiBtnPrevious As System.Windows.Forms.Button

    Public Shared Event EventBeforeOptions As EventHandlerEntity
    Public Shared Event EventAfterOptions As EventHandlerEntity
    Public Shared Event EventBeforeEdit As EventHandlerEntity
    Public Shared Event EventAfterEdit As EventHandlerEntity
    Public Shared Event EventBeforeNew As EventHandlerEntity
    Public Shared Event EventNew As EventHandlerEntity
    Public Shared Event EventAfterNew As EventHandlerEntity
    Public Shared Event EventBeforeDelete As EventHandlerEntity
    Public Shared Event EventAfterDelete As EventHandlerEntity
    Public Shared Event EventBeforeDuplicate As EventHandlerEntity
    Public Shared Event EventAfterDuplicate As EventHandlerEntity
    Public Shared Event EventBeforeSave As EventHandlerEntity
    Public Shared Event EventAfterSave As EventHandlerEntity
    Public Shared Event EventAfterRefresh As EventHandlerEntity
    Public Shared Event EventDoubleClicked As EventHandlerDoubleClicked
    Public Shared Event EventCommandClick As EventHandlerCommand
    Public Shared Event EventCurrentEntityItemsChanged As EventHandlerEntitySelected
    Public Event MasterSwitchChanged As System.EventHandler

End Class
