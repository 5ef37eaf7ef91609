' Written from its caller (DocEngine's MergeDocuments.TemplateOpenWithReportDesigner); no folder holds a
' one-argument constructor: the designer opened on a document template, with the rights the user has in the
' template's database.
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Reporting.Gallanex.ReportDesigner

Partial Public Class frmReportDesigner

    Public Sub New(ByVal Report As XtraReportACT)
        InitializeComponent()
        Me.CurrentConnectionString = Report.CurrentConnectionString
        Me.CurrentDatabase = Report.CurrentDatabase
        Me.CurrentUserSecurityRole = Data.GetMyRecordRole(Report.CurrentConnectionString, Report.CurrentDatabase)
        Me.ProductMode = GallanexEnumorators.ProductMode.Gallanex
        Me.XrDesignMdiController1.OpenReport(Report)
        Me.Text = "Report Designer: " & Report.DisplayName
    End Sub

End Class
