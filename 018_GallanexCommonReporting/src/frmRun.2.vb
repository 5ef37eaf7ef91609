Imports DevExpress.Utils.Menu
Imports DevExpress.XtraReports.UI
Imports System.Drawing.Printing
Imports DevExpress.XtraPrinting.Preview

Partial Public Class frmRun
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

End Class
