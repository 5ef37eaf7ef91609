Imports Gallanex.Common.Classes
Imports Gallanex.Common.WebService
Imports Gallanex.Common.Utilities
Imports System.Runtime.Serialization.Formatters.Binary
Imports DevComponents.DotNetBar
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Tile
Imports Janus.Windows.GridEX
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Menu
Imports DevExpress.Export
Imports Gallanex.Common.Reporting
Imports DevExpress.Data.Filtering
Imports DevExpress.XtraBars.Docking
Imports DevExpress.XtraGrid.Localization
Imports DevExpress.XtraReports.UI
Imports Gallanex.Common.UI
Imports Gallanex.Common.ExportImport
Imports Gallanex.Common.Mail
Imports System.Runtime.CompilerServices

Partial Public Class UsrViewTaskList
    Inherits System.Windows.Forms.UserControl

End Class
