Imports System.IO
Imports Gallanex.Common.Reporting
Imports Gallanex.Common.Reporting.Gallanex.ReportDesigner
Imports Xunit

Public Class ReportDesignerTests

    ''' <summary>
    ''' A report opened in the report designer (as Views and the report designer program open it): the window
    ''' shows, titled with the report's name, and its design panel holds the report.
    ''' </summary>
    <Fact>
    Public Sub ReportOpensInTheDesignerUnderItsName()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "rd-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Dim report As New XtraReportACT()
        report.ReportPath = Path.Combine(folder, "Sales by Region.repx")
        report.QueryString = "SELECT CONTACT.CONTACT FROM CONTACT"
        report.SaveLayout(report.ReportPath)

        Using designer As New frmReportDesigner(report, Data.SecurityRoles.Administrator, Global.Gallanex.Common.Utilities.GallanexEnumorators.ProductMode.Impact, False)
            designer.Show()
            Assert.True(designer.Visible)
            Assert.Equal("Report Designer: Sales by Region", designer.Text)
            Assert.Equal(report.ReportPath, designer.RepxFileName)
        End Using
        Directory.Delete(folder, True)
    End Sub
End Class
