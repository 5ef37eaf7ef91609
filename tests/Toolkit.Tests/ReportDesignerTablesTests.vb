Imports System.IO
Imports System.Reflection
Imports Gallanex.Common.Reporting
Imports Gallanex.Common.Reporting.Gallanex.ReportDesigner
Imports Xunit

Public Class ReportDesignerTablesTests

    ''' <summary>
    ''' A table the designer's report already holds twice (CONTACT, and CONTACT again under the alias CONTACT1,
    ''' as a second drop of the table stores it) gets the name CONTACT2 on its third drop, not CONTACT1 again.
    ''' </summary>
    <Fact>
    Public Sub ATableAddedAThirdTimeGetsANewName()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "rd-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Dim report As New XtraReportACT()
        report.ReportPath = Path.Combine(folder, "Contacts.repx")
        report.QueryString = "SELECT CONTACT.CONTACT FROM CONTACT"
        report.SaveLayout(report.ReportPath)

        Dim first As New TableInfoClass("ACTLOGON", "OleDb.OleDbDataAdapter", String.Empty, "CONTACT", String.Empty)
        first.AliasName = "CONTACT"
        Dim second As New TableInfoClass("ACTLOGON", "OleDb.OleDbDataAdapter", String.Empty, "CONTACT1", String.Empty)
        second.AliasName = "CONTACT1"
        second.TableName = "CONTACT"

        Using designer As New frmReportDesigner(report, Data.SecurityRoles.Administrator, Global.Gallanex.Common.Utilities.GallanexEnumorators.ProductMode.Impact, False)
            Dim unique As MethodInfo = GetType(frmReportDesigner).GetMethod("getUniqueTablename", BindingFlags.Instance Or BindingFlags.NonPublic)
            Dim name As String = CStr(unique.Invoke(designer, {"CONTACT", New String() {first.getTableInfoString, second.getTableInfoString}}))
            Assert.Equal("CONTACT2", name)
        End Using
        Directory.Delete(folder, True)
    End Sub
End Class
