Partial Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

    Friend Shared SplitScreenModeContact As Boolean = False
    Friend Shared SplitScreenModeOpportunity As Boolean = False

    Friend WithEvents imgGridEx As System.Windows.Forms.ImageList
    Friend WithEvents ImageListCheckStates As System.Windows.Forms.ImageList
    Friend WithEvents imgMenu_v16 As System.Windows.Forms.ImageList
    Friend WithEvents imgMenu As System.Windows.Forms.ImageList

    Public WithEvents oDSEntityItems As System.Data.DataSet
    Friend WithEvents EntityItems As System.Data.DataTable
    Friend WithEvents DataColumn1 As System.Data.DataColumn
    Friend WithEvents DataColumn2 As System.Data.DataColumn
    Friend WithEvents DataColumn3 As System.Data.DataColumn
    Friend WithEvents ChildItems As System.Data.DataTable
    Friend WithEvents DataColumn4 As System.Data.DataColumn
    Friend WithEvents uiPanelTagMode As System.Windows.Forms.Panel
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents uiBtnTagLookupAll As System.Windows.Forms.Button
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents imgMenu_v17 As System.Windows.Forms.ImageList
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents pnlCloseTag As System.Windows.Forms.Panel
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents btnCloseTag As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents uiBtnOmitSelected As System.Windows.Forms.Button
    Friend WithEvents uibtnUntagAll As System.Windows.Forms.Button
    Friend WithEvents uibtnLookupSelected As System.Windows.Forms.Button
    Friend WithEvents lblSelectedText As System.Windows.Forms.Label
    Friend WithEvents uiButtonTagAll As System.Windows.Forms.Button
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents UIPanelManager1 As Janus.Windows.UI.Dock.UIPanelManager
    Friend WithEvents SplitContainerGrid As System.Windows.Forms.SplitContainer
    Friend WithEvents pbPullLeft As System.Windows.Forms.PictureBox
    Friend WithEvents pbPullUp As System.Windows.Forms.PictureBox
    Friend WithEvents uiPanelSubEntityList As System.Windows.Forms.Panel
    Friend WithEvents uiPanelFilter As System.Windows.Forms.Panel
    Friend WithEvents UiPanelPreview As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelPreviewContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents UiPanelGroupTop As Janus.Windows.UI.Dock.UIPanelGroup
    Friend WithEvents UiPanelGroupBottom As Janus.Windows.UI.Dock.UIPanelGroup
    Friend WithEvents pnlSliderStyle As System.Windows.Forms.Panel

    Friend WithEvents BarManager As DevExpress.XtraBars.BarManager
    Friend WithEvents uiToolbarV8 As DevExpress.XtraBars.Bar
    Friend WithEvents BarAndDockingController1 As DevExpress.XtraBars.BarAndDockingController
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents bbNavFirst As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbNavBack As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbNavPosition As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents bbNavNext As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbNavLast As DevExpress.XtraBars.BarButtonItem

    Friend WithEvents bbDateRange As DevExpress.XtraBars.BarEditItem
    Friend WithEvents riccPopupDateRange As DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit
    Friend WithEvents PopupContainerDateRange As DevExpress.XtraEditors.PopupContainerControl
    Friend WithEvents bbNew As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbLookupAll As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbLookupNew As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbEdit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbSave As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbAttach As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbDocuments As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbPrint As DevExpress.XtraBars.BarButtonItem

    Friend WithEvents bbShowFor As DevExpress.XtraBars.BarEditItem
    Friend WithEvents riccPopupShowFor As DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit
    Friend WithEvents PopupContainerShowFor As DevExpress.XtraEditors.PopupContainerControl
    Friend WithEvents bbLayouts As DevExpress.XtraBars.BarEditItem
    Friend WithEvents riccPopupLayouts As DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit
End Class
