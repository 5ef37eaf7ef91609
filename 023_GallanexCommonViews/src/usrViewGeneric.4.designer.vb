Imports System
Imports System.Windows.forms
Imports Janus.Windows.EditControls
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI.Dock
Imports Janus.Windows.FilterEditor
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports Act.Shared
Imports Janus.Windows.Schedule
Imports Act.UI.Core
Imports DevComponents.DotNetBar
Imports Gallanex.Common.Utilities
Imports Microsoft.Win32.TaskScheduler
Imports Act.Framework


Partial Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents uiPanelPivotContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents uiPanelChart As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelChartContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents cboFieldPreviewPanel As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents ImgPanels_v16 As System.Windows.Forms.ImageList
    Friend WithEvents TimerRefresh As System.Windows.Forms.Timer
    Friend WithEvents lstLookups As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents lstDateRanges As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents Panel17 As System.Windows.Forms.Panel
    Friend WithEvents uiBtnCustomDateRange As System.Windows.Forms.Button
    Friend WithEvents lstLayouts As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents Panel16 As System.Windows.Forms.Panel
    Friend WithEvents uiBtnCustomizeColumns As System.Windows.Forms.Button
    Friend WithEvents lstShowFor As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents pbPullRight As System.Windows.Forms.PictureBox
    Friend WithEvents pbPullDown As System.Windows.Forms.PictureBox
    Friend WithEvents Panel14 As System.Windows.Forms.Panel
    Friend WithEvents FilterEditorJanus As Janus.Windows.FilterEditor.FilterEditor
    Friend WithEvents pnlFilterLabel As System.Windows.Forms.Panel
    Friend WithEvents pnlFilterButtons As System.Windows.Forms.Panel
    Friend WithEvents btnFilterClear As System.Windows.Forms.Button
    Friend WithEvents btnFilterApply As System.Windows.Forms.Button
    Friend WithEvents btnFilterSave As System.Windows.Forms.Button
    Friend WithEvents btmFilterOpen As System.Windows.Forms.Button
    Friend WithEvents lblFilterCount As System.Windows.Forms.Label
    Friend WithEvents lblFilterName As System.Windows.Forms.Label
    Friend WithEvents pnlCloseFilter As System.Windows.Forms.Panel
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents btnCloseFilter As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents UiBtnStylePivot As System.Windows.Forms.Button
    Friend WithEvents UiBtnStyleChart As System.Windows.Forms.Button
    Friend WithEvents UiBtnStyleList As System.Windows.Forms.Button
    Friend WithEvents UiBtnCleared As System.Windows.Forms.Button
    Friend WithEvents UiBtnPrivate As System.Windows.Forms.Button
    Friend WithEvents PopupMenuPanelDates As DevExpress.XtraBars.PopupMenu
    Friend WithEvents bbHeaderChart1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbPanels As DevExpress.XtraBars.BarSubItem
    Friend WithEvents bbPanelDateRange As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbPanelUsers As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbPanelPickList1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbPanelPickList2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbPanelLookups As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbPanelColorRules As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbPanelHideAll As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbPanelShowAll As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbDesignerColumns As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbScheduleCall As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbScheduleMeeting As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbScheduleToDo As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbScheduleOther As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbSelectTeamsSub As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbScheduleSmartTasks As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbScheduleSeries As DevExpress.XtraBars.BarButtonItem


End Class
