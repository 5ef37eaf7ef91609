Partial Class usrViewGeneric
  Inherits System.Windows.Forms.UserControl

    Friend WithEvents bbImportExcel As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbOppPostToQuickBooks As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbOppConvertToProject As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbMarkSelected As DevExpress.XtraBars.BarSubItem
    Friend WithEvents bbAssignRecordManager As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbOptionsEditStyle As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbOptionsDataEntry As DevExpress.XtraBars.BarButtonItem

    Friend WithEvents bbGroupby As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbPaste As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbCut As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbCopy As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbSelectAllText As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbClearText As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbAttachTo As DevExpress.XtraBars.BarSubItem
    Friend WithEvents bbAttachToContact As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbAttachToGroups As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbAttachToCompanies As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbAttachToOpportunities As DevExpress.XtraBars.BarButtonItem


    Friend WithEvents bbGroupByOpen As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbunAttachToParent As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbRunMath As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbAttachContactToOpportunity As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbAttachCompanyToOpportunity As DevExpress.XtraBars.BarButtonItem
  Friend WithEvents ImgPanels_v17 As System.Windows.Forms.ImageList
  Friend WithEvents uiPanelDates As Janus.Windows.UI.Dock.UIPanel
  Friend WithEvents uiPanelDateRangeContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
  Friend WithEvents GridEX_DateRange As System.Windows.Forms.ListBox
  Friend WithEvents cboFilterDateRange As System.Windows.Forms.ComboBox
  Friend WithEvents Panel2 As System.Windows.Forms.Panel
  Friend WithEvents uiPanelUsers As Janus.Windows.UI.Dock.UIPanel
  Friend WithEvents uiPanelUsersContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
  Friend WithEvents GridEX_AvailUsers As Janus.Windows.GridEX.GridEX
  Friend WithEvents cboFilterRecordManager As System.Windows.Forms.ComboBox
  Friend WithEvents Panel4 As System.Windows.Forms.Panel
  Friend WithEvents uiPanelCustom1 As Janus.Windows.UI.Dock.UIPanel
  Friend WithEvents uiPanelCustom1Container As Janus.Windows.UI.Dock.UIPanelInnerContainer
  Friend WithEvents GridEX_Custom1 As Janus.Windows.GridEX.GridEX
  Friend WithEvents cboFilterPickLists1 As System.Windows.Forms.ComboBox
  Friend WithEvents Panel5 As System.Windows.Forms.Panel
  Friend WithEvents uiPanelCustom2 As Janus.Windows.UI.Dock.UIPanel
  Friend WithEvents uiPanelCustom2Container As Janus.Windows.UI.Dock.UIPanelInnerContainer
  Friend WithEvents GridEX_Custom2 As Janus.Windows.GridEX.GridEX
  Friend WithEvents cboFilterPickLists2 As System.Windows.Forms.ComboBox
  Friend WithEvents uiPanelQuery As Janus.Windows.UI.Dock.UIPanel
  Friend WithEvents uiPanelQueryContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
  Friend WithEvents pnlQuery As System.Windows.Forms.Panel
  Friend WithEvents GridEX_Queries As Janus.Windows.GridEX.GridEX
  Friend WithEvents uiPanelColorRules As Janus.Windows.UI.Dock.UIPanel
  Friend WithEvents uiPnlColorRulesContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
  Friend WithEvents pnlColorRulesFIll As System.Windows.Forms.Panel
  Friend WithEvents GridEX_ColorRules As Janus.Windows.GridEX.GridEX
  Friend WithEvents pnlColorRulesTop As System.Windows.Forms.Panel
  Friend WithEvents uiBtnFontLarger As System.Windows.Forms.Button
  Friend WithEvents Label5 As System.Windows.Forms.Label
  Friend WithEvents uiPanelPivot As Janus.Windows.UI.Dock.UIPanel
End Class
