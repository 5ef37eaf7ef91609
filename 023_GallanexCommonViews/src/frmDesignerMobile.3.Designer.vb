Imports Act.Shared.Collections
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Data
Imports DevExpress.XtraGauges.Win
Imports DevExpress.XtraGauges.Core.Model
Imports DevExpress.XtraGauges.Core.Base
Imports DevExpress.XtraGauges.Core.Style
Imports DevExpress.XtraGauges.Win.Base
Imports DevExpress.XtraGauges.Core.Drawing
Imports DevExpress.XtraCharts
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.ButtonPanel

Partial Class frmDesignerMobile
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    Public Shared Event VirtualModeSwitchEvent As VirtualModeEventHandler

    Friend WithEvents pnlChartLayouts As DevExpress.XtraEditors.GroupControl
    Friend WithEvents uiBtnDuplicateCharts As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents uiBtnEditCharts As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents uiBtnAddCharts As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents uiBtnRemoveCharts As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents lstBoxDataChartFiles As DevExpress.XtraEditors.ImageListBoxControl
    Private WithEvents ChartControl1 As DevExpress.XtraCharts.ChartControl
    Friend WithEvents pnlChartControl As DevExpress.XtraEditors.PanelControl
    Friend WithEvents pnlPivotControl As DevExpress.XtraEditors.PanelControl
    Private WithEvents PivotControl1 As DevExpress.XtraPivotGrid.PivotGridControl
    Friend WithEvents pnlPivotLayouts As DevExpress.XtraEditors.GroupControl
    Friend WithEvents uiBtnDuplicatePivots As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents uiBtnEditPivots As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents uiBtnAddPivots As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents uiBtnRemovePivots As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents lstBoxDataPivotFiles As DevExpress.XtraEditors.ImageListBoxControl
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents uiBtnAdvanced As Janus.Windows.EditControls.UIButton
    Friend WithEvents lbVisible As DevExpress.XtraEditors.ImageListBoxControl
    Friend WithEvents lbAvail As DevExpress.XtraEditors.ImageListBoxControl
    Friend WithEvents chkChartShowToolbar As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkPivotShowToolbar As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents uiBtnEditColumn As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents DefaultLookAndFeel1 As DevExpress.LookAndFeel.DefaultLookAndFeel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents uiBtnTotalColumn As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents chkShowActivittyColumns As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkShowChildTree As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkTaskListShowUserData As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cboVirtualMode As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents chkShowOutlookTasks As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkParentColumnsGrey As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents uiBtnDataMoreOptions As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents UiChkShowPreviewPanel As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cboFieldPreviewPanel As System.Windows.Forms.ComboBox
    Friend WithEvents chkParentColumnsItalic As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents chkRefreshOnNavigate As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAutoFilterPanels As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkStickyFilters As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents IButton1 As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents DropDownButton1 As DevExpress.XtraEditors.DropDownButton
    Private WithEvents GuageControl1 As DevExpress.XtraGauges.Win.GaugeControl
    Friend WithEvents uiBtnAdd As System.Windows.Forms.Button
    Friend WithEvents uiBtnRemove As System.Windows.Forms.Button
    Friend WithEvents lblInvisibletotargetfocus As System.Windows.Forms.Label
    ' Preferences, PreferencesEntity and AvailViewsDataTable are declared in frmDesignerMobile.2.vb.
End Class
