Imports System.IO
Imports Gallanex.Common.Reporting
Imports Gallanex.Common.Reporting.Gallanex.ReportDesigner
Imports Xunit

''' <summary>Report runs on the sample database whose query has an OR, a GROUP BY or an ORDER BY.</summary>
Public Class ReportRunTests

    ''' <summary>
    ''' A report run for one contact (as DocEngine's Reports runs it for the current contact) whose query's WHERE has an
    ''' OR: the contact's condition holds for the whole clause, so only that contact's row is written.
    ''' </summary>
    <Fact>
    Public Sub AutoRunForOneContactKeepsToItWhenTheQueryHasAnOr()
        Dim Framework As Act.Framework.ActFramework = ReportDataTests.LogOn()
        Dim File As String = ReportDataTests.NewReport(Framework, "SELECT CONTACT.CONTACT, CONTACT.BUSINESS_CITY FROM CONTACT WHERE CONTACT.BUSINESS_CITY = 'Springfield' OR CONTACT.BUSINESS_CITY = 'Riverton' ORDER BY CONTACT.CONTACT")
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
        Assert.Equal({"BUSINESS_CITY,PEOPLE", "Lakeside,1", "Riverton,2", "Springfield,2"},
                     ReportDataTests.PreviewOf("SELECT CONTACT.BUSINESS_CITY, COUNT(*) AS PEOPLE FROM CONTACT WHERE CONTACT.BUSINESS_CITY <> '' GROUP BY CONTACT.BUSINESS_CITY ORDER BY CONTACT.BUSINESS_CITY"))
    End Sub

    ''' <summary>A run's log made to start afresh (append False) keeps every line written to it.</summary>
    <Fact>
    Public Sub ALogStartedAfreshKeepsEachLine()
        Dim File As String = Path.Combine(Path.GetTempPath(), "rl-" & Guid.NewGuid().ToString("N") & ".repx")
        Dim Log As New ReportLogFile(File, False, False)
        Log.Write("Report run")
        Log.Write("Report e-mailed")
        Dim Lines As String() = IO.File.ReadAllLines(Path.ChangeExtension(File, ".logfile"))
        Assert.Equal({"Log File CReated", "Log file created", "Report run", "Report e-mailed"}, Lines.Select(Function(L) L.Substring(L.IndexOf(": ") + 2)).ToArray())
        IO.File.Delete(Path.ChangeExtension(File, ".logfile"))
    End Sub

End Class
