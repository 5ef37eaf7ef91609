Partial Class UsrViewTaskList
    Inherits System.Windows.Forms.UserControl

#Region "Windows Form Designer generated code "

    Friend WithEvents GridEXDateRange As Janus.Windows.GridEX.GridEX
    Friend WithEvents uiPanelUsers As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelUsersContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents uiPanelOptions As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelOptionsContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents GridEXOptions As Janus.Windows.GridEX.GridEX
    Friend WithEvents GridEXAvailUsers As Janus.Windows.GridEX.GridEX
    Friend WithEvents EXPORT2EXCELCOLOR1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator7 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuExport2ExcelColor As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents lblSelectedText As System.Windows.Forms.Label
    Friend WithEvents imgGridEx As ImageList
    Friend WithEvents FORMAT2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents FORMAT3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents DataColumn115 As DataColumn
    Friend WithEvents DataColumn116 As DataColumn
    Friend WithEvents ContextMenuACT As Janus.Windows.UI.CommandBars.UIContextMenu
    Friend WithEvents ACT_Schedule1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_Schedule_Call1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_Schedule_Meeting1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_Schedule_todo1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_Schedule_other1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator8 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_Clear_multiple_activities1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_Erase_Activity1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator9 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_Goto_contact1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_Create_lookup1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator10 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_Filter_Task_list1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_Print_task_list1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_Schedule As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_Schedule_Call As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_Schedule_Meeting As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_Schedule_other As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_Reschedule As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_ViewDetails As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_Send_activity_email As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuClose As Janus.Windows.UI.CommandBars.UICommand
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
#End Region
End Class
