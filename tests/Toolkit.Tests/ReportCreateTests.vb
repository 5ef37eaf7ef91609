Imports DevExpress.XtraReports.UI
Imports Gallanex.Common.Reporting
Imports Xunit

Public Class ReportCreateTests

    ''' <summary>
    ''' A 1-to-many report made from a wizard's tables whose child table (History under Contact) is grouped by a
    ''' column: the group header is the child band's, so it groups the history rows, not the contacts.
    ''' </summary>
    <Fact>
    Public Sub AChildTablesGroupHeaderIsInItsOwnBand()
        Dim Main As New TableInfoClass("ACTLOGON", "OleDb.OleDbDataAdapter", String.Empty, "CONTACT", String.Empty)
        Main.Columns = "CONTACT"
        Dim History As New TableInfoClass("ACTLOGON", "OleDb.OleDbDataAdapter", String.Empty, "HISTORY", String.Empty)
        History.TableNameParent = "CONTACT"
        History.Datamember = "CONTACT.HISTORY"
        History.RelationColumn = "CONTACTID"
        History.RelationColumnParent = "CONTACTID"
        History.Columns = "REGARDING"
        History.ColumnsGrouped = "REGARDING"

        Dim Created As Gallanex.Common.Reporting.Gallanex.ReportDesigner.XtraReportACT = Report.CreateReport("", ExportOptions.ReportType.Stepped1toMany, DevExpress.XtraReports.ScriptLanguage.VisualBasic, False, ExportOptions.ReportStyle.Basic,
            Main.getTableInfoString & TableInfoClass.delimiterTable & History.getTableInfoString, "ActDemo", String.Empty, "", "", Data.SecurityRoles.AllUsers, "", False, 0, False)

        Dim Child As DetailReportBand = Created.Bands.OfType(Of DetailReportBand)().Single()
        Assert.Empty(Created.Bands.OfType(Of GroupHeaderBand)().Where(Function(b) b.Name = "groupheader_REGARDING"))
        Assert.Single(Child.Bands.OfType(Of GroupHeaderBand)().Where(Function(b) b.Name = "groupheader_REGARDING"))
    End Sub

End Class
