''' <summary>
''' The exporter's reads of the ACT! database (written: no folder holds the exporter's copy). The
''' queries themselves are Reporting's (Gallanex.Common.Reporting.Data): the same ACT_COLUMNS field
''' list and the same OLE DB table read; the exporter adds its log file and progress window.
''' </summary>
Public Class Data

    ''' <summary>Fills a table named TableName with the rows that SelectCommand returns.</summary>
    Public Shared Function GetDataTable(ByVal CurrentConnectionString As String, ByVal SelectCommand As String, ByVal TableName As String) As DataTable
        Return Global.Gallanex.Common.Reporting.Data.GetDataTable(CurrentConnectionString, SelectCommand, TableName)
    End Function

    ''' <summary>False for the columns that are left out of a table's SELECT list.</summary>
    Public Shared Function AddFieldinSQLSelect(ByVal TableName As String, ByVal Fieldname As String) As Boolean
        Return Global.Gallanex.Common.Reporting.Data.AddFieldinSQLSelect(TableName, Fieldname)
    End Function

    ''' <summary>
    ''' The SELECT list of every exported column of TableName. The progress window's second line
    ''' says which table is read; a failure is written to the export log and passed on.
    ''' ConvertToASCII is not needed here: the memo columns are converted after the read.
    ''' </summary>
    Public Shared Function getAllFieldsForTable(ByVal TableName As String, ByVal CurrentConnectionString As String, ByVal LogFileNameAndPath As String, ByVal oProgressBar As frmProgressBarwithTitle, ByVal ConvertToASCII As Boolean) As String
        Try
            oProgressBar.lbl2.Text = "Reading the fields of :  " & TableName
            oProgressBar.lbl2.Refresh()
            Return Global.Gallanex.Common.Reporting.Data.getAllFieldsForTable(TableName, CurrentConnectionString)
        Catch ex As Exception
            frmMain.SaveTextToFile("getAllFieldsForTable (" & TableName & ") : " & ex.Message, LogFileNameAndPath)
            Throw
        End Try
    End Function

End Class
