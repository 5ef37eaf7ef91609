Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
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

    ''' <summary>
    ''' Save on the designer's ribbon, for a report opened from the temp folder (which Save saves elsewhere): one click
    ''' asks once for the file to save to.
    ''' </summary>
    <Fact>
    Public Sub SaveAsksOnceWhereToSaveAReportFromTheTempFolder()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "rd-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Dim report As New XtraReportACT()
        report.ReportPath = Path.Combine(folder, "Contacts.repx")
        report.QueryString = "SELECT CONTACT.CONTACT FROM CONTACT"
        report.SaveLayout(report.ReportPath)
        Dim asked As New List(Of Form)
        Dim closer As New Timer With {.Interval = 100}
        AddHandler closer.Tick, Sub()
                                    For Each F As Form In Application.OpenForms.Cast(Of Form)().Where(Function(W) W.Visible AndAlso W.Text = "Impact" AndAlso W.GetType().Namespace = "System.Windows.Forms").ToList()
                                        If Not asked.Contains(F) Then asked.Add(F)
                                        F.DialogResult = DialogResult.Cancel
                                    Next
                                End Sub

        Using designer As New frmReportDesigner(report, Data.SecurityRoles.Administrator, Global.Gallanex.Common.Utilities.GallanexEnumorators.ProductMode.Impact, False)
            designer.Show()
            closer.Start()
            CType(GetType(frmReportDesigner).GetProperty("bbSaveDesign", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(designer), DevExpress.XtraBars.BarItem).PerformClick()
            closer.Stop()
        End Using
        Assert.Equal(1, asked.Count)
        Directory.Delete(folder, True)
    End Sub
End Class
