Imports Janus.Windows.UI.CommandBars

Partial Public Class UsrViewTaskList
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents mnuACT_Goto_contact As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_Create_lookup As Janus.Windows.UI.CommandBars.UICommand

    Friend WithEvents mnuACT_Filter_Task_list As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_Customize_columns As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_Print_task_list As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_Schedule_todo As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_ReAssignUser As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator12 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator13 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_TLP_Help As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents HELP2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ABOUT2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents RESETPANELS2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator14 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents uiTaskListToolbarExtended As Janus.Windows.UI.CommandBars.UICommandBar
    Friend WithEvents Reschedule_Calendar As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents APPEARENCE1 As Janus.Windows.UI.CommandBars.UICommand

    Friend WithEvents PRINT2 As UICommand
    Friend WithEvents EXPORT2EXCEL2 As UICommand
    Friend WithEvents GROUPBY2 As UICommand
    Friend WithEvents Separator22 As UICommand
    Friend WithEvents mnuACT_editMode As UICommand
    Friend WithEvents mnuACT_TagMode As UICommand
    Friend WithEvents Separator24 As UICommand
    Friend WithEvents mnuACT_ExportTo As UICommand
    Friend WithEvents tbACT_Schedule As UICommand
    Friend WithEvents mnuErase As UICommand
    Friend WithEvents mnuACT_viewCardStyle As UICommand
    Friend WithEvents mnuACT_viewToolbar As UICommand
    Friend WithEvents mnuACT_viewFilterPanel As UICommand
    Friend WithEvents mnuSelectAll As UICommand
    Friend WithEvents mnuSelectNone As UICommand
    Friend WithEvents mnuSelectorRefresh As UICommand
    Friend WithEvents mnuSelectAll1 As UICommand
    Friend WithEvents mnuSelectNone1 As UICommand
    Friend WithEvents Separator29 As UICommand
    Friend WithEvents mnuSelectorRefresh1 As UICommand
    Friend WithEvents ContextMenuDates As UIContextMenu


    Friend WithEvents oDSInvitations As System.Data.DataSet
    Friend WithEvents DataTable1 As System.Data.DataTable
    Friend WithEvents DataColumn231 As System.Data.DataColumn
    Friend WithEvents DataColumn233 As System.Data.DataColumn
    Friend WithEvents DataColumn234 As System.Data.DataColumn
    Friend WithEvents MnuChangePriority As UICommand
    Friend WithEvents mnuChangeType As UICommand
    Friend WithEvents mnuChangeRegarding As UICommand
    Friend WithEvents mnuFilter2 As UICommand
    Friend WithEvents mnuSelectMultiple As UICommand
    Friend WithEvents mnuSelectMultiple1 As UICommand
    Friend WithEvents Separator31 As UICommand
    Friend WithEvents mnuSortDescending As UICommand
    Friend WithEvents mnuSortAscending As UICommand
    Friend WithEvents mnuColumnsBestFit As UICommand
    Friend WithEvents mnuColumnsBestFitAll As UICommand
    Friend WithEvents mnuColumnsAutoFit As UICommand
    Friend WithEvents mnuColumnsFrozen As UICommand
    Friend WithEvents mnuColumnEditDetails As UICommand
    Friend WithEvents ContextMenuColumns As UIContextMenu
    Friend WithEvents mnuSortAscending1 As UICommand
    Friend WithEvents mnuSortDescending1 As UICommand
    Friend WithEvents Separator32 As UICommand
    Friend WithEvents mnuColumnsBestFitAll1 As UICommand
    Friend WithEvents mnuColumnsAutoFit1 As UICommand
    Friend WithEvents Separator33 As UICommand
    Friend WithEvents mnuColumnEditDetails1 As UICommand
    Friend WithEvents mnuColumnsFrozen1 As UICommand
    Friend WithEvents Separator34 As UICommand
    Friend WithEvents ACT_Customize_columns3 As UICommand
End Class
