' Reads tabular import data from Excel, XML and CSV files into DataSets, and finds an existing
' custom sub-entity whose fields equal given values. GetSheetName opens a workbook through Excel
' automation only to list its worksheet names in cboSheetNames. The XLS and XLSX readers take a
' worksheet name of that kind and query it through the Jet or ACE OLE DB provider, while XML and
' CSV files are read whole. Failures are recorded with LogError.Write, and also with Log when
' LogFile is set. In the XML, XLS and XLSX readers a failure while filling yields an empty or
' partly filled DataSet, whereas other failures show a warning box and return Nothing, so callers
' see both outcomes.
Imports Act.Framework
Imports Act.Shared
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports System.IO
Imports System.Data.Odbc
Imports System.Data.OleDb

Partial Public Class frmImportFromEntity
    Inherits System.Windows.Forms.Form

    Private r As DateTime

#Region " Methods "
    ''' <summary>
    ''' Lists the worksheets of the workbook at strFileName in cboSheetNames and selects the first
    ''' one, or none when there are no worksheets. The combo is cleared and enabled before Excel
    ''' starts, so after a failure it is left empty but enabled; the exception is only logged and
    ''' never reaches the caller.
    ''' </summary>
    Public Sub GetSheetName(ByVal strFileName As String)
        Try
            Me.cboSheetNames.Enabled = True
            If LogFile Then Log("++++++++++++++++++++++++++++")
            If LogFile Then Log("LoadExcelFile()")
            If LogFile Then Log("++++++++++++++++++++++++++++")
            Me.cboSheetNames.Items.Clear()
            Me.cboSheetNames.Text = ""
            If LogFile Then Log("Beginning of Create Excel Object")
            Dim ThisSheet As Microsoft.Office.Interop.Excel.Worksheet = Nothing
            Dim ThisSheetName As String = ""
            ' Starts an Excel instance through COM; the Quit calls on the open-failure path and on
            ' the success path are what shut that process down.
            Dim ThisApplication As Microsoft.Office.Interop.Excel.Application = CreateObject("Excel.Application")
            Dim ThisWorkBook As Microsoft.Office.Interop.Excel.Workbook = Nothing
            ' If the workbook cannot be opened, Excel is quit and its COM reference released
            ' before the exception is rethrown, so the outer Catch still logs it.
            Try
                ThisWorkBook = ThisApplication.Workbooks.Open(strFileName)
            Catch
                ThisApplication.Quit()
                System.Runtime.InteropServices.Marshal.ReleaseComObject(ThisApplication)
                Throw
            End Try
            If LogFile Then Log("End of Create Excel Object")
            If LogFile Then Log("this code gets the names off all the worksheets and adds them to the combobox")
            If LogFile Then Log("============================")
            Dim CurrentSheet As Microsoft.Office.Interop.Excel.Worksheet
            ' The Worksheets collection holds only worksheets, so chart sheets never appear in the
            ' combo.
            For Each CurrentSheet In ThisWorkBook.Worksheets
                Me.cboSheetNames.Items.Add(CurrentSheet.Name)
                If LogFile Then Log("Work sheet name: " & CurrentSheet.Name)
            Next
            If LogFile Then Log("============================")
            If LogFile Then Log("CboSheetNames.items.count: " & Me.cboSheetNames.Items.Count.ToString)
            ' With at least one sheet the first is selected, so a sheet name shows without user
            ' action; SelectedIndex -1 leaves an empty list with no selection.
            If Me.cboSheetNames.Items.Count > 0 Then
                Me.cboSheetNames.SelectedIndex = 0
            Else
                Me.cboSheetNames.SelectedIndex = -1
            End If
            ThisApplication.Quit()
            ThisApplication = Nothing
            ThisWorkBook = Nothing
            CurrentSheet = Nothing
            ThisSheet = Nothing
        Catch ex As Exception
            If LogFile Then Log("--------------ERROR----------------------------------------------------")
            If LogFile Then Log(ex.Message)
            If LogFile Then Log(ex.StackTrace)
            If LogFile Then Log("-----------------------------------------------------------------------")
            LogError.Write(ex, "LoadExcelFile")
        End Try
    End Sub

    ''' <summary>
    ''' Loads an XML file with DataSet.ReadXml, which builds tables from the file's elements and
    ''' infers a schema when the file carries none.
    ''' </summary>
    Private Function getDataFromXML(ByVal strFilePath As String) As DataSet
        Try
            Try
                If LogFile Then Log("++++++++++++++++++++++++++++")
                If LogFile Then Log("getDataFromXML")
                If LogFile Then Log("++++++++++++++++++++++++++++")
                If LogFile Then Log("strFilePath(passed): " & strFilePath)

                Dim ds As New DataSet
                Try
                    ' FileShare.ReadWrite lets the file be read even while another process has it
                    ' open for reading or writing.
                    Using fs As New FileStream(strFilePath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                        ds.ReadXml(fs)
                    End Using
                    If LogFile Then Log("DataSet filled")
                Catch ex As Exception
                    If LogFile Then Log("--------------ERROR----------------------------------------------------")
                    If LogFile Then Log(ex.Message)
                    If LogFile Then Log(ex.StackTrace)
                    If LogFile Then Log("-----------------------------------------------------------------------")
                    LogError.Write(ex, "getDataFromXML:ReadXml")
                End Try
                Return ds
            Catch ex As Exception
                If LogFile Then Log("--------------ERROR----------------------------------------------------")
                If LogFile Then Log(ex.Message)
                If LogFile Then Log(ex.StackTrace)
                If LogFile Then Log("-----------------------------------------------------------------------")
                LogError.Write(ex, "getDataFromXML")
                MessageBox.Show(ex.Message, "Import", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return Nothing
            End Try
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Reads one worksheet of an .xls workbook through the Jet 4.0 OLE DB provider; HDR=Yes makes
    ''' the sheet's first row supply the column names.
    ''' </summary>
    Private Function getDataFromXLS(ByVal strFilePath As String, ByVal strSheetName As String) As DataSet
        Try
            Try
                If LogFile Then Log("++++++++++++++++++++++++++++")
                If LogFile Then Log("getDataFromXLS")
                If LogFile Then Log("++++++++++++++++++++++++++++")
                If LogFile Then Log("strFilePath(passed): " & strFilePath)
                If LogFile Then Log("strSheetName(passed): " & strSheetName)

                Dim strConnectionString As String = _
                    "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _
                    strFilePath & _
                    ";Extended Properties=""Excel 8.0;HDR=Yes;IMEX=0"""
                If LogFile Then Log("Connection opening")
                ' The connection is not opened here; OleDbDataAdapter.Fill opens a closed
                ' connection itself and closes it again when done.
                Dim connection As New OleDbConnection(strConnectionString)
                If LogFile Then Log("Connection opened")
                ' A worksheet is addressed as a table by its name plus a dollar sign, so sheet
                ' "Sales" becomes SELECT * FROM [Sales$]; the name is inserted exactly as passed.
                If LogFile Then Log("Select Statement: " & String.Format("SELECT * FROM [{0}$]", strSheetName))
                Dim command As New OleDbCommand(String.Format("SELECT * FROM [{0}$]", strSheetName), connection)
                Dim adapter As New OleDbDataAdapter
                adapter.SelectCommand = command
                If LogFile Then Log("Command text/type setup")
                Dim ds As New DataSet
                Try
                    ' As in the XML reader, a failed Fill is only logged, so an empty DataSet
                    ' comes back instead of Nothing.
                    adapter.Fill(ds)
                    If LogFile Then Log("DataSet filled")
                Catch ex As Exception
                    If LogFile Then Log("--------------ERROR----------------------------------------------------")
                    If LogFile Then Log(ex.Message)
                    If LogFile Then Log(ex.StackTrace)
                    If LogFile Then Log("-----------------------------------------------------------------------")
                    LogError.Write(ex, "getDataFromXLS:daCSV.Fill")
                End Try
                connection.Close()
                connection = Nothing
                adapter = Nothing
                Return ds
            Catch ex As Exception
                If LogFile Then Log("--------------ERROR----------------------------------------------------")
                If LogFile Then Log(ex.Message)
                If LogFile Then Log(ex.StackTrace)
                If LogFile Then Log("-----------------------------------------------------------------------")
                LogError.Write(ex, "getDataFromXLS")
                MessageBox.Show(ex.Message, "Import", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return Nothing
            End Try
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Reads one worksheet of an .xlsx workbook through the ACE 12.0 OLE DB provider, with the
    ''' first row as headers, following the same steps as the XLS reader.
    ''' </summary>
    Private Function getDataFromXLSX(ByVal strFilePath As String, ByVal strSheetName As String) As DataSet
        Try
            Try
                If LogFile Then Log("++++++++++++++++++++++++++++")
                If LogFile Then Log("getDataFromXLXS")
                If LogFile Then Log("++++++++++++++++++++++++++++")
                If LogFile Then Log("strFilePath(passed): " & strFilePath)
                If LogFile Then Log("strSheetName(passed): " & strSheetName)

                Dim strConnectionString As String = String.Empty
                strConnectionString = _
                        "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & _
                        strFilePath & _
                        ";Extended Properties=""Excel 12.0;HDR=Yes;IMEX=2"""
                If LogFile Then Log("strConnectionString: " & strConnectionString)
                Dim connection As New OleDbConnection(strConnectionString)
                ' Here the connection is opened explicitly, so a missing provider or unreadable
                ' file fails at this line and reaches the outer Catch, giving a warning box and
                ' Nothing instead of an empty DataSet.
                connection.Open()
                If LogFile Then Log("Connection opened")
                If LogFile Then Log("Select Statement: " & String.Format("SELECT * FROM [{0}$]", strSheetName))
                Dim command As New OleDbCommand(String.Format("SELECT * FROM [{0}$]", strSheetName), connection)
                Dim adapter As New OleDbDataAdapter
                adapter.SelectCommand = command
                If LogFile Then Log("Command text/type setup")
                Dim ds As New DataSet
                Try
                    adapter.Fill(ds)
                    If LogFile Then Log("DataSet filled")
                Catch ex As Exception
                    If LogFile Then Log("--------------ERROR----------------------------------------------------")
                    If LogFile Then Log(ex.Message)
                    If LogFile Then Log(ex.StackTrace)
                    If LogFile Then Log("-----------------------------------------------------------------------")
                    LogError.Write(ex, "getDataFromXLSX:daCSV.Fill")
                End Try
                ' Close is reached even after a failed Fill, because that exception is caught
                ' above.
                connection.Close()
                connection = Nothing
                adapter = Nothing
                Return ds
            Catch ex As Exception
                If LogFile Then Log("--------------ERROR----------------------------------------------------")
                If LogFile Then Log(ex.Message)
                If LogFile Then Log(ex.StackTrace)
                If LogFile Then Log("-----------------------------------------------------------------------")
                LogError.Write(ex, "getDataFromXLSX")
                MessageBox.Show(ex.Message, "Import", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return Nothing
            End Try
        Finally

        End Try
    End Function

    Private Function getDataFromXLSXUsingPackage(ByVal strFilePath As String, ByVal strSheetName As String) As DataSet
        Return Nothing
    End Function

    ''' <summary>
    ''' Parses a comma-separated file by hand into one DataTable: the first line gives the column
    ''' names and each later non-blank line becomes a row of string values.
    ''' </summary>
    Private Function getDataFromCSV(ByVal strFilePath As String) As DataSet
        Try
            Dim sr As New StreamReader(strFilePath)
            Dim allData As String = sr.ReadToEnd()
            sr.Close()
            sr.Dispose()
            ' Splitting on line feeds alone still handles CRLF files because carriage returns are
            ' stripped from each line afterwards; a value containing a line break ends up split
            ' across two lines.
            Dim rows As String() = allData.Split(New Char() {ControlChars.Lf})
            Dim dt As New DataTable()
            Dim isHeaders As Boolean
            Dim row As DataRow
            ' The header line is split on every comma with no quote handling, and blank names are
            ' skipped; a repeated name makes Columns.Add throw, which ends in the outer Catch
            ' returning Nothing.
            For Each r As String In rows(0).TrimEnd(New Char() {ControlChars.Cr}).Split(New Char() {","c})
                If (r.Trim() <> "") Then dt.Columns.Add(New DataColumn(r))
            Next
            isHeaders = True
            Dim data As String = ""
            For Each t As String In rows
                ' The first element is the header line already used for the columns, so it is
                ' skipped; blank lines, including the empty element after a final line feed, add
                ' no row.
                If isHeaders Then
                    isHeaders = False
                Else
                    If t.Trim() <> "" Then
                        row = dt.NewRow()
                        ' Every carriage return in the line is removed, including any inside a
                        ' quoted value.
                        data = t.Replace(Convert.ToString(vbCr), "")
                        Dim originalData As String = data
                        Dim intSafetyValve As Integer = 0
                        Try
                            For i As Integer = 0 To dt.Columns.Count - 1
                                intSafetyValve = i
                                ' Once the remaining text is empty, the field is read as
                                ' an empty unquoted value.
                                If data.Length > 0 AndAlso data.Substring(0, 1) = """" Then
                                    Dim blnData As Boolean = True
                                    If blnData Then
                                        ' For a quoted field the opening quote is dropped, the
                                        ' value runs to the next quote, and the +2 skips that
                                        ' quote and the comma after it. Example: "Smith, J",42
                                        ' becomes Smith, J",42, the quote is found at index 8, the
                                        ' column gets Smith, J and the rest is 42.
                                        data = data.Substring(1, data.Length - 1)
                                        ' With no closing quote IndexOf returns -1 and Substring
                                        ' throws, so the whole row is dropped by the Catch below.
                                        row(i) = data.Substring(0, data.IndexOf(""""))
                                        If data.IndexOf("""") + 2 <= data.Length Then
                                            data = data.Substring(data.IndexOf("""") + 2, data.Length - (data.IndexOf("""") + 2))
                                        Else
                                            data = ""
                                        End If
                                    Else
                                        row(i) = data
                                    End If
                                Else
                                    ' An unquoted field runs up to the next comma and the last
                                    ' field takes the rest of the line. When a line has fewer
                                    ' fields than columns, the remaining columns get empty
                                    ' strings; fields beyond the column count are ignored.
                                    If data.IndexOf(",") <> -1 Then
                                        row(i) = data.Substring(0, data.IndexOf(","))
                                        data = data.Substring(data.IndexOf(",") + 1, data.Length - (data.IndexOf(",") + 1))
                                    Else
                                        row(i) = data
                                        data = ""
                                    End If
                                End If
                            Next
                            ' Only rows parsed without an exception are added; a failing row is
                            ' skipped without notice and parsing goes on with the next line.
                            dt.Rows.Add(row)
                        Catch ex As Exception
                            Dim strError As String = ""
                        End Try
                    End If
                End If
            Next
            ' The table is wrapped in a DataSet so CSV input comes back in the same shape as the
            ' other readers.
            Dim ds As New DataSet()
            ds.Tables.Add(dt)
            Return ds
        Catch ex As Exception
            LogError.Write(ex, "getDataFromCSV")
            MessageBox.Show(ex.Message, "Import", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the first entity whose fields all equal the given values, or Nothing when Fields is
    ''' empty, nothing matches or the query throws. Fields and Values are parallel lists paired by
    ''' position, and each item of Fields must be a CustomEntityFieldDescriptor.
    ''' </summary>
    Friend Function GetEntitybyCriteria(ByVal Fields As System.Collections.ArrayList, ByVal Values As System.Collections.ArrayList, ByVal entitymanager As CustomSubEntityManager(Of CustomSubEntityGallanex)) As CustomSubEntityGallanex
        Try
            If Fields.Count = 0 Then Return Nothing
            Dim clause As FilterClause = Nothing
            If Fields.Count <> 0 Then
                Dim filtercriteria(Fields.Count - 1) As IFilterCriteria
                Dim k As Integer = 0
                For Each thisField As CustomEntityFieldDescriptor In Fields
                    ' Values(k) is taken by position, so a Values list shorter than Fields throws
                    ' here and the method returns Nothing through the Catch.
                    filtercriteria(k) = New ComparisonFilterCriteria(thisField, ComparisonFilterCriteria.Operation.Equals, Values(k))
                    k += 1
                Next
                ' All comparisons are joined with And, so for two fields with values "A1" and "B2"
                ' only an entity matching both values is found.
                clause = New FilterClause(filtercriteria, FilterClause.LogicalConnector.And)
            End If
            ' The combined clause is passed as the only filter in the array that GetCustomEntities
            ' takes.
            Dim filters(0) As IFilterCriteria
            filters(0) = clause
            Dim list As CustomEntityList(Of CustomSubEntityGallanex) = Nothing
            list = entitymanager.GetCustomEntities(Nothing, filters)
            ' When several entities match, only the first one in the returned list is used.
            If list.Count = 0 Then Return Nothing
            Return list(0)
        Catch ex As Exception
            LogError.Write(ex, "GetEntitybyCriteria")
        End Try
        Return Nothing
    End Function
#End Region

End Class
