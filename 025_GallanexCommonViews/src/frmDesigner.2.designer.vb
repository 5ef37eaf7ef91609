Partial Class frmDesigner
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

#Region " FrmDesigner_ControlDeclarations "
    Friend WithEvents TabPivotTable As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents TabDataEntry As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents pnlColumnLayouts As DevExpress.XtraEditors.GroupControl
    Friend WithEvents pnlListVirtualMode As DevExpress.XtraEditors.GroupControl
    Friend WithEvents pnlColumnOptions As DevExpress.XtraEditors.GroupControl
    Friend WithEvents pnlChartOptions As DevExpress.XtraEditors.GroupControl
    Friend WithEvents pnlPivotOptions As DevExpress.XtraEditors.GroupControl
    Friend WithEvents GroupControl9 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents GroupControl8 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lstColumnSets As DevExpress.XtraEditors.ImageListBoxControl
    Friend WithEvents imgListBoxes As System.Windows.Forms.ImageList
    Friend WithEvents imgButtons As System.Windows.Forms.ImageList
    Friend WithEvents uiBtnDuplicateColor As Janus.Windows.EditControls.UIButton
    Friend WithEvents lstBoxDataDLYFiles As DevExpress.XtraEditors.ImageListBoxControl
    Friend WithEvents GridEX_Fields As Janus.Windows.GridEX.GridEX
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents uiBtnRemoveFields As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents uiBtnAddFields As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btnImage As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents uiBtnSecurityFields As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents uiBtnEditFields As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents uiBtnSetDefaultForms As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents uiBtnDuplicateForms As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents uiBtnEditForms As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents uiBtnAddForms As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents uiBtnRemoveForms As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents PanelControl2 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents UiBtnDuplicateColumnSet As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents uiBtnNewColumnSet As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents uiBtnDeleteColumnSet As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents uiBtnRefreshColumnSet As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents uiBtnMoveDown As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents uiBtnMoveUp As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents uiBtnRemove As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents uiBtnAdd As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents cmbConditionBooleanColor As System.Windows.Forms.ComboBox
    Friend WithEvents cmbCondition As System.Windows.Forms.ComboBox
    Friend WithEvents cmbFieldsColor As System.Windows.Forms.ComboBox
    Friend WithEvents chkShowFilterRow As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkLockFilterPanels As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkChartShowCaption As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkPivotShowCaption As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents pnlChartLayouts As DevExpress.XtraEditors.GroupControl
    Friend WithEvents uiBtnDuplicateCharts As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents uiBtnEditCharts As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents uiBtnAddCharts As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents uiBtnRemoveCharts As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents lstBoxDataChartFiles As DevExpress.XtraEditors.ImageListBoxControl
    Friend WithEvents pnlChartControl As DevExpress.XtraEditors.PanelControl
    Friend WithEvents pnlPivotControl As DevExpress.XtraEditors.PanelControl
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
#End Region

End Class
