Partial Class UsrViewTaskList
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents mnuColumnEditDetails As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ContextMenuColumns As Janus.Windows.UI.CommandBars.UIContextMenu
    Friend WithEvents mnuSortAscending1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSortDescending1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator32 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumnsBestFitAll1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumnsAutoFit1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator33 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumnEditDetails1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumnsFrozen1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator34 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_Customize_columns3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents PanelTypes As System.Windows.Forms.Panel
    Friend WithEvents GridEXColorRules As Janus.Windows.GridEX.GridEX
    Friend WithEvents ParentID As System.Data.DataColumn
    Friend WithEvents DataColumn237 As System.Data.DataColumn
    Friend WithEvents Contacts As System.Data.DataTable
    Friend WithEvents DataColumn240 As System.Data.DataColumn
    Friend WithEvents DataColumn239 As System.Data.DataColumn
    Friend WithEvents TimerRefresh As System.Windows.Forms.Timer

End Class
