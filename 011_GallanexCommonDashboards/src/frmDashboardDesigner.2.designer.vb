Imports Gallanex.Common.Views
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.WebService
Imports Gallanex.Common.Data
Imports Gallanex.Common.Classes
Imports Act.Shared
Imports Gallanex.Common.Reporting
Imports Gallanex.Common.GridEx
Imports Janus.Windows.GridEX
Imports DevExpress
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu

Partial Class frmDashboardDesigner
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    Friend WithEvents uiBtnCancel As System.Windows.Forms.Button
    Friend WithEvents uiBtnOK As System.Windows.Forms.Button
    Friend WithEvents uiBtbnOpenDesigner As System.Windows.Forms.Button
    Friend WithEvents GridEX_AvailUsers As Janus.Windows.GridEX.GridEX
    Friend WithEvents GridEX_DateRange As Janus.Windows.GridEX.GridEX
    Friend WithEvents FilterEditor1 As Janus.Windows.FilterEditor.FilterEditor
    Friend WithEvents UsrPanelTablesSecurity As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents uiBtbnOpenQuery As System.Windows.Forms.Button
    Friend WithEvents cboDateFields As System.Windows.Forms.ComboBox
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents chkShowTitle As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkShowInLegend As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents pnlDesigner As System.Windows.Forms.Panel
    Friend WithEvents cboDateUseTypes As System.Windows.Forms.ComboBox
    Private WithEvents GridEX As Janus.Windows.GridEX.GridEX
    Friend WithEvents cboSecurityEdit As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents cboSecurityView As System.Windows.Forms.ComboBox
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents cboSecurityDesign As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents cboCustomTables As System.Windows.Forms.ComboBox
    Friend WithEvents pnlChartControl As System.Windows.Forms.Panel
    Friend WithEvents UiCommandManager1 As Janus.Windows.UI.CommandBars.UICommandManager
    Friend WithEvents BottomRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents LeftRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents RightRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents TopRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents mnuSelectAll As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSelectNone As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSelectTeams As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSelectorRefresh As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents UiContextMenu1 As Janus.Windows.UI.CommandBars.UIContextMenu
    Friend WithEvents mnuSelectAll1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSelectNone1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSelectTeams1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSelectorRefresh1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents uiBtnUpdateDashboard As System.Windows.Forms.Button
    Friend WithEvents chkDeferUpdate As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents uiBtnLayoutSaveAs As System.Windows.Forms.Button
    Friend WithEvents uiBtnLayoutLoad As System.Windows.Forms.Button
    Friend WithEvents lblNote As System.Windows.Forms.Label
    Friend WithEvents txtLegendText As System.Windows.Forms.TextBox
    Friend WithEvents txtTitleText As System.Windows.Forms.TextBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents chkShowFooter As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkShowheader As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents uiBtbnDashboardOptions As System.Windows.Forms.Button
    Friend WithEvents chkBorderDashboard As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkBorderChart As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents cboFilterBarPlacement As System.Windows.Forms.ComboBox
    Friend WithEvents radOpportunity As System.Windows.Forms.RadioButton
    Friend WithEvents radGroup As System.Windows.Forms.RadioButton
    Friend WithEvents radCompany As System.Windows.Forms.RadioButton
    Friend WithEvents chkPullTopLevelEntity As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents radContact As System.Windows.Forms.RadioButton
End Class
