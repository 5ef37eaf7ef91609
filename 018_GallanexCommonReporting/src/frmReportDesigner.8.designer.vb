Partial Class frmReportDesigner
    Inherits System.Windows.Forms.Form

    Friend WithEvents RibbonStatusBar1 As DevExpress.XtraBars.Ribbon.RibbonStatusBar
    Friend WithEvents XrDesignMdiController1 As DevExpress.XtraReports.UserDesigner.XRDesignMdiController
    Friend WithEvents XrTabbedMdiManager1 As DevExpress.XtraReports.UserDesigner.XRTabbedMdiManager

    Friend WithEvents RibbonPageQuery As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents bbSaveDesign As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnu_Designer As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnu_Scripts As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroupFormat As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroupViews As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents mnu_RunReport As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroup3 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents BarButtonItemSpacer As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemSpacer2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroup5 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroup7 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroup8 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroup9 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroup10 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents bbSaveFields As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents Mnu_RunQuery As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnu_PropertiesQuery As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnu_MapQuery As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnu_AddTableQuery As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnu_StatsQuery As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnu_DataDictionaryQuery As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnu_SettingsQuery As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemspacer3 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents XrDesignDockManager1 As DevExpress.XtraReports.UserDesigner.XRDesignDockManager
    Friend WithEvents pnlContainerFillQuery As System.Windows.Forms.SplitContainer
    Private WithEvents QueryBuilder1 As ActiveDatabaseSoftware.ActiveQueryBuilder.QueryBuilder
    Friend WithEvents SplitContainerBottom As System.Windows.Forms.SplitContainer
    Friend WithEvents uiBtnExportXMLQuery As System.Windows.Forms.Button
    Friend WithEvents uiBtnExportExcelQuery As System.Windows.Forms.Button
    Friend WithEvents GridEXResultsQuery As Janus.Windows.GridEX.GridEX
    Friend WithEvents GroupAndSortDockPanel1 As DevExpress.XtraReports.UserDesigner.GroupAndSortDockPanel
    Friend WithEvents GroupAndSortDockPanel1_Container As DevExpress.XtraReports.UserDesigner.DesignControlContainer
    Friend WithEvents ErrorListDockPanel1 As DevExpress.XtraReports.UserDesigner.ErrorListDockPanel
    Friend WithEvents ErrorListDockPanel1_Container As DevExpress.XtraReports.UserDesigner.DesignControlContainer
    Friend WithEvents FieldListDockPanel1 As DevExpress.XtraReports.UserDesigner.FieldListDockPanel
    Friend WithEvents FieldListDockPanel1_Container As DevExpress.XtraReports.UserDesigner.DesignControlContainer
    Friend WithEvents ReportExplorerDockPanel1 As DevExpress.XtraReports.UserDesigner.ReportExplorerDockPanel
    Friend WithEvents ReportExplorerDockPanel1_Container As DevExpress.XtraReports.UserDesigner.DesignControlContainer
    Friend WithEvents ToolBoxDockPanel1 As DevExpress.XtraReports.UserDesigner.ToolBoxDockPanel
    Friend WithEvents ToolBoxDockPanel1_Container As DevExpress.XtraReports.UserDesigner.DesignControlContainer
    Friend WithEvents PropertyGridDockPanel1 As DevExpress.XtraReports.UserDesigner.PropertyGridDockPanel
    Friend WithEvents PropertyGridDockPanel1_Container As DevExpress.XtraReports.UserDesigner.DesignControlContainer
    Private WithEvents oledbMetadataProvider1 As ActiveDatabaseSoftware.ActiveQueryBuilder.OLEDBMetadataProvider
    Friend WithEvents MssqlSyntaxProvider1 As ActiveDatabaseSoftware.ActiveQueryBuilder.MSSQLSyntaxProvider
    Private WithEvents plainTextSQLBuilder1 As ActiveDatabaseSoftware.ActiveQueryBuilder.PlainTextSQLBuilder
    Private WithEvents ImageListMetadataTree As System.Windows.Forms.ImageList
    Friend WithEvents RibbonPageWizard As DevExpress.XtraBars.Ribbon.RibbonPage

End Class
