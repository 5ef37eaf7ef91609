Imports Gallanex.Common.Reporting
Imports Gallanex.Common.Reporting.Gallanex.ReportDesigner
Imports Xunit

''' <summary>
''' Reporting's report data on the sample database through ACT!'s OLE DB provider: a report's filter joins a query
''' that sorts, and a table read without a query keeps the table's own key.
''' </summary>
Public Class ReportQueryDataTests

    ''' <summary>A report whose query ends in ORDER BY, run with a filter (as a subreport's script sets it), prints the filtered rows.</summary>
    <Fact>
    Public Sub ReportFilterJoinsASortedQuery()
        Dim Framework As Act.Framework.ActFramework = ReportDataTests.LogOn()
        Using R As New XtraReportACT()
            R.CurrentConnectionString = Framework.CurrentACTOLEDB2
            R.CurrentDatabase = Framework.CurrentDatabase
            R.QueryString = "SELECT CONTACT.CONTACT FROM CONTACT ORDER BY CONTACT.CONTACT"
            R.FilterString = "CONTACT.BUSINESS_CITY = 'Riverton'"
            R.CreateDocument()
            Dim Rows As DataTable = CType(R.DataSource, DataSet).Tables(0)
            Assert.Equal({"Lee Carter", "Sam Ortiz"}, Rows.Rows.Cast(Of DataRow).Select(Function(Row) Row(0).ToString()).ToArray())
        End Using
    End Sub

    ''' <summary>A table read with no query of its own (all its fields, as an automatic run of such a report reads it) has its key column.</summary>
    <Fact>
    Public Sub TableReadWithoutAQueryKeepsItsKey()
        Dim Framework As Act.Framework.ActFramework = ReportDataTests.LogOn()
        Dim Result As DataSet = Data.GetDataSet(Framework.CurrentACTOLEDB2, Framework.CurrentDatabase, "", "", "CONTACT", False, False, True)
        Assert.True(Result.Tables(0).Columns.Contains("CONTACTID"))
    End Sub

End Class
