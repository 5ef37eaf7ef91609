Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Gallanex.Common.Reporting
Imports Xunit

Public Class ReportDesignerStartTests

    ''' <summary>
    ''' The report designer program started as the Reports view's Design starts it ("report file" "parameters"
    ''' "connection"): its start logs on to the connection's database, lists the report's folder and opens the report
    ''' in the designer on that connection. The test begins behind the licence check (the window's Load).
    ''' </summary>
    <Fact>
    Public Sub StartedOnAReportItOpensTheReportOnTheConnectionGiven()
        ImpactReportDesignerTests.WatchOpeningReportWindows()
        Dim DataFile As String = Path.Combine(Path.GetTempPath(), "rds-" & Guid.NewGuid().ToString("N"), "sample.xml")
        Directory.CreateDirectory(Path.GetDirectoryName(DataFile))
        File.Copy(Path.Combine(Path.GetDirectoryName(GetType(ReportDesignerStartTests).Assembly.Location), "sample.xml"), DataFile)
        Dim Folder As String = Path.Combine(Path.GetDirectoryName(DataFile), "sample-database files", "Gallanex", "ReportsX")
        Directory.CreateDirectory(Folder)
        Dim Repx As String = Path.Combine(Folder, "Contacts.repx")
        Report.CreateReport("", ReportType.Table, "CONTACT", "SELECT CONTACT.CONTACT FROM [CONTACT]", "sample", Repx, "All contacts", "Alex Reed", Data.SecurityRoles.AllUsers, "Sales", True)
        Dim Connection As String = "Provider=ACTOLEDB2.1;Data Source=" & DataFile & ";User ID=Alex Reed;Password="
        Dim Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic

        Using Designer As New Gallanex.UI.ReportDesigner.frmImpactReportDesigner()
            Designer.GetType().GetMethod("ReadArguments", Flags).Invoke(Designer, {New List(Of String) From {Repx, "", Connection}})
            GetType(Form).GetMethod("OnShown", Flags).Invoke(Designer, {EventArgs.Empty})

            Dim Grid As Janus.Windows.GridEX.GridEX = CType(Designer.Controls.Find("GridExReports", True).Single(), Janus.Windows.GridEX.GridEX)
            Assert.Equal(1, Grid.RowCount)
            Dim Open As frmReportDesigner = CType(Designer.GetType().GetField("aryfrmReportDesigner", Flags).GetValue(Designer), ArrayList).Cast(Of frmReportDesigner).Single()
            Assert.Equal(Repx, Open.RepxFileName)
            Assert.Equal(Connection, GetType(frmReportDesigner).GetField("CurrentConnectionString", Flags).GetValue(Open))
            Assert.True(Open.Visible)
            Open.Dispose()
        End Using
        Directory.Delete(Path.GetDirectoryName(DataFile), True)
    End Sub

End Class
