Imports System.IO
Imports System.Windows.Forms
Imports Gallanex.Common.Reporting
Imports Gallanex.Common.Reporting.Gallanex.ReportDesigner
Imports Xunit

''' <summary>Report runs on the sample database whose query has an OR, a GROUP BY or an ORDER BY.</summary>
Public Class ReportRunMendsTests

    Private Shared Function LogOn() As Act.Framework.ActFramework
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(Path.GetDirectoryName(GetType(ReportRunMendsTests).Assembly.Location), "sample.xml"), File)
        Dim Framework As New Act.Framework.ActFramework
        Framework.LogOn(File, "Alex Reed", "")
        Return Framework
    End Function

    Private Shared Function NewReport(ByVal Framework As Act.Framework.ActFramework, ByVal Query As String) As String
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "rm-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Folder)
        Dim File As String = Path.Combine(Folder, "Cities.repx")
        Report.CreateReport(Framework.CurrentACTOLEDB2, ReportType.Table, "CONTACT", Query, Framework.CurrentDatabase, File, "", "Alex Reed", Data.SecurityRoles.AllUsers, "Sales", True)
        Return File
    End Function

    Private Shared Function Descendants(ByVal Parent As Control) As IEnumerable(Of Control)
        Return Parent.Controls.Cast(Of Control)().SelectMany(Function(C) {C}.Concat(Descendants(C)))
    End Function

    ''' <summary>
    ''' A report run for one contact (as DocEngine's Reports runs it for the current contact) whose query's WHERE has an
    ''' OR: the contact's condition holds for the whole clause, so only that contact's row is written.
    ''' </summary>
    <Fact>
    Public Sub AutoRunForOneContactKeepsToItWhenTheQueryHasAnOr()
        Dim Framework As Act.Framework.ActFramework = LogOn()
        Dim File As String = NewReport(Framework, "SELECT CONTACT.CONTACT, CONTACT.BUSINESS_CITY FROM CONTACT WHERE CONTACT.BUSINESS_CITY = 'Springfield' OR CONTACT.BUSINESS_CITY = 'Riverton' ORDER BY CONTACT.CONTACT")
        Dim Output As String = Path.Combine(Path.GetDirectoryName(File), "out.csv")
        Dim Row As DataRow = New AutoRunParameters().Tables(0).NewRow()
        Row("ReportXfile") = File
        Row("SQLRunCriteriaAppend") = "[CONTACT].[ContactID] = '" & Framework.Contacts.GetMyRecord().ID.ToString() & "'"
        Row("ActivityCreate") = ""
        Row("action") = ExportOptions.AutoAction.ToFile
        Row("actionoutputtype") = ExportOptions.AutoActionOutputType.CSV
        Row("actionoutputfilename") = Output
        Report.AutoRun(Framework.CurrentACTOLEDB2, New ReportLogFile(File, True, True), Row, Global.Gallanex.Common.Utilities.GallanexEnumorators.ProductMode.Gallanex, False, "", New XtraReportACT(), "", "", "")
        Assert.Equal({"Contact,BUSINESS_CITY", "Alex Reed,Springfield"}, IO.File.ReadAllLines(Output))
    End Sub

    ''' <summary>Run from the Reports list, a report whose query groups and sorts after its WHERE previews its groups.</summary>
    <Fact>
    Public Sub ReportRunPreviewsAGroupedQuery()
        Dim Framework As Act.Framework.ActFramework = LogOn()
        Dim File As String = NewReport(Framework, "SELECT CONTACT.BUSINESS_CITY, COUNT(*) AS PEOPLE FROM CONTACT WHERE CONTACT.BUSINESS_CITY <> '' GROUP BY CONTACT.BUSINESS_CITY ORDER BY CONTACT.BUSINESS_CITY")
        Dim Preview As String = Path.Combine(Path.GetDirectoryName(File), "preview.csv")
        Dim T As New Timer With {.Interval = 150}
        Dim Started As Date = Now
        AddHandler T.Tick, Sub()
                               Dim F As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(W) W.Visible AndAlso W.GetType().Name = "frmRun")
                               If F Is Nothing AndAlso Now < Started.AddSeconds(120) Then Return
                               T.Stop()
                               If F Is Nothing Then Return
                               Try
                                   Descendants(F.Controls.Find("RibbonControl1", True).First()).OfType(Of RadioButton)().First(Function(B) B.Text = "Print Preview").PerformClick()
                                   CType(F.Controls.Find("PrintControl1", True).First(), DevExpress.XtraPrinting.Control.PrintControl).PrintingSystem.ExportToCsv(Preview, New DevExpress.XtraPrinting.CsvExportOptions())
                               Finally
                                   F.Close()
                               End Try
                           End Sub
        T.Start()
        Report.RunReport(Framework.CurrentACTOLEDB2, Framework.CurrentDatabase, File, Data.SecurityRoles.Administrator, Global.Gallanex.Common.Utilities.GallanexEnumorators.ProductMode.Impact, Nothing)
        Assert.Equal({"BUSINESS_CITY,PEOPLE", "Lakeside,1", "Riverton,2", "Springfield,2"}, IO.File.ReadAllLines(Preview))
    End Sub

End Class
