' Loads report data from OLE DB sources into ADO.NET DataTables and DataSets for DevExpress
' XtraReports, building SELECT lists from the ACT_COLUMNS metadata table. The GetDataSet overloads
' take either one query string or a ReportDataSet string of delimited table descriptions. Each
' description becomes a TableInfoClass, GetDataTableFromTableInfo turns it into SQL, and
' GetDataTable fills it or GetDataTableSchemaOnly returns its columns only. Tables are added in
' the order listed, and each child is tied to a parent already added by a DataRelation, which can
' also filter the parent's default view. Other helpers answer report events and checks:
' GetMyRecord fills labels from the MY_RECORD row, GetMyRecordRole maps the current user's role,
' and CleanQueryString probes a query and can drop columns the provider rejects.
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports Gallanex.Common.Utilities
Imports DevExpress.XtraReports.UI
Imports Gallanex.Common.Reporting.Gallanex.ReportDesigner
Imports Gallanex.Common.Classes
Imports ActiveDatabaseSoftware.ActiveQueryBuilder
Imports System.data
Imports System.Data.Odbc
Imports System.Text.RegularExpressions
Imports Microsoft.Win32
Imports System.ComponentModel
Imports Janus.Windows.UI.CommandBars


''' <summary>
''' Holds only Shared functions and nested enums, so callers use it without an instance. No shared
''' fields exist: every input, connection strings included, arrives as a parameter, and each query
''' helper opens its own connection per call.
''' </summary>
Public Class Data

    ''' <summary>
    ''' The explicit values begin at 1, so a field of this type left at its default of zero matches
    ''' no named member.
    ''' </summary>
    Enum ANSIMode
        SQL92 = 1
        SQL99 = 2
        SQL2003 = 3
    End Enum

    ''' <summary>
    ''' Members take the implicit values 0, 1 and 2, so singleuser is also what an uninitialised
    ''' field of this type holds.
    ''' </summary>
    Enum ProductLevel
        singleuser
        lite
        standard
    End Enum

    Enum SecurityRoles
        ' The report wizard's default: it ranks below AllUsers, so every user may run the report; being
        ' negative, it lists last where all roles are offered, so their first stays AllUsers.
        ActOnlyWriteWhenModifySecurity = -1
        AllUsers = 1
        Restricted = 2
        Standard = 3
        Manager = 4
        Administrator = 5
        ''' <summary>
        ''' GetSecurityRole maps no role name to Owner or to ActOnlyWriteWhenModifySecurity; it
        ''' yields only the members from AllUsers to Administrator.
        ''' </summary>
        Owner = 6
    End Enum

    ''' <summary>
    ''' Looks up the column's metadata row in ACT_COLUMNS by its FUNCTIONCOLUMN and reports whether
    ''' its ACTDATATYPE is MEMO, compared without regard to case. An empty lookup, any other type
    ''' and any exception all give False, so a caller cannot tell a missing column from one that is
    ''' not a memo.
    ''' </summary>
    Public Shared Function IsMemoField(ByVal CurrentConnectionString As String, ByVal CurrentDatabase As String, ByVal QueryTableName As String, ByVal sColumnName As String) As Boolean
        Try
            ' Names taken from a SELECT list may be bracketed, but the metadata holds them bare,
            ' so "[NOTES]" is looked up as "NOTES".
            sColumnName = sColumnName.Replace("[", "").Replace("]", "")
            ' GetACTDataFieldByFunctionColumn also drops a leading "OPPORTUNITY " and uppercases
            ' the table name, so the table name may arrive in any case.
            Dim CurrentDatafieldTable As System.Data.DataTable = Global.Gallanex.Common.Reporting.Data.GetACTDataFieldByFunctionColumn(CurrentConnectionString, QueryTableName, sColumnName, CurrentDatabase)
            If CurrentDatafieldTable.Rows.Count > 0 Then
                ' Only the first matching row is read. The metadata query orders by DISPLAYNAME,
                ' so when there are duplicates the row that sorts first decides.
                If CurrentDatafieldTable.Rows(0)("ACTDATATYPE").ToString.ToUpper = "MEMO" Then
                    Return True
                End If
            End If
            Return False

        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Checks a report query by asking the provider for its schema only, and returns the query to
    ''' use, in upper case. When the provider rejects column names, the user may agree to remove
    ''' them, and the shortened query is then probed again. Each failed retry recurses with
    ''' CurrentCounter one higher. Problems are reported to the user in message boxes rather than
    ''' thrown, except when building the DataSet itself fails.
    ''' </summary>
    Public Shared Function CleanQueryString(ByVal CurrentConnectionString As String, ByVal CurrentDatabase As String, ByVal ReportDataSet As String _
, ByVal QueryString As String, ByVal QueryTableName As String, ByVal QueryBuilder1 As ActiveDatabaseSoftware.ActiveQueryBuilder.QueryBuilder, ByVal CurrentCounter As Integer) As String
        Try
            ' An empty database name becomes "DataFields", which is also the name of the scratch
            ' DataSet created below.
            If CurrentDatabase = String.Empty Then
                CurrentDatabase = "DataFields"
            End If

            ' Recursion guard: once the count passes 20, the user is told and an empty string is
            ' returned instead of a query. Callers must therefore treat an empty result as having
            ' no usable query.
            If CurrentCounter > 20 Then
                MessageBox.Show("Maximun numbers of oleException occured. Please rebuild your select statement for this database.", "CleanQueryString", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Return String.Empty
            End If

            Dim ds As System.Data.DataSet = New System.Data.DataSet(CurrentDatabase)

            ' A probe runs only when there is a query, or when there is no ReportDataSet at all.
            ' With a ReportDataSet and no query, the empty QueryString comes straight back from
            ' the final Return.
            If QueryString <> String.Empty Or ReportDataSet = String.Empty Then
                Dim dt As System.Data.DataTable = New System.Data.DataTable
                Try
                    If QueryTableName = String.Empty Then
                        QueryTableName = "Report"
                    End If
                    ' With no query, getAllFieldsForTable lists every field of the table, for
                    ' example SELECT "Report"."COL1", ... FROM [Report]. It throws when the table
                    ' has no metadata rows; that exception is logged below and the still-empty
                    ' query is returned.
                    If QueryString = String.Empty Then
                        QueryString = "SELECT " & getAllFieldsForTable(QueryTableName, CurrentConnectionString) & " FROM [" & QueryTableName & "]"
                    End If

                    ' The uppercased text is what gets probed and what gets returned, on the error
                    ' paths as well. The column cleanup below also searches it in upper case.
                    QueryString = QueryString.ToUpper()

                    ' A SchemaOnly probe runs the statement without reading any rows, so a valid
                    ' query costs little here. An invalid one raises the OleDbException handled
                    ' below.
                    dt = GetDataTableSchemaOnly(CurrentConnectionString, QueryString, QueryTableName)
                    ds.Tables.Add(dt)
                    Return QueryString

                Catch oleException As OleDbException
                    ' A missing table is reported to the user but not repaired. Control then
                    ' reaches the final Return with the uppercased query unchanged.
                    If oleException.Message.Contains("Invalid table name.") Then
                        Dim message As String

                        message = "Cannot run the report at this time."
                        message = message & vbCr & vbCr & "REASON: The custom table '" & QueryTableName & "' could not be found."
                        message = message & vbCr & vbCr & "SOLUTION: Add the '" & QueryTableName & "' template using Impact or Impact Custom Tables Plus"

                        MessageBox.Show(message, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

                    Else
                        ' Every OleDbError in the exception is scanned, so several unknown columns
                        ' reported at once are all offered for removal in a single prompt.
                        If oleException.Message.Contains("Undefined column name") Then
                            Dim ucn As New ArrayList
                            For Each objError As OleDbError In oleException.Errors
                                If objError.Message.Contains("Undefined column name") Then
                                    ' "Undefined column name " is 22 characters long, so the text
                                    ' kept is everything after it in the message. For example,
                                    ' "Undefined column name FAXX" yields "FAXX".
                                    ucn.Add(objError.Message.Substring((objError.Message.IndexOf("Undefined column name ") + 22)))
                                End If
                            Next

                            Dim columncollection As String = String.Empty
                            For Each column As String In ucn
                                ' Builds the list shown in the prompt, with names separated by ",
                                ' " and each followed by a carriage return.
                                columncollection = columncollection + IIf(columncollection = String.Empty, "", ", ") + column + vbCr
                            Next

                            Dim message As String
                            message = "Cannot run the query at this time."
                            message = message & vbCr & vbCr & "These field(s) could not be found in the current database: "
                            message = message & vbCr & columncollection
                            message = message & vbCr & vbCr & "Do you want to remove this field from the query and continue?"
                            Dim A As DialogResult

                            ' The default button is No, so pressing Enter keeps the query as it is
                            ' and returns it unchanged.
                            A = MessageBox.Show(message, "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                            If A = Windows.Forms.DialogResult.Yes Then
                                Dim upper As String = QueryString.ToUpper
                                Dim selectFrom As Integer = upper.IndexOf("SELECT ")
                                Dim index As Integer = upper.IndexOf(" FROM ")

                                ' Removal needs "SELECT " followed later by " FROM ". Without that
                                ' shape, the query is left as it is and only probed again.
                                If selectFrom >= 0 AndAlso index > selectFrom Then
                                    ' The select list starts 7 characters after the position of
                                    ' "SELECT " and ends where " FROM " begins. remainingQuery
                                    ' keeps " FROM" and everything after it.
                                    Dim columns As String = QueryString.Substring(selectFrom + 7, index - (selectFrom + 7))
                                    Dim remainingQuery As String = QueryString.Substring(index)

                                    ' The replacements go from the most specific form to the bare
                                    ' name. Example: in the list "A, B, C" with B unknown, "B ,"
                                    ' is absent and "B," turns the list into "A,  C". The last two
                                    ' find nothing, giving SELECT A,  C  FROM ...
                                    For Each col As String In ucn
                                        columns = columns.Replace(col & " ,", "")
                                        columns = columns.Replace(col & ",", "")
                                        columns = columns.Replace("," & col, "")
                                        columns = columns.Replace(col, "")

                                    Next
                                    ' Trimming spaces and then commas clears a separator left at
                                    ' either end. For example, removing B from "A, B" leaves "A,
                                    ' ", which becomes "A".
                                    columns = columns.Trim().Trim(CChar(","))
                                    QueryString = "SELECT " & columns & " " & remainingQuery
                                End If
                                Try
                                    ' The shortened query is probed again. If it still fails, the
                                    ' exception is dropped and the method calls itself with the
                                    ' counter one higher, starting over from the top with this
                                    ' query.
                                    dt = GetDataTableSchemaOnly(CurrentConnectionString, QueryString, QueryTableName)
                                    ds.Tables.Add(dt)
                                Catch ex As Exception
                                    Return CleanQueryString(CurrentConnectionString, CurrentDatabase, ReportDataSet, QueryString, QueryTableName, QueryBuilder1, CurrentCounter + 1)
                                End Try
                            End If

                            ' Reached after a successful retry or when the user declines. Either
                            ' way, the caller gets the query text currently held.
                            Return QueryString

                        Else
                            ' Any other provider error is only displayed; the query is then
                            ' returned unchanged from the end of the method.
                            MessageBox.Show(oleException.Message, "oleException Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                        End If
                    End If

                Catch ex As Exception
                    ' Failures that are not provider errors, such as getAllFieldsForTable throwing
                    ' for a table with no metadata, are logged with the table and query and do not
                    ' stop the method.
                    LogError.Write(ex, QueryTableName & ": " & QueryString)
                End Try
            End If

            Return QueryString
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Writes its result into e.Value for a calculated field: the row's Duration times 75 when
    ''' Organizer equals one fixed name, and 99 otherwise. The new object returned carries nothing;
    ''' only e.Value reaches the report.
    ''' </summary>
    Public Shared Function CalculatedField_GetValue(sender As Object, e As DevExpress.XtraReports.UI.GetValueEventArgs) As Object
        Try
            Dim u As String = e.Row.item("Organizer").ToString
            If (u = "Jordan Sample") Then
                e.Value = e.Row("Duration") * 75
            Else
                e.Value = 99
            End If
        Catch ex As Exception
            Throw ex
        End Try
        Return New Object
    End Function

    ''' <summary>
    ''' Counts the table descriptions in a ReportDataSet by splitting on
    ''' TableInfoClass.delimiterTable. An empty string still yields one empty segment, so the count
    ''' is at least 1 for any input other than Nothing, and Nothing throws.
    ''' </summary>
    Public Shared Function ReportDataSetTableCount(ByVal reportDataSet As String) As Integer
        Try
            Dim Tables() As String = reportDataSet.Split(TableInfoClass.delimiterTable)
            Return Tables.Length
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Reads only the first table description, since Exit For leaves after one pass. ReturnValue
    ''' "QueryString" gives "Select &lt;columns&gt; from &lt;table&gt; ", and "QueryTableName" gives
    ''' the table name. Any other ReturnValue returns the empty string.
    ''' </summary>
    Public Shared Function ReportDataSetToQuery(ByVal reportDataSet As String, ByVal ReturnValue As String) As String
        Try
            Dim QueryStringOnly As String = String.Empty
            Dim Tables() As String = reportDataSet.Split(TableInfoClass.delimiterTable)
            Dim QueryString As String = String.Empty
            For i As Integer = 0 To Tables.Length - 1
                Dim T As New TableInfoClass(Tables(i))

                Select Case ReturnValue
                    Case "QueryString"
                        QueryString = "Select " & T.Columns & " from " & T.TableName & " "
                    Case "QueryTableName"
                        QueryString = T.TableName
                End Select
                Exit For
            Next
            Return QueryString
        Catch ex As Exception
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Returns an empty DataTable named TableName whose columns mirror the result set of
    ''' sSelectCommand, without reading any rows. Each column's type, uniqueness, null permission
    ''' and auto-increment come from the reader's schema table.
    ''' </summary>
    Public Shared Function GetDataTableSchemaOnly(ByVal CurrentConnectionString As String, ByVal sSelectCommand As String, ByVal TableName As String) As System.Data.DataTable
        Try
            Dim SchemaDT As New DataTable(TableName)
            Using connection As New OleDb.OleDbConnection(CurrentConnectionString)
                Using cmd As New OleDb.OleDbCommand(sSelectCommand, connection)
                    connection.Open()
                    ' 1) Try SchemaOnly first
                    '    (this works for most, but not always for certain columns, etc.)
                    Dim schemaTable As DataTable = Nothing
                    Using reader = cmd.ExecuteReader(CommandBehavior.SchemaOnly)
                        schemaTable = reader.GetSchemaTable()
                    End Using
                    ' 2) Fallback: if schema is empty, try SingleRow
                    '    We assume a trivial "TOP 1" query can succeed if the full query
                    '    is valid. We'll extract columns from the actual returned table.
                    If schemaTable Is Nothing OrElse schemaTable.Rows.Count = 0 Then
                        ' Make the SQL command a one-row query
                        cmd.CommandText = "SELECT TOP 1 " & sSelectCommand.Substring("SELECT ".Length)
                        ' The rewrite drops the first seven characters, so for the TOP 1 form to
                        ' be valid the command must begin with "SELECT ".
                        Using readerSingleRow = cmd.ExecuteReader(CommandBehavior.SingleRow)
                            ' With SingleRow, we can read the metadata that the
                            ' fields exist; but GetSchemaTable() still may be less
                            ' verbose. We'll do our own columns from the returned table.
                            schemaTable = readerSingleRow.GetSchemaTable()
                        End Using
                    End If
                    ' Build the DataTable's columns from the schema
                    If schemaTable IsNot Nothing Then
                        ' known columns
                        For Each col As DataRow In schemaTable.Rows
                            ' Duplicate column names, such as a join can return, keep only their
                            ' first occurrence. For example, two CONTACTID columns give one
                            ' DataColumn with the first one's type.
                            Dim columnName As String = Convert.ToString(col("ColumnName"))
                            If Not SchemaDT.Columns.Contains(columnName) Then
                                ' Setting Unique to True adds a UniqueConstraint to the table, so
                                ' any rows added to this table later must respect it.
                                Dim newDataColumn As New DataColumn(columnName, CType(col("DataType"), Type)) With {
                                  .Unique = CBool(col("IsUnique")),
                                  .AllowDBNull = CBool(col("AllowDBNull")),
                                  .AutoIncrement = CBool(col("IsAutoIncrement"))
                                }
                                SchemaDT.Columns.Add(newDataColumn)
                            End If
                        Next
                    End If
                End Using
            End Using
            ' Returns columns only, never rows. An empty schema gives a table with no columns
            ' rather than an error.
            Return SchemaDT
        Catch ex As Exception
            ' Failures are logged under this method's name and rethrown to the caller.
            LogError.Write(ex, "GetDataTableSchemaOnly")
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Runs SelectCommand through the OLE DB provider and returns all of its rows in a new
    ''' DataTable named TableName. Connection, command and adapter are disposed by their Using
    ''' blocks, also when Fill throws.
    ''' </summary>
    Public Shared Function GetDataTable(ByVal CurrentConnectionString As String, ByVal SelectCommand As String, ByVal TableName As String) As System.Data.DataTable
        Try
            ' Every table this class fills passes through this rewrite, but GetDataTableSchemaOnly
            ' does not. A schema probe can therefore run different text than the later fill.
            SelectCommand = Global.Gallanex.Common.Data.SQL.QuoteBracketIdentifiers(SelectCommand)
            Dim IsAccessDatabase As Boolean = True
            Using myConnection As New OleDbConnection(CurrentConnectionString)
                Using myCommand As New OleDbCommand(SelectCommand, myConnection)
                    ' Allows 300 seconds (five minutes), against the OLE DB default of 30 seconds.
                    myCommand.CommandTimeout = 300
                    Using myAdapter As New OleDbDataAdapter(myCommand)
                        Dim returnTable As New DataTable(TableName)
                        myConnection.Open()
                        ' Fill loads every row; an empty result gives a table that has columns but
                        ' no rows.
                        myAdapter.Fill(returnTable)
                        Return returnTable
                    End Using
                End Using
            End Using
        Catch ex As Exception
            Throw ex
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Runs Query against the ODBC data source named in the connection string built below and
    ''' returns the rows in a DataTable. Opening the connection waits up to 60 seconds.
    ''' </summary>
    Public Shared Function QBGetDataTableQuery(ByVal CurrentConnectionString As String, ByVal Query As String, ByVal TableName As String) As System.Data.DataTable
        Try
            Dim connectionString As String = String.Format("DSN={0}", "QuickBooks Data")
            Dim connection As OdbcConnection = New OdbcConnection(connectionString)
            connection.ConnectionTimeout = 60
            connection.Open()
            Dim command As OdbcCommand = New OdbcCommand(Query, connection)
            Dim DBReader As OdbcDataReader = command.ExecuteReader
            Dim returnTable As New DataTable()
            ' Load reads the reader to its end and takes the table's column layout from it.
            returnTable.Load(DBReader)
            Return returnTable
        Catch ex As Exception
            Throw ex
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Report script hook for calculated-field GetValue events. It breaks into the debugger so the
    ''' event can be inspected, then returns an empty string.
    ''' </summary>
    Public Shared Function OpenDebugger(ByVal sender As Object, ByVal e As GetValueEventArgs) As String
        Try
            System.Diagnostics.Debugger.Break()
        Catch ex As Exception
            Throw ex
        End Try
        Return String.Empty
    End Function

    ''' <summary>
    ''' The same break, for handlers that receive an extra leading object before sender and the
    ''' GetValue arguments.
    ''' </summary>
    Public Shared Function OpenDebugger(ByVal obj As Object, ByVal sender As Object, ByVal e As GetValueEventArgs) As String
        Try
            System.Diagnostics.Debugger.Break()

        Catch ex As Exception
            Throw ex
        End Try
        Return String.Empty
    End Function

    ''' <summary>
    ''' Breaks for handlers with plain EventArgs. The sender must be an XRPageBreak, or the cast
    ''' below throws and the exception is rethrown. The value computed there is the root report's
    ''' current page count plus one.
    ''' </summary>
    Public Shared Function OpenDebugger(ByVal obj As Object, ByVal sender As Object, ByVal e As EventArgs) As String
        Try
            System.Diagnostics.Debugger.Break()
            Dim nextPageNo As Integer = CType(sender, DevExpress.XtraReports.UI.XRPageBreak).RootReport.PrintingSystem.PageCount + 1

        Catch ex As Exception
            Throw ex
        End Try
        Return String.Empty
    End Function

    ''' <summary>
    ''' The same break, for handlers that receive PrintEventArgs.
    ''' </summary>
    Public Shared Function OpenDebugger(ByVal obj As Object, ByVal sender As Object, ByVal e As PrintEventArgs) As String
        Try
            System.Diagnostics.Debugger.Break()
        Catch ex As Exception
            Throw ex
        End Try
        Return String.Empty
    End Function

    ''' <summary>
    ''' Supplies a report label's text at print time, keyed on the label's name or on a "MY:" prefix
    ''' in its text. Some labels show a field of the MY_RECORD row. Labels with the fixed names
    ''' listed below show the owning XtraReportACT's query criteria, connection string, database or
    ''' display name. Anything else, and any failure inside, returns the label's own text, so an
    ''' error leaves the label showing its designed text.
    ''' </summary>
    Public Shared Function GetMyRecord(ByVal sender As Object, ByVal e As CancelEventArgs) As String
        Try
            Dim strGetMyRecord As String
            ' The type test is exact, so controls derived from XRLabel go straight to their own
            ' text.
            If sender.GetType Is GetType(DevExpress.XtraReports.UI.XRLabel) Then
                ' A bound label gets its value from its binding, so only unbound labels are
                ' resolved here.
                If CType(sender, DevExpress.XtraReports.UI.XRLabel).DataBindings.Count = 0 Then

                    Try
                        Select Case CType(sender, DevExpress.XtraReports.UI.XRLabel).Name
                            Case "xrlblMyRecordAddress", "xrlblMyRecordAddress1", "xrlblMyRecordAddress2", "xrlblMyRecordAddress3", "xrlblMyRecordAddress4", "xrlblMyRecordAddress5"
                                ' sender.report is resolved by late binding, so at run time the
                                ' report must expose CurrentConnectionString or the call fails
                                ' into the Catch below.
                                strGetMyRecord = Global.Gallanex.Common.Reporting.Data.GetMyRecordValue(sender.report.CurrentConnectionString, "Address1and2", "")
                            Case "xrlblMyRecordCityStateZip", "xrlblMyRecordCityStateZip1", "xrlblMyRecordCityStateZip2", "xrlblMyRecordCityStateZip3", "xrlblMyRecordCityStateZip4", "xrlblMyRecordCityStateZip5"
                                strGetMyRecord = Global.Gallanex.Common.Reporting.Data.GetMyRecordValue(sender.report.CurrentConnectionString, "CityStateandZip", "")
                            Case "xrlblReportQueryString", "xrlblReportQueryString1", "xrlblReportQueryString2", "xrlblReportQueryString3"
                                Dim ReportCriteria As String = String.Empty
                                ' The report must be an XtraReportACT. Any other report makes the
                                ' cast throw, and the inner Catch then falls back to the label's
                                ' text.
                                ReportCriteria = CType(CType(sender, DevExpress.XtraReports.UI.XRLabel).Report, Global.Gallanex.Common.Reporting.Gallanex.ReportDesigner.XtraReportACT).QueryString

                                ' Example: the query "SELECT * FROM CONTACT WHERE STATE = 'NY'"
                                ' yields "Report Criteria: STATE = 'NY'", the 6 characters skipped
                                ' being "WHERE ". A query with no WHERE clause leaves the label
                                ' empty.
                                If ReportCriteria.ToUpper.Contains("WHERE ") Then
                                    strGetMyRecord = "Report Criteria: " & ReportCriteria.Substring(ReportCriteria.ToUpper.IndexOf("WHERE ") + 6)
                                Else
                                    strGetMyRecord = String.Empty
                                End If

                            Case "xrlblReportCurrentConnectionString", "xrlblReportCurrentConnectionString1", "xrlblReportCurrentConnectionString2", "xrlblReportCurrentConnectionString3", "xrlblReportCurrentConnectionString4", "xrlblReportCurrentConnectionString5"
                                strGetMyRecord = CType(CType(sender, DevExpress.XtraReports.UI.XRLabel).Report, Global.Gallanex.Common.Reporting.Gallanex.ReportDesigner.XtraReportACT).CurrentConnectionString

                            Case "xrlblReportCurrentDatabase", "xrlblReportCurrentDatabase1", "xrlblReportCurrentDatabase2", "xrlblReportCurrentDatabase3", "xrlblReportCurrentDatabase4", "xrlblReportCurrentDatabase5"
                                strGetMyRecord = CType(CType(sender, DevExpress.XtraReports.UI.XRLabel).Report, Global.Gallanex.Common.Reporting.Gallanex.ReportDesigner.XtraReportACT).CurrentDatabase

                            Case "xrlblReportDisplayName", "xrlblReportDisplayName1", "xrlblReportDisplayName2", "xrlblReportDisplayName3", "xrlblReportDisplayName4", "xrlblReportDisplayName5"
                                strGetMyRecord = CType(CType(sender, DevExpress.XtraReports.UI.XRLabel).Report, Global.Gallanex.Common.Reporting.Gallanex.ReportDesigner.XtraReportACT).DisplayName
                            Case Else
                                ' A label in the MY_RECORD name family that is not listed above
                                ' takes its field name from its text. For example, the text
                                ' "MY:PHONE" asks for PHONE, and text without the prefix is used
                                ' whole as the field name.
                                If CType(sender, DevExpress.XtraReports.UI.XRLabel).Name.StartsWith("xrlblMyRecord") Then
                                    strGetMyRecord = Global.Gallanex.Common.Reporting.Data.GetMyRecordValue(sender.report.CurrentConnectionString, CType(sender, DevExpress.XtraReports.UI.XRLabel).Text.Replace("MY:", ""), "")

                                ElseIf CType(sender, DevExpress.XtraReports.UI.XRLabel).Text.StartsWith("MY:") Then
                                    strGetMyRecord = Global.Gallanex.Common.Reporting.Data.GetMyRecordValue(sender.report.CurrentConnectionString, CType(sender, DevExpress.XtraReports.UI.XRLabel).Text.Replace("MY:", ""), "")
                                Else
                                    strGetMyRecord = CType(sender.text.tostring, String)
                                End If
                        End Select
                    Catch ex As Exception
                        ' Errors here, such as a missing MY_RECORD table, are logged, and the
                        ' designed text is shown instead.
                        LogError.Write(ex, "GetMyRecord")
                        strGetMyRecord = CType(sender.text.tostring, String)
                    End Try
                Else
                    strGetMyRecord = CType(sender.text.tostring, String)
                End If
            Else
                strGetMyRecord = CType(sender.text.tostring, String)
            End If
            Return strGetMyRecord
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns one field of the first MY_RECORD row as text, or a combined address line for the two
    ''' made-up names "Address1and2" and "CityStateandZip". When nothing matches, the field name
    ''' itself comes back, so a label shows the requested name rather than a blank.
    ''' </summary>
    Public Shared Function GetMyRecordValue(ByVal CurrentConnectionString As String, ByVal FieldName As String, ByVal CurrentDatabase As String) As String
        Try
            ' For exactly this DSN string no MY_RECORD lookup is attempted, and the label is left
            ' empty.
            If CurrentConnectionString = "DSN=QuickBooks Data" Then
                Return String.Empty
            End If

            Dim MyRecordDT As System.Data.DataTable = GetMyRecordAsDataAble(CurrentConnectionString, CurrentDatabase)
            If MyRecordDT IsNot Nothing Then
                If MyRecordDT.Rows.Count > 0 Then
                    ' DataColumnCollection falls back to a case-insensitive match by name, so
                    ' "phone" finds a PHONE column. A real column of that name wins over the
                    ' made-up names below.
                    If MyRecordDT.Columns(FieldName) IsNot Nothing Then
                        Return MyRecordDT.Rows(0)(FieldName).ToString

                    ElseIf FieldName = "Address1and2" Then
                        ' The two parts are joined by one space even when ADDRESS_2 is empty or
                        ' null, which leaves a trailing space.
                        Return MyRecordDT.Rows(0)("ADDRESS_1").ToString & " " & MyRecordDT.Rows(0)("ADDRESS_2").ToString
                    ElseIf FieldName = "CityStateandZip" Then
                        ' ZIP_CODE is preferred, and POSTAL_CODE is used when ZIP_CODE is absent
                        ' or null. Example: CITY "Springfield", STATE "IL", ZIP_CODE null and
                        ' POSTAL_CODE "62701" give "Springfield, IL 62701". With both null, the
                        ' name "CityStateandZip" is returned.
                        If MyRecordDT.Columns("ZIP_CODE") IsNot Nothing AndAlso Not IsDBNull(MyRecordDT.Rows(0)("ZIP_CODE")) Then
                            Return MyRecordDT.Rows(0)("CITY").ToString & ", " & MyRecordDT.Rows(0)("State").ToString & " " & MyRecordDT.Rows(0)("ZIP_CODE").ToString
                        ElseIf MyRecordDT.Columns("POSTAL_CODE") IsNot Nothing AndAlso Not IsDBNull(MyRecordDT.Rows(0)("POSTAL_CODE")) Then
                            Return MyRecordDT.Rows(0)("CITY").ToString & ", " & MyRecordDT.Rows(0)("State").ToString & " " & MyRecordDT.Rows(0)("POSTAL_CODE").ToString
                        End If
                    End If
                End If
            End If
            ' Also reached when MY_RECORD has no rows or when a field name matches no column and
            ' no made-up name.
            Return FieldName
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Loads the whole MY_RECORD table. If selecting all columns fails for any reason, a fixed list
    ''' of sixteen columns is tried instead, and a second failure propagates to the caller.
    ''' </summary>
    Public Shared Function GetMyRecordAsDataAble(ByVal CurrentConnectionString As String, ByVal CurrentDatabase As String) As System.Data.DataTable
        Dim MyRecordDT As New DataTable("MyRecord")
        Try
            Try
                MyRecordDT = GetDataTable(CurrentConnectionString, "SELECT MY_RECORD.* FROM MY_RECORD ", "MyRecord")
            Catch ex As Exception
                ' [E-MAIL] is bracketed because of its hyphen. POSTAL_CODE is not in this list, so
                ' after this fallback GetMyRecordValue can only use ZIP_CODE for the city line.
                Dim sql As String = " Select MY_RECORD.ADDRESS_1," & _
               "   MY_RECORD.ADDRESS_2," & _
               "   MY_RECORD.ADDRESS_3," & _
               "   MY_RECORD.CITY," & _
               "   MY_RECORD.COMPANY," & _
               "   MY_RECORD.CONTACT," & _
               "   MY_RECORD.COUNTRY," & _
               "  MY_RECORD.CONTACTID," & _
               "   MY_RECORD.[E-MAIL]," & _
               "   MY_RECORD.FAX_PHONE," & _
               "   MY_RECORD.FIRST_NAME," & _
               "   MY_RECORD.LAST_NAME," & _
               "   MY_RECORD.PHONE," & _
               "   MY_RECORD.TITLE," & _
               "   MY_RECORD.STATE," & _
              "   MY_RECORD.ZIP_CODE   From MY_RECORD"
                MyRecordDT = GetDataTable(CurrentConnectionString, sql, "MyRecord")
            End Try

        Catch ex As Exception
            Throw ex
        End Try
        Return MyRecordDT
    End Function

    ''' <summary>
    ''' Finds the current user's role by joining MY_RECORD to USER on CONTACTID = USERID and mapping
    ''' the first row's ROLE_NAME through GetSecurityRole. Every OleDbException ends in
    ''' Administrator, whether or not its text mentions ROLE_NAME, because the Catch either returns
    ''' it or falls through to the final Return. Other failures, such as an empty join (no row 0) or
    ''' an unknown role name, are rethrown.
    ''' </summary>
    Public Shared Function GetMyRecordRole(ByVal CurrentConnectionString As String, ByVal CurrentDatabase As String) As Data.SecurityRoles
        Dim MyRecordDT As New DataTable("MyRecord")
        Dim sql As String = String.Empty
        Try
            ' USER is enclosed in double quotes so the provider reads it as a table name rather
            ' than a keyword.
            sql = "SELECT   ""USER"".ROLE_NAME FROM  MY_RECORD, ""USER"" WHERE (MY_RECORD.CONTACTID = ""USER"".USERID)"
            MyRecordDT = GetDataTable(CurrentConnectionString, sql, "MyRecord")
            Return Data.GetSecurityRole(MyRecordDT.Rows(0)("ROLE_NAME").ToString.ToUpper)

        Catch oleException As OleDbException
            If oleException.ToString.Contains("ROLE_NAME") Then
                Return Data.SecurityRoles.Administrator
            End If
        Catch ex As Exception
            Throw ex
        End Try
        Return Data.SecurityRoles.Administrator

    End Function

    ''' <summary>
    ''' Maps a role name to SecurityRoles, ignoring case: each member's name is compared in upper
    ''' case, so "manager" gives Manager. "BROWSE" also gives AllUsers, and "ADMINISTRATEUR" gives
    ''' Administrator. Owner, ActOnlyWriteWhenModifySecurity and any other text throw, and a Nothing
    ''' name throws on ToUpper.
    ''' </summary>
    Public Shared Function GetSecurityRole(ByVal ROLE_NAME As String) As Data.SecurityRoles
        Try
            Dim roleName As String = ROLE_NAME.ToUpper
            If Data.SecurityRoles.Restricted.ToString.ToUpper = roleName Then
                Return Data.SecurityRoles.Restricted
            ElseIf Data.SecurityRoles.AllUsers.ToString.ToUpper = roleName OrElse roleName = "BROWSE" Then
                Return Data.SecurityRoles.AllUsers

            ElseIf Data.SecurityRoles.Standard.ToString.ToUpper = roleName Then
                Return Data.SecurityRoles.Standard
            ElseIf Data.SecurityRoles.Manager.ToString.ToUpper = roleName Then
                Return Data.SecurityRoles.Manager
            ElseIf Data.SecurityRoles.Administrator.ToString.ToUpper = roleName Then
                Return Data.SecurityRoles.Administrator
            ElseIf roleName = "ADMINISTRATEUR" Then
                Return Data.SecurityRoles.Administrator
            Else
                Throw New Exception("Unknown user security role: " & ROLE_NAME)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Whatever AutorunMode holds, this overload goes to GetDataSetAutoRunMode with no report or
    ''' query builder. There, a query string takes priority over a ReportDataSet.
    ''' </summary>
    Public Shared Function GetDataSet(ByVal CurrentConnectionString As String, ByVal CurrentDatabase As String, ByVal ReportDataSet As String, ByVal QueryString As String, ByVal QueryTableName As String, ByVal SchemaOnly As Boolean, ByVal FromDesigner As Boolean, ByVal AutorunMode As Boolean) As System.Data.DataSet
        Try
            Return GetDataSetAutoRunMode(Nothing, Nothing, CurrentConnectionString, CurrentDatabase, ReportDataSet, QueryString, QueryTableName, SchemaOnly, FromDesigner)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Routes to the full GetDataSet overload with no report or query builder.
    ''' </summary>
    Public Shared Function GetDataSet(ByVal CurrentConnectionString As String, ByVal CurrentDatabase As String, ByVal ReportDataSet As String, ByVal QueryString As String, ByVal QueryTableName As String, ByVal SchemaOnly As Boolean, ByVal FromDesigner As Boolean) As System.Data.DataSet
        Try
            Return GetDataSet(Nothing, Nothing, CurrentConnectionString, CurrentDatabase, ReportDataSet, QueryString, QueryTableName, SchemaOnly, FromDesigner)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Takes the connection, database, ReportDataSet, query and table name from the report's own
    ''' properties, so Report must not be Nothing.
    ''' </summary>
    Public Shared Function GetDataSet(ByVal Report As Global.Gallanex.Common.Reporting.Gallanex.ReportDesigner.XtraReportACT, ByVal QueryBuilder1 As ActiveDatabaseSoftware.ActiveQueryBuilder.QueryBuilder, ByVal SchemaOnly As Boolean, ByVal FromDesigner As Boolean) As System.Data.DataSet
        Try
            Return GetDataSet(Report, QueryBuilder1, Report.CurrentConnectionString, Report.CurrentDatabase, Report.ReportDataSet, Report.QueryString, Report.QueryTableName, SchemaOnly, FromDesigner)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Builds the report DataSet without any user prompts. A non-empty QueryString, or an empty
    ''' ReportDataSet, selects the single-query path. Otherwise each table description in
    ''' ReportDataSet is loaded in order and related to its parent. Unlike GetDataSet, every error
    ''' is thrown and none is shown in a message box.
    ''' </summary>
    Public Shared Function GetDataSetAutoRunMode(ByVal Report As Global.Gallanex.Common.Reporting.Gallanex.ReportDesigner.XtraReportACT, ByVal QueryBuilder1 As ActiveDatabaseSoftware.ActiveQueryBuilder.QueryBuilder, ByVal CurrentConnectionString As String, ByVal CurrentDatabase As String, ByVal ReportDataSet As String, ByVal QueryString As String, ByVal QueryTableName As String, ByVal SchemaOnly As Boolean, ByVal FromDesigner As Boolean) As System.Data.DataSet
        Try
            If CurrentDatabase = String.Empty Then
                CurrentDatabase = "DataFields"
            End If

            Dim ds As System.Data.DataSet = New System.Data.DataSet(CurrentDatabase)

            ' Or makes a query string win even when a ReportDataSet is also set.
            If QueryString <> String.Empty Or ReportDataSet = String.Empty Then
                Dim dt As System.Data.DataTable = New System.Data.DataTable
                Try
                    If QueryTableName = String.Empty Then
                        QueryTableName = "Report"
                    End If
                    If QueryString = String.Empty Then
                        QueryString = "SELECT " & getAllFieldsForTable(QueryTableName, CurrentConnectionString) & " FROM [" & QueryTableName & "]"
                    End If

                    ' Schema-only mode returns the column layout with no rows and runs the query
                    ' exactly as written.
                    If SchemaOnly Then
                        dt = GetDataTableSchemaOnly(CurrentConnectionString, QueryString, QueryTableName)
                    Else
                        ' Doubled opening brackets are collapsed only for the real fill, so
                        ' "[[NAME]" becomes "[NAME]".
                        QueryString = QueryString.Replace("[[", "[")
                        dt = GetDataTable(CurrentConnectionString, QueryString, QueryTableName)
                    End If
                    ds.Tables.Add(dt)
                Catch ex As Exception
                    ' Logged with the table name and query, then rethrown, so this path never
                    ' returns a half-built DataSet.
                    LogError.Write(ex, QueryTableName & ": " & QueryString)
                    Throw ex
                End Try
            Else

                Try
                    ' Each segment between TableInfoClass.delimiterTable separators describes one
                    ' table. Order matters, because a child's relation needs its parent table
                    ' already in the DataSet.
                    Dim RDSTables() As String = ReportDataSet.Split(TableInfoClass.delimiterTable)
                    For i As Integer = 0 To RDSTables.Length - 1
                        Dim T As New TableInfoClass(RDSTables(i))
                        Try
                            Dim dt As System.Data.DataTable = Global.Gallanex.Common.Reporting.Data.GetDataTableFromTableInfo(T, CurrentConnectionString, SchemaOnly, CurrentDatabase)
                            If dt IsNot Nothing Then
                                ds.Tables.Add(dt)
                                ' A relation is made only when the parent table, parent column,
                                ' child table and child column are all non-empty; otherwise the
                                ' table stays unrelated.
                                If T.TableNameParent <> String.Empty And T.RelationColumnParent <> String.Empty And T.TableName <> String.Empty And T.RelationColumn <> String.Empty Then
                                    ' For ACTIVITY under any parent other than the four named
                                    ' here, the relation column is replaced by ParentEntityID.
                                    ' That is the column GetDataTableFromTableInfo adds when it
                                    ' joins ACTIVITY through GALLANEX_RELATION.
                                    If T.TableName = "ACTIVITY" Then
                                        If T.TableNameParent = "CONTACT" Then
                                        ElseIf T.TableNameParent <> "GROUP" AndAlso T.TableNameParent <> "COMPANY" AndAlso T.TableNameParent <> "CONTACT" AndAlso T.TableNameParent <> "OPPORTUNITY" Then
                                            T.RelationColumn = "ParentEntityID"
                                        End If
                                    End If
                                    ' The child is looked up under its alias when one is set,
                                    ' matching the DataTable name GetDataTableFromTableInfo gave
                                    ' it. The parent is always looked up by its table name.
                                    If ds.Tables(T.TableNameParent) Is Nothing Then
                                        Throw New Exception("Error setting relation between " & T.TableNameParent & " and " & T.TableName & vbCr & vbCr & T.TableNameParent & " table does not exists in the dataset.")
                                    ElseIf ds.Tables.Item(IIf(T.AliasName = String.Empty, T.TableName, T.AliasName)) Is Nothing Then
                                        Throw New Exception("Error setting relation between " & T.TableNameParent & " and " & T.TableName & vbCr & vbCr & T.TableNameParent & " table does not exists in the dataset.")
                                    ElseIf ds.Tables(T.TableNameParent).Columns(T.RelationColumnParent) Is Nothing Then
                                        Throw New Exception("Error setting relation between " & T.TableNameParent & " and " & T.TableName & vbCr & vbCr & "Parent table does not contain a field named: " & T.RelationColumnParent & ". Please install the Impact Table designer.")
                                    ElseIf ds.Tables.Item(IIf(T.AliasName = String.Empty, T.TableName, T.AliasName)).Columns(T.RelationColumn) Is Nothing Then
                                        Throw New Exception("Error setting relation between " & T.TableNameParent & " and " & IIf(T.AliasName = String.Empty, T.TableName, T.AliasName) & vbCr & vbCr _
                                            & "Child table does not contain a field named: " & T.RelationColumn & ". Please install the Impact Table designer..")
                                    Else
                                        'Setting Relations
                                        Try
                                            ' The relation is named after the child's alias or
                                            ' table name, which the row filters below refer to
                                            ' through Child(name). Passing createConstraints False
                                            ' adds no unique or foreign key constraints, so child
                                            ' rows with no parent are kept.
                                            ds.Relations.Add(IIf(T.AliasName = String.Empty, T.TableName, T.AliasName), ds.Tables(T.TableNameParent).Columns(T.RelationColumnParent), ds.Tables.Item(IIf(T.AliasName = String.Empty, T.TableName, T.AliasName)).Columns(T.RelationColumn), False)
                                        Catch ex As Exception
                                            Throw ex
                                        End Try

                                        'Setting Filter
                                        Try
                                            ' The filter acts on the parent's DefaultView, so only
                                            ' consumers of that view see it; the table itself
                                            ' keeps every row.
                                            Select Case T.RelationParentFilter
                                                Case TableInfoClass.RelationParentFilterEnum.none
                                                    ' none.
                                                Case TableInfoClass.RelationParentFilterEnum.includeall
                                                    If ds.Tables(T.TableNameParent).DefaultView.RowFilter = String.Empty Then
                                                        ' includeall keeps parents whose related child rows
                                                        ' give a non-zero COUNT of EDIT_DATE. A further
                                                        ' child with a filter is ORed in, for example
                                                        ' "COUNT(Child(HISTORY).EDIT_DATE) > 0 OR
                                                        ' COUNT(Child(NOTES).EDIT_DATE) = 0".
                                                        ds.Tables(T.TableNameParent).DefaultView.RowFilter = "COUNT(Child(" & IIf(T.AliasName = String.Empty, T.TableName, T.AliasName) & ").EDIT_DATE) > 0"
                                                    Else
                                                        ds.Tables(T.TableNameParent).DefaultView.RowFilter &= " OR COUNT(Child(" & IIf(T.AliasName = String.Empty, T.TableName, T.AliasName) & ").EDIT_DATE) > 0"
                                                    End If
                                                Case TableInfoClass.RelationParentFilterEnum.onlyunrelated
                                                    If ds.Tables(T.TableNameParent).DefaultView.RowFilter = String.Empty Then
                                                        ' onlyunrelated keeps parents whose related child
                                                        ' rows give a count of zero.
                                                        ds.Tables(T.TableNameParent).DefaultView.RowFilter = "COUNT(Child(" & IIf(T.AliasName = String.Empty, T.TableName, T.AliasName) & ").EDIT_DATE) = 0"
                                                    Else
                                                        ds.Tables(T.TableNameParent).DefaultView.RowFilter &= " OR COUNT(Child(" & IIf(T.AliasName = String.Empty, T.TableName, T.AliasName) & ").EDIT_DATE) = 0"
                                                    End If
                                            End Select
                                        Catch ex As Exception
                                            Throw ex
                                        End Try
                                    End If
                                End If

                            End If
                        Catch ex As Exception
                            Throw ex
                        End Try
                    Next
                Catch ex As Exception
                    Throw ex
                End Try
            End If
            ' The DataSet is named after CurrentDatabase, or "DataFields" when that was empty.
            Return ds
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Builds the report DataSet for the designer and for report runs. Unlike
    ''' GetDataSetAutoRunMode, the single-query path needs QueryString set and ReportDataSet empty.
    ''' With FromDesigner True, relation and filter problems are shown in message boxes, and the
    ''' remaining tables still load. An OleDbException always propagates.
    ''' </summary>
    Public Shared Function GetDataSet(ByVal Report As Global.Gallanex.Common.Reporting.Gallanex.ReportDesigner.XtraReportACT, ByVal QueryBuilder1 As ActiveDatabaseSoftware.ActiveQueryBuilder.QueryBuilder, ByVal CurrentConnectionString As String, ByVal CurrentDatabase As String, ByVal ReportDataSet As String, ByVal QueryString As String, ByVal QueryTableName As String, ByVal SchemaOnly As Boolean, ByVal FromDesigner As Boolean) As System.Data.DataSet
        Try
            If CurrentDatabase = String.Empty Then
                CurrentDatabase = "DataFields"
            End If

            Dim ds As System.Data.DataSet = New System.Data.DataSet(CurrentDatabase)

            ' Because of And, when QueryString and ReportDataSet are both empty, control takes the
            ' ReportDataSet branch below.
            If QueryString <> String.Empty And ReportDataSet = String.Empty Then

                Dim dt As System.Data.DataTable = New System.Data.DataTable
                Try
                    If QueryTableName = String.Empty Then
                        QueryTableName = "Report"
                    End If

                    ' SPECIAL CASE: Undefined QUERY 
                    If QueryString = String.Empty Then
                        QueryString = "SELECT " & getAllFieldsForTable(QueryTableName, CurrentConnectionString) & " FROM [" & QueryTableName & "]"
                    End If

                    If SchemaOnly Then
                        dt = GetDataTableSchemaOnly(CurrentConnectionString, QueryString, QueryTableName)
                    Else
                        ' Bracket and quote cleanup applies only to the real fill: "[[" and "]]"
                        ' collapse to one bracket, and "['" and "']" lose the quote, so "['NAME']"
                        ' becomes "[NAME]".
                        QueryString = QueryString.Replace("[[", "[")
                        QueryString = QueryString.Replace("]]", "]")
                        QueryString = QueryString.Replace("['", "[")
                        QueryString = QueryString.Replace("']", "]")
                        dt = GetDataTable(CurrentConnectionString, QueryString, QueryTableName)
                    End If
                    ds.Tables.Add(dt)
                Catch ex As OleDbException
                    ' only catch the oleException here for efficiency and re-throw it.
                    Throw ex
                Catch ex As Exception
                    ' In the designer, a failure that is not a provider error is logged, and the
                    ' DataSet comes back without this table; elsewhere it is thrown.
                    If FromDesigner Then
                        LogError.Write(ex, QueryTableName & ": " & QueryString)
                    Else
                        Throw ex
                    End If
                End Try
            Else
                Try
                    Dim RDSTables() As String = ReportDataSet.Split(TableInfoClass.delimiterTable)
                    For i As Integer = 0 To RDSTables.Length - 1
                        Dim T As New TableInfoClass(RDSTables(i))
                        Try
                            Dim dt As System.Data.DataTable = Global.Gallanex.Common.Reporting.Data.GetDataTableFromTableInfo(T, CurrentConnectionString, SchemaOnly, CurrentDatabase)
                            If dt IsNot Nothing Then
                                ds.Tables.Add(dt)
                                If T.TableNameParent <> String.Empty And T.RelationColumnParent <> String.Empty And T.TableName <> String.Empty And T.RelationColumn <> String.Empty Then
                                    If T.TableName = "ACTIVITY" Then
                                        If T.TableNameParent = "CONTACT" Then
                                        ElseIf T.TableNameParent <> "GROUP" AndAlso T.TableNameParent <> "COMPANY" AndAlso T.TableNameParent <> "CONTACT" AndAlso T.TableNameParent <> "OPPORTUNITY" Then
                                            T.RelationColumn = "ParentEntityID"
                                        End If
                                    End If
                                    If ds.Tables(T.TableNameParent) Is Nothing Then
                                        ' The designer shows the problem and goes on to the next
                                        ' table without a relation; outside the designer, the same
                                        ' text is thrown.
                                        If FromDesigner Then
                                            MessageBox.Show("Error setting relation between " & T.TableNameParent & " and " & T.TableName & vbCr & vbCr & T.TableNameParent & " table does not exists in the dataset.", "Impact Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                                        Else
                                            Throw New Exception("Error setting relation between " & T.TableNameParent & " and " & T.TableName & vbCr & vbCr & T.TableNameParent & " table does not exists in the dataset.")
                                        End If
                                    ElseIf ds.Tables.Item(IIf(T.AliasName = String.Empty, T.TableName, T.AliasName)) Is Nothing Then
                                        If FromDesigner Then
                                            MessageBox.Show("Error setting relation between " & T.TableNameParent & " and " & T.TableName & vbCr & vbCr & T.TableNameParent & " table does not exists in the dataset.", "Impact Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                                        Else
                                            Throw New Exception("Error setting relation between " & T.TableNameParent & " and " & T.TableName & vbCr & vbCr & T.TableNameParent & " table does not exists in the dataset.")
                                        End If
                                    ElseIf ds.Tables(T.TableNameParent).Columns(T.RelationColumnParent) Is Nothing Then
                                        If FromDesigner Then
                                            MessageBox.Show("Error setting relation between " & T.TableNameParent & " and " & T.TableName & vbCr & vbCr & "Parent table does not contain a field named: " & T.RelationColumnParent & ". The wizard only supports tables created with Impact.", "Impact Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                                        Else
                                            Throw New Exception("Error setting relation between " & T.TableNameParent & " and " & T.TableName & vbCr & vbCr & "Parent table does not contain a field named: " & T.RelationColumnParent & ". Please install the Impact Table designer.")
                                        End If
                                    ElseIf ds.Tables.Item(IIf(T.AliasName = String.Empty, T.TableName, T.AliasName)).Columns(T.RelationColumn) Is Nothing Then
                                        If FromDesigner Then
                                            MessageBox.Show("Error setting relation between " & T.TableNameParent & " and " & IIf(T.AliasName = String.Empty, T.TableName, T.AliasName) & vbCr & vbCr _
                                                & "Child table does not contain a field named: " & T.RelationColumn & ". The wizard only supports tables created with Impact.", "Impact Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                                        Else
                                            Throw New Exception("Error setting relation between " & T.TableNameParent & " and " & IIf(T.AliasName = String.Empty, T.TableName, T.AliasName) & vbCr & vbCr _
                                                & "Child table does not contain a field named: " & T.RelationColumn & ". Please install the Impact Table designer..")
                                        End If
                                    Else
                                        'Setting Relations
                                        Try
                                            ds.Relations.Add(IIf(T.AliasName = String.Empty, T.TableName, T.AliasName), ds.Tables(T.TableNameParent).Columns(T.RelationColumnParent), ds.Tables.Item(IIf(T.AliasName = String.Empty, T.TableName, T.AliasName)).Columns(T.RelationColumn), False)
                                        Catch ex As Exception
                                            ' A failed Add, such as a duplicate relation name when
                                            ' two children share a table name without aliases, is
                                            ' shown in the designer and thrown elsewhere.
                                            If FromDesigner Then
                                                MessageBox.Show("Error setting relation " & vbCr & vbCr & ex.Message, "Impact Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                                            Else
                                                Throw ex
                                            End If
                                        End Try

                                        'Setting Filter
                                        Try
                                            ' Follows the same filter rules as
                                            ' GetDataSetAutoRunMode. A rejected filter expression
                                            ' is shown or thrown according to FromDesigner.
                                            Select Case T.RelationParentFilter
                                                Case TableInfoClass.RelationParentFilterEnum.none
                                                    ' none.
                                                Case TableInfoClass.RelationParentFilterEnum.includeall
                                                    If ds.Tables(T.TableNameParent).DefaultView.RowFilter = String.Empty Then
                                                        ds.Tables(T.TableNameParent).DefaultView.RowFilter = "COUNT(Child(" & IIf(T.AliasName = String.Empty, T.TableName, T.AliasName) & ").EDIT_DATE) > 0"
                                                    Else
                                                        ds.Tables(T.TableNameParent).DefaultView.RowFilter &= " OR COUNT(Child(" & IIf(T.AliasName = String.Empty, T.TableName, T.AliasName) & ").EDIT_DATE) > 0"
                                                    End If
                                                Case TableInfoClass.RelationParentFilterEnum.onlyunrelated
                                                    If ds.Tables(T.TableNameParent).DefaultView.RowFilter = String.Empty Then
                                                        ds.Tables(T.TableNameParent).DefaultView.RowFilter = "COUNT(Child(" & IIf(T.AliasName = String.Empty, T.TableName, T.AliasName) & ").EDIT_DATE) = 0"
                                                    Else
                                                        ds.Tables(T.TableNameParent).DefaultView.RowFilter &= " OR COUNT(Child(" & IIf(T.AliasName = String.Empty, T.TableName, T.AliasName) & ").EDIT_DATE) = 0"
                                                    End If
                                            End Select
                                        Catch ex As Exception
                                            If FromDesigner Then
                                                MessageBox.Show("Error setting filters " & vbCr & vbCr & ex.Message, "Impact Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                                            Else
                                                Throw ex
                                            End If
                                        End Try
                                    End If
                                End If
                            End If
                        Catch ex As OleDbException
                            ' only catch the oleException here for efficiency and re-throw it.
                            Throw ex
                        Catch ex As Exception
                            Throw ex
                        End Try
                    Next
                Catch ex As Exception
                    Throw ex
                End Try
            End If
            Return ds
        Catch ex As OleDbException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Builds the SELECT list of every column ACT_COLUMNS records for TableName, in DISPLAYNAME
    ''' order, each written as "Table"."COLUMN" with the caller's spelling of the table name. A
    ''' column is skipped when AddFieldinSQLSelect rejects it, or when it is a KEYID column whose
    ''' display name does not match its function column. No metadata rows throws, and skipping every
    ''' row gives " * ".
    ''' </summary>
    Public Shared Function getAllFieldsForTable(ByVal TableName As String, ByVal CurrentConnectionString As String) As String
        Dim FieldString As String
        Dim FieldList As System.Data.DataTable
        Dim sql As String
        Try
            FieldString = String.Empty
            FieldList = New DataTable("ACT_COLUMNS")
            sql = String.Empty
            ' The metadata is keyed by the uppercase view name, and single quotes in the name are
            ' doubled so it stays one SQL literal.
            sql = "SELECT  ACTDATATYPE, DISPLAYNAME, FUNCTIONCOLUMN, PHYDATATYPE, PROVIDER_VIEWNAME FROM " & _
                  "     ACT_COLUMNS WHERE     (PROVIDER_VIEWNAME = '" & TableName.ToUpper.Replace("'", "''") & "') ORDER BY DISPLAYNAME "
            FieldList = GetDataTable(CurrentConnectionString, sql, "ACT_COLUMNS")
            If FieldList.Rows.Count = 0 Then
                Throw New Exception(TableName & " table does not exist or has no fields.")
            Else
                For Each col As DataRow In FieldList.Rows
                    Dim DoAdd As Boolean = True
                    DoAdd = Global.Gallanex.Common.Reporting.Data.AddFieldinSQLSelect(TableName.ToUpper, col("FUNCTIONCOLUMN").ToString)
                    ' A KEYID column is kept when DISPLAYNAME equals FUNCTIONCOLUMN or begins it,
                    ' ignoring case. For example, display "Contact" with column "CONTACTID" stays,
                    ' while display "Record Manager" with column "MANAGERID" is dropped.
                    If col("ACTDATATYPE").ToString.ToUpper = "KEYID" Then
                        If col("DISPLAYNAME").ToString.ToUpper <> col("FUNCTIONCOLUMN").ToString.ToUpper AndAlso Not col("FUNCTIONCOLUMN").ToString.ToUpper.StartsWith(col("DISPLAYNAME").ToString.ToUpper) Then
                            DoAdd = False
                        End If
                    End If

                    If DoAdd Then

                        Dim colname As String = """" & col("FUNCTIONCOLUMN").ToString & """"
                        ' The ID and EDIT_DATE cases write the same text as the general case. The
                        ' first entry gets a leading space, and later ones a ", " separator.
                        If col("FUNCTIONCOLUMN").ToString.ToUpper = TableName.ToUpper & "ID" Then
                            FieldString = FieldString & IIf(FieldString = String.Empty, " """, ", """) & TableName & """." & colname
                        ElseIf col("FUNCTIONCOLUMN").ToString.ToUpper = "EDIT_DATE" Then
                            FieldString = FieldString & IIf(FieldString = String.Empty, " """, ", """) & TableName & """." & colname

                        ElseIf col("FUNCTIONCOLUMN").ToString.ToUpper = "ParentEntityID".ToUpper Then
                            ' Example: table ACTIVITY gives CAST("ACTIVITY"."ParentEntityID" as
                            ' uniqueidentifier) as ParentEntityID, so the column arrives as a
                            ' uniqueidentifier under the same name.
                            FieldString = FieldString & IIf(FieldString = String.Empty, " ", ", ") & " CAST(""" & TableName & """." & colname & "  as uniqueidentifier) as ParentEntityID "
                        Else
                            FieldString = FieldString & IIf(FieldString = String.Empty, " """, ", """) & TableName & """." & colname
                        End If
                    End If
                Next col
                If FieldString = String.Empty Then
                    Return " * "
                Else
                    Return FieldString
                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Decides whether a column belongs in a generated SELECT list. The only exclusion is
    ''' ASSOCIATED_WITH on OPPORTUNITY, compared in upper case; CONTACT, ACTIVITY and every other
    ''' table accept all columns.
    ''' </summary>
    Public Shared Function AddFieldinSQLSelect(ByVal TableName As String, ByVal Fieldname As String) As Boolean
        Try
            TableName = TableName.ToUpper
            Fieldname = Fieldname.ToUpper
            Dim Result As Boolean = True
            Select Case TableName
                Case "CONTACT"
                Case "OPPORTUNITY"
                    Select Case Fieldname
                        Case "ASSOCIATED_WITH"
                            Result = False
                    End Select
                Case "ACTIVITY"
            End Select
            Return Result
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Turns one TableInfoClass description into SQL and loads it, naming the table by alias or
    ''' table name so GetDataSet can find it for relations. For the five parent entity tables, the
    ''' SELECT list comes from Tableinfo.Columns checked against ACT_COLUMNS; for other tables it
    ''' lists every metadata column. With a parent set, the query also joins whatever supplies the
    ''' relation column: a link table, GALLANEX_RELATION for ACTIVITY, or the parent via
    ''' ParentEntityID. SchemaOnly is a String, so a Boolean argument converts to "True" or "False"
    ''' and back in the If tests.
    ''' </summary>
    Public Shared Function GetDataTableFromTableInfo(ByVal Tableinfo As TableInfoClass, ByVal CurrentConnectionString As String, ByVal SchemaOnly As String, ByVal CurrentDatabase As String) As System.Data.DataTable
        Dim strsql As String = String.Empty
        Try
            Dim FieldString As String = String.Empty
            ' "ACTLOGON" means the caller's connection is used; any other value is itself the
            ' connection string for this table.
            If Tableinfo.ConnectionString <> "ACTLOGON" Then
                CurrentConnectionString = Tableinfo.ConnectionString
            End If

            Dim FieldList As New System.Data.DataTable("ACT_COLUMNS")
            strsql = "SELECT  ACTDATATYPE, DISPLAYNAME, FUNCTIONCOLUMN, PHYDATATYPE, PROVIDER_VIEWNAME FROM " & _
                "     ACT_COLUMNS WHERE     (PROVIDER_VIEWNAME = '" & Tableinfo.TableName.ToUpper.Replace("'", "''") & "') ORDER BY DISPLAYNAME "
            FieldList = GetDataTable(CurrentConnectionString, strsql, "ACT_COLUMNS")
            If FieldList.Rows.Count = 0 Then
                Throw New Exception(Tableinfo.TableName & " table does not exist or has no fields.")

            ElseIf isParentACTEntity(Tableinfo.TableName) Then
                ' Only requested columns that ACT_COLUMNS knows by FUNCTIONCOLUMN are selected,
                ' each bracketed. For example, Columns "[FIRST_NAME],[XYZ]" on CONTACT keeps only
                ' "[FIRST_NAME]".
                For Each col As String In Microsoft.VisualBasic.Strings.Split(Tableinfo.Columns, ",")
                    col = col.Replace("[", "").Replace("]", "")
                    Dim CurrentDatafieldTable As System.Data.DataTable = Global.Gallanex.Common.Reporting.Data.GetACTDataFieldByFunctionColumn(CurrentConnectionString, Tableinfo.TableName, col, CurrentDatabase)
                    If CurrentDatafieldTable.Rows.Count > 0 Then
                        FieldString = IIf(FieldString = String.Empty, FieldString, FieldString & ", ") & "[" & col & "]"
                    End If
                Next
                ' The key column, the table name plus "ID", is added when the text lacks it, so
                ' CONTACT gains ", [CONTACTID] ". The Contains check is case-sensitive.
                If Not FieldString.Contains(Tableinfo.TableName & "ID") Then
                    FieldString &= ", [" & Tableinfo.TableName & "ID] "
                End If
            Else
                ' Other tables take every metadata column. The ID and EDIT_DATE cases produce the
                ' same quoted form as the general one.
                For Each col As DataRow In FieldList.Rows
                    Dim colname As String = """" & col("FUNCTIONCOLUMN").ToString & """"
                    If col("FUNCTIONCOLUMN").ToString.ToUpper = Tableinfo.TableName.ToUpper & "ID" Then
                        FieldString = FieldString & IIf(FieldString = String.Empty, " """, ", """) & Tableinfo.TableName & """." & colname
                    ElseIf col("FUNCTIONCOLUMN").ToString.ToUpper = "EDIT_DATE" Then
                        FieldString = FieldString & IIf(FieldString = String.Empty, " """, ", """) & Tableinfo.TableName & """." & colname
                    Else
                        ' ParentEntityID is cast only for a child of a parent outside the five
                        ' entity tables, matching the last two join branches below.
                        If Tableinfo.TableNameParent = String.Empty Or isParentACTEntity(Tableinfo.TableNameParent) Then
                            FieldString = FieldString & IIf(FieldString = String.Empty, " """, ", """) & Tableinfo.TableName & """." & colname
                        Else
                            If col("FUNCTIONCOLUMN").ToString.ToUpper = "ParentEntityID".ToUpper Then
                                FieldString = FieldString & IIf(FieldString = String.Empty, " ", ", ") & " CAST(""" & Tableinfo.TableName & """." & colname & "  as uniqueidentifier) as ParentEntityID "
                            Else
                                FieldString = FieldString & IIf(FieldString = String.Empty, " """, ", """) & Tableinfo.TableName & """." & colname
                            End If
                        End If
                    End If
                Next
            End If

            Dim filters As String = String.Empty

            ' A table without a parent gets its filter as a WHERE clause. With a parent, the
            ' filter is appended with AND after the join condition.
            If Tableinfo.TableNameParent = String.Empty Then
                If Tableinfo.FilterString <> String.Empty Then filters = " WHERE " & Tableinfo.FilterString
                filters = filters.Replace("[[", "[")
                ' Example: table HISTORY with alias H and filter "[[X] = 1" gives SELECT ... FROM
                ' "HISTORY" AS "H" WHERE [X] = 1.
                strsql = "SELECT      " & FieldString & " FROM  """ & Tableinfo.TableName & """" & IIf(Tableinfo.AliasName = String.Empty, String.Empty, " AS """ & Tableinfo.AliasName & """") & filters
                If SchemaOnly Then
                    Return GetDataTableSchemaOnly(CurrentConnectionString, strsql, IIf(Tableinfo.AliasName = String.Empty, Tableinfo.TableName, Tableinfo.AliasName))
                Else
                    Return GetDataTable(CurrentConnectionString, strsql, IIf(Tableinfo.AliasName = String.Empty, Tableinfo.TableName, Tableinfo.AliasName))
                End If
            Else
                If Tableinfo.FilterString <> String.Empty Then filters = " AND " & Tableinfo.FilterString
                filters = filters.Replace("[[", "[")

                ' A parent entity under another table is read through the link table named
                ' child_parent, and every column of the join is selected. For example, CONTACT
                ' under GROUP joins CONTACT_GROUP on CONTACTID.
                If isParentACTEntity(Tableinfo.TableName) Then
                    FieldString &= ", " & Tableinfo.TableName & "_" & Tableinfo.TableNameParent & "." & Tableinfo.TableNameParent & "ID"
                    strsql = ("SELECT     *  FROM         """ & Tableinfo.TableName & """" & IIf(Tableinfo.AliasName = String.Empty, String.Empty, " AS " & Tableinfo.AliasName & " ") & " JOIN        " & Tableinfo.TableName & "_" & Tableinfo.TableNameParent & " ON " & Tableinfo.TableName & "." & Tableinfo.TableName & "ID = " & Tableinfo.TableName & "_" & Tableinfo.TableNameParent & "." & Tableinfo.TableName & "ID")
                    If SchemaOnly Then
                        Return GetDataTableSchemaOnly(CurrentConnectionString, strsql, IIf(Tableinfo.AliasName = String.Empty, Tableinfo.TableName, Tableinfo.AliasName))
                    Else
                        Return GetDataTable(CurrentConnectionString, strsql, IIf(Tableinfo.AliasName = String.Empty, Tableinfo.TableName, Tableinfo.AliasName))
                    End If

                ElseIf isParentACTEntity(Tableinfo.TableNameParent) Then

                    ' The link table and key for PRODUCT_SERVICE drop the underscore. Under
                    ' CONTACT it joins CONTACT_PRODUCTSERVICE on PRODUCTSERVICEID and adds
                    ' CONTACT_PRODUCTSERVICE.CONTACTID as CONTACTID.
                    If Tableinfo.TableName = "PRODUCT_SERVICE" Then
                        FieldString &= ", " & Tableinfo.TableNameParent & "_" & Tableinfo.TableName.Replace("_", "") & "." & Tableinfo.TableNameParent & "ID as " & Tableinfo.TableNameParent & "ID"
                        strsql = ("SELECT      " & FieldString & " FROM         """ & Tableinfo.TableName & """" & _
                                  IIf(Tableinfo.AliasName = String.Empty, String.Empty, " AS " & Tableinfo.AliasName & " ") & _
                                  ", " & Tableinfo.TableNameParent & "_" & Tableinfo.TableName.Replace("_", "") & _
                                  " WHERE        " & IIf(Tableinfo.AliasName = String.Empty, Tableinfo.TableName, Tableinfo.AliasName) & "." & Tableinfo.TableName.Replace("_", "") & "ID = " & Tableinfo.TableNameParent & "_" & Tableinfo.TableName.Replace("_", "") & "." & Tableinfo.TableName.Replace("_", "") & "ID " & filters)
                    Else
                        ' Other children of a parent entity use the link table parent_child. For
                        ' example, HISTORY under COMPANY joins COMPANY_HISTORY on HISTORYID and
                        ' gains COMPANYID for the relation.
                        FieldString &= ", " & Tableinfo.TableNameParent & "_" & Tableinfo.TableName & "." & Tableinfo.TableNameParent & "ID as " & Tableinfo.TableNameParent & "ID"
                        strsql = ("SELECT      " & FieldString & " FROM         """ & Tableinfo.TableName & """" & _
                                  IIf(Tableinfo.AliasName = String.Empty, String.Empty, " AS " & Tableinfo.AliasName & " ") & _
                                  ", " & Tableinfo.TableNameParent & "_" & Tableinfo.TableName & _
                                  " WHERE        " & IIf(Tableinfo.AliasName = String.Empty, Tableinfo.TableName, Tableinfo.AliasName) & "." & Tableinfo.TableName & "ID = " & Tableinfo.TableNameParent & "_" & Tableinfo.TableName & "." & Tableinfo.TableName & "ID " & filters)

                    End If
                    If SchemaOnly Then
                        Return GetDataTableSchemaOnly(CurrentConnectionString, strsql, IIf(Tableinfo.AliasName = String.Empty, Tableinfo.TableName, Tableinfo.AliasName))
                    Else
                        Return GetDataTable(CurrentConnectionString, strsql, IIf(Tableinfo.AliasName = String.Empty, Tableinfo.TableName, Tableinfo.AliasName))
                    End If

                ElseIf Tableinfo.TableName = "ACTIVITY" Then
                    ' ACTIVITY under another parent is linked through GALLANEX_RELATION rows whose
                    ' ParentEntityName equals the parent table name. ParentEntityID becomes the
                    ' column GetDataSet relates on.
                    FieldString &= ", CAST(GALLANEX_RELATION.ParentEntityID  as uniqueidentifier) as ParentEntityID"
                    strsql = "SELECT      " & FieldString & " FROM        GALLANEX_RELATION, ACTIVITY WHERE       GALLANEX_RELATION.ChildEntityID = ACTIVITY.ACTIVITYID AND (GALLANEX_RELATION.ParentEntityName = '" & Tableinfo.TableNameParent.Replace("'", "''") & "')" & filters
                    If SchemaOnly Then
                        Return GetDataTableSchemaOnly(CurrentConnectionString, strsql, IIf(Tableinfo.AliasName = String.Empty, Tableinfo.TableName, Tableinfo.AliasName))
                    Else
                        Return GetDataTable(CurrentConnectionString, strsql, IIf(Tableinfo.AliasName = String.Empty, Tableinfo.TableName, Tableinfo.AliasName))
                    End If
                Else
                    ' Any other child of such a parent joins that parent on ParentEntityID = the
                    ' parent's ID column, skipping rows whose ParentEntityID is empty text.
                    strsql = "SELECT      " & FieldString & " FROM         """ & Tableinfo.TableName & """" & IIf(Tableinfo.AliasName = String.Empty, String.Empty, " AS " & Tableinfo.AliasName & " ") & ", " & Tableinfo.TableNameParent & " WHERE        " & " ([" & Tableinfo.TableName & "].[ParentEntityID] <> '') AND [" & Tableinfo.TableName & "].ParentEntityID = [" & Tableinfo.TableNameParent & "]." & Tableinfo.TableNameParent & "ID" & filters
                    If SchemaOnly Then
                        Return GetDataTableSchemaOnly(CurrentConnectionString, strsql, IIf(Tableinfo.AliasName = String.Empty, Tableinfo.TableName, Tableinfo.AliasName))
                    Else
                        Return GetDataTable(CurrentConnectionString, strsql, IIf(Tableinfo.AliasName = String.Empty, Tableinfo.TableName, Tableinfo.AliasName))
                    End If
                End If
            End If

        Catch oleException As OleDbException
            Throw oleException
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Builds the same SQL shapes as GetDataTableFromTableInfo, with three differences. A parent
    ''' entity table starts from " * ", which getAllFieldsForTable replaces with every metadata
    ''' column when there is no parent. Filters keep doubled brackets, and PRODUCT_SERVICE gets no
    ''' special link table name.
    ''' </summary>
    Public Shared Function GetDataTableFromTableInfoORIG(ByVal Tableinfo As TableInfoClass, ByVal CurrentConnectionString As String, ByVal SchemaOnly As String, ByVal CurrentDatabase As String) As System.Data.DataTable
        Dim strsql As String = String.Empty
        Try
            Dim FieldString As String = String.Empty
            If Tableinfo.ConnectionString <> "ACTLOGON" Then
                CurrentConnectionString = Tableinfo.ConnectionString
            End If

            Dim FieldList As New System.Data.DataTable("ACT_COLUMNS")
            strsql = "SELECT  ACTDATATYPE, DISPLAYNAME, FUNCTIONCOLUMN, PHYDATATYPE, PROVIDER_VIEWNAME FROM " & _
                "     ACT_COLUMNS WHERE     (PROVIDER_VIEWNAME = '" & Tableinfo.TableName.ToUpper.Replace("'", "''") & "') ORDER BY DISPLAYNAME "
            FieldList = GetDataTable(CurrentConnectionString, strsql, "ACT_COLUMNS")
            If FieldList.Rows.Count = 0 Then
                Throw New Exception(Tableinfo.TableName & " table does not exist or has no fields.")
            ElseIf isParentACTEntity(Tableinfo.TableName) Then
                FieldString = " * "
            Else
                For Each col As DataRow In FieldList.Rows
                    Dim colname As String = """" & col("FUNCTIONCOLUMN").ToString & """"
                    If col("FUNCTIONCOLUMN").ToString.ToUpper = Tableinfo.TableName.ToUpper & "ID" Then
                        FieldString = FieldString & IIf(FieldString = String.Empty, " """, ", """) & Tableinfo.TableName & """." & colname
                    ElseIf col("FUNCTIONCOLUMN").ToString.ToUpper = "EDIT_DATE" Then
                        FieldString = FieldString & IIf(FieldString = String.Empty, " """, ", """) & Tableinfo.TableName & """." & colname
                    Else
                        If Tableinfo.TableNameParent = String.Empty Or isParentACTEntity(Tableinfo.TableNameParent) Then
                            FieldString = FieldString & IIf(FieldString = String.Empty, " """, ", """) & Tableinfo.TableName & """." & colname
                        Else
                            If col("FUNCTIONCOLUMN").ToString.ToUpper = "ParentEntityID".ToUpper Then
                                FieldString = FieldString & IIf(FieldString = String.Empty, " ", ", ") & " CAST(""" & Tableinfo.TableName & """." & colname & "  as uniqueidentifier) as ParentEntityID "
                            Else
                                FieldString = FieldString & IIf(FieldString = String.Empty, " """, ", """) & Tableinfo.TableName & """." & colname
                            End If
                        End If
                    End If
                Next
            End If

            Dim filters As String = String.Empty

            If Tableinfo.TableNameParent = String.Empty Then
                If Tableinfo.FilterString <> String.Empty Then filters = " WHERE " & Tableinfo.FilterString
                ' " * " is the placeholder set for parent entities above, expanded here into the
                ' explicit column list.
                If FieldString = " * " Then
                    FieldString = getAllFieldsForTable(Tableinfo.TableName.ToUpper, CurrentConnectionString)
                End If
                strsql = "SELECT      " & FieldString & " FROM  """ & Tableinfo.TableName & """" & IIf(Tableinfo.AliasName = String.Empty, String.Empty, " AS """ & Tableinfo.AliasName & """") & filters
                If SchemaOnly Then
                    Return GetDataTableSchemaOnly(CurrentConnectionString, strsql, IIf(Tableinfo.AliasName = String.Empty, Tableinfo.TableName, Tableinfo.AliasName))
                Else
                    Return GetDataTable(CurrentConnectionString, strsql, IIf(Tableinfo.AliasName = String.Empty, Tableinfo.TableName, Tableinfo.AliasName))
                End If
            Else
                If Tableinfo.FilterString <> String.Empty Then filters = " AND " & Tableinfo.FilterString
                If isParentACTEntity(Tableinfo.TableName) Then
                    FieldString &= ", " & Tableinfo.TableName & "_" & Tableinfo.TableNameParent & "." & Tableinfo.TableNameParent & "ID"
                    strsql = ("SELECT     *  FROM         """ & Tableinfo.TableName & """" & IIf(Tableinfo.AliasName = String.Empty, String.Empty, " AS " & Tableinfo.AliasName & " ") & " JOIN        " & Tableinfo.TableName & "_" & Tableinfo.TableNameParent & " ON " & Tableinfo.TableName & "." & Tableinfo.TableName & "ID = " & Tableinfo.TableName & "_" & Tableinfo.TableNameParent & "." & Tableinfo.TableName & "ID")
                    If SchemaOnly Then
                        Return GetDataTableSchemaOnly(CurrentConnectionString, strsql, IIf(Tableinfo.AliasName = String.Empty, Tableinfo.TableName, Tableinfo.AliasName))
                    Else
                        Return GetDataTable(CurrentConnectionString, strsql, IIf(Tableinfo.AliasName = String.Empty, Tableinfo.TableName, Tableinfo.AliasName))
                    End If

                ElseIf isParentACTEntity(Tableinfo.TableNameParent) Then
                    FieldString &= ", " & Tableinfo.TableNameParent & "_" & Tableinfo.TableName & "." & Tableinfo.TableNameParent & "ID as " & Tableinfo.TableNameParent & "ID"
                    strsql = ("SELECT      " & FieldString & " FROM         """ & Tableinfo.TableName & """" & _
                              IIf(Tableinfo.AliasName = String.Empty, String.Empty, " AS " & Tableinfo.AliasName & " ") & _
                              ", " & Tableinfo.TableNameParent & "_" & Tableinfo.TableName & _
                              " WHERE        " & IIf(Tableinfo.AliasName = String.Empty, Tableinfo.TableName, Tableinfo.AliasName) & "." & Tableinfo.TableName & "ID = " & Tableinfo.TableNameParent & "_" & Tableinfo.TableName & "." & Tableinfo.TableName & "ID " & filters)
                    If SchemaOnly Then
                        Return GetDataTableSchemaOnly(CurrentConnectionString, strsql, IIf(Tableinfo.AliasName = String.Empty, Tableinfo.TableName, Tableinfo.AliasName))
                    Else
                        Return GetDataTable(CurrentConnectionString, strsql, IIf(Tableinfo.AliasName = String.Empty, Tableinfo.TableName, Tableinfo.AliasName))
                    End If

                ElseIf Tableinfo.TableName = "ACTIVITY" Then
                    FieldString &= ", CAST(GALLANEX_RELATION.ParentEntityID  as uniqueidentifier) as ParentEntityID"
                    strsql = "SELECT      " & FieldString & " FROM        GALLANEX_RELATION, ACTIVITY WHERE       GALLANEX_RELATION.ChildEntityID = ACTIVITY.ACTIVITYID AND (GALLANEX_RELATION.ParentEntityName = '" & Tableinfo.TableNameParent.Replace("'", "''") & "')" & filters
                    If SchemaOnly Then
                        Return GetDataTableSchemaOnly(CurrentConnectionString, strsql, IIf(Tableinfo.AliasName = String.Empty, Tableinfo.TableName, Tableinfo.AliasName))
                    Else
                        Return GetDataTable(CurrentConnectionString, strsql, IIf(Tableinfo.AliasName = String.Empty, Tableinfo.TableName, Tableinfo.AliasName))
                    End If
                Else
                    strsql = "SELECT      " & FieldString & " FROM         """ & Tableinfo.TableName & """" & IIf(Tableinfo.AliasName = String.Empty, String.Empty, " AS " & Tableinfo.AliasName & " ") & ", " & Tableinfo.TableNameParent & " WHERE        " & " ([" & Tableinfo.TableName & "].[ParentEntityID] <> '') AND [" & Tableinfo.TableName & "].ParentEntityID = [" & Tableinfo.TableNameParent & "]." & Tableinfo.TableNameParent & "ID" & filters
                    If SchemaOnly Then
                        Return GetDataTableSchemaOnly(CurrentConnectionString, strsql, IIf(Tableinfo.AliasName = String.Empty, Tableinfo.TableName, Tableinfo.AliasName))
                    Else
                        Return GetDataTable(CurrentConnectionString, strsql, IIf(Tableinfo.AliasName = String.Empty, Tableinfo.TableName, Tableinfo.AliasName))
                    End If
                End If
            End If

        Catch oleException As OleDbException
            Throw oleException
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns every ACT_COLUMNS row for the table in DISPLAYNAME order, with the view name
    ''' uppercased and its quotes doubled.
    ''' </summary>
    Public Shared Function GetACTDataFields(ByVal CurrentConnectionString As String, ByVal TableName As String, ByVal CurrentDatabase As String) As System.Data.DataTable
        Dim Query As String = String.Empty
        Try
            Query = "SELECT  ACTDATATYPE, DISPLAYNAME, FUNCTIONCOLUMN, PHYDATATYPE, PROVIDER_VIEWNAME FROM " & _
                "     ACT_COLUMNS WHERE     (PROVIDER_VIEWNAME = '" & TableName.ToUpper.Replace("'", "''") & "') ORDER BY DISPLAYNAME "
            Return GetDataTable(CurrentConnectionString, Query, "ACT_COLUMNS")
        Catch oleException As OleDbException
            Throw oleException
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Finds columns by display name. The display name is compared as given, not uppercased, and
    ''' the result table is named after TableName.
    ''' </summary>
    Public Shared Function GetACTDataFieldByDisplayName(ByVal CurrentConnectionString As String, ByVal TableName As String, ByVal Fieldname As String, ByVal CurrentDatabase As String) As System.Data.DataTable
        Dim Query As String = String.Empty
        Try
            Query = "SELECT  ACTDATATYPE, DISPLAYNAME, FUNCTIONCOLUMN, PHYDATATYPE, PROVIDER_VIEWNAME FROM " & _
                "     ACT_COLUMNS WHERE     (PROVIDER_VIEWNAME = '" & TableName.ToUpper.Replace("'", "''") & "') AND  (DISPLAYNAME = '" & Fieldname.Replace("'", "''") & "') ORDER BY DISPLAYNAME "
            Return GetDataTable(CurrentConnectionString, Query, TableName)
        Catch oleException As OleDbException
            Throw oleException
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Finds the metadata for one column by its function column name, including LENGTH and
    ''' DECIMALPRECISION, which the other lookups do not return.
    ''' </summary>
    Public Shared Function GetACTDataFieldByFunctionColumn(ByVal CurrentConnectionString As String, ByVal TableName As String, ByVal Fieldname As String, ByVal CurrentDatabase As String) As System.Data.DataTable
        Dim Query As String = String.Empty
        Try
            ' Once the name starts with "OPPORTUNITY ", every occurrence of that text is removed,
            ' so "OPPORTUNITY STAGE" becomes "STAGE".
            If Fieldname.StartsWith("OPPORTUNITY ") Then Fieldname = Fieldname.Replace("OPPORTUNITY ", "")
            Query = "SELECT  ACTDATATYPE, DISPLAYNAME, LENGTH, FUNCTIONCOLUMN, DECIMALPRECISION, PHYDATATYPE, PROVIDER_VIEWNAME FROM " & _
                "     ACT_COLUMNS WHERE     (PROVIDER_VIEWNAME = '" & TableName.ToUpper.Replace("'", "''") & "') AND  (FUNCTIONCOLUMN = '" & Fieldname.Replace("'", "''") & "') ORDER BY DISPLAYNAME "
            Return GetDataTable(CurrentConnectionString, Query, TableName)
        Catch oleException As OleDbException
            Throw oleException
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' True for the five entity tables that GetDataTableFromTableInfo joins through link tables.
    ''' The comparison ignores case, and a Nothing name throws.
    ''' </summary>
    Public Shared Function isParentACTEntity(ByVal TableName As String) As Boolean
        Try
            Select Case TableName.ToUpper
                Case "COMPANY"
                    Return True
                Case "CONTACT"
                    Return True
                Case "GROUP"
                    Return True
                Case "MY_RECORD"
                    Return True
                Case "OPPORTUNITY"
                    Return True
                Case Else
                    Return False
            End Select
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' True when ACT_TABLES has any row for the view name. Unlike the ACT_COLUMNS lookups, the name
    ''' is not uppercased, so the caller's casing meets whatever comparison the database applies.
    ''' </summary>
    Public Shared Function TableExistsInDatabase(ByVal CurrentConnectionString As String, ByVal TableName As String, ByVal CurrentDatabase As String) As Boolean
        Dim sql As String = String.Empty
        Try
            sql = "SELECT DISPLAYNAME, PROVIDER_VIEWNAME FROM ACT_TABLES WHERE PROVIDER_VIEWNAME = '" & TableName.Replace("'", "''") & "' ORDER BY DISPLAYNAME"
            ' The result table is named by the uppercase table name, and only its row count is
            ' used.
            Dim DT As System.Data.DataTable = GetDataTable(CurrentConnectionString, sql, TableName.ToUpper)

            If DT.Rows.Count > 0 Then
                Return True
            Else
                Return False
            End If
        Catch oleException As OleDbException
            Throw oleException
        Catch ex As Exception
            Throw
        End Try
    End Function

End Class
