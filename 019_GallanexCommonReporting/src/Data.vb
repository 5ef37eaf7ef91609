' Builds the data that reports run on by composing SQL text, sending it through OleDb and turning
' the results, or only their column schema, into DataTables and a DataSet. GetDataSet is the hub.
' It either loads one table from a query string, or splits a packed ReportDataSet string into
' TableInfoClass entries, loads each through GetDataTableFromTableInfo, and links them with
' DataRelations and parent row filters. Column lists come from the ACT_COLUMNS metadata table, and
' every query finally runs in GetDataTable or GetDataTableSchemaOnly. Many OleDb failures become
' message boxes or an error dialog rather than exceptions, so callers can receive partial results.
' A second group of members serves report controls at print time with MY_RECORD values, report
' properties and debugger breaks.
Imports System.Data.OleDb
Imports DevExpress.xtrareports.ui
Imports ActiveDatabaseSoftware.ActiveQueryBuilder.View
Imports ActiveDatabaseSoftware.ActiveQueryBuilder
Imports Microsoft.Office.Interop
Imports Gallanex.Common.Utilities

''' <summary>
''' All members are Shared and the class has no fields, so nothing carries over between calls. Each
''' query opens its own OleDbConnection from the connection string it is given.
''' </summary>
Public Class Data

    ''' <summary>
    ''' GetSecurityRole matches role text against these members' names in upper case. Renaming a
    ''' member therefore changes which role text maps to it.
    ''' </summary>
    Public Enum SecurityRoles
        AllUsers = 1
        Restricted = 2
        Standard = 3
        Manager = 4
        Administrator = 5
    End Enum

    Public Enum ProductLevel
        singleuser = 0
        lite = 1
        standard = 2
    End Enum

    Public Enum ANSIMode
        SQL92 = 1
        SQL99 = 2
        SQL2003 = 3
    End Enum

#Region " Clean Query String "

    ''' <summary>
    ''' Checks that a query can run by fetching only its schema, and returns the text that worked.
    ''' When the provider reports undefined columns, the user may strip them and the method retries.
    ''' A failed retry recurses with CurrentCounter + 1, so the first call should pass 0.
    ''' QueryBuilder1 is only forwarded to that recursive call.
    ''' </summary>
    Public Shared Function CleanQueryString(ByVal CurrentConnectionString As String, ByVal CurrentDatabase As String, ByVal ReportDataSet As String, ByVal QueryString As String, ByVal QueryTableName As String, ByVal QueryBuilder1 As QueryBuilder, ByVal CurrentCounter As Integer) As String


        Try
            If CurrentDatabase = String.Empty Then
                CurrentDatabase = "ACTSQLData"
            End If

            ' Counters 0 through 20 proceed. A chain of failures therefore shows this message on
            ' the 22nd call, which carries counter 21, and returns an empty string.
            If CurrentCounter > 20 Then
                MessageBox.Show("Maximun numbers of oleException occured. Please rebuild your select statement for this database.", "CleanQueryString", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return String.Empty
            End If

            Dim dsReport As New DataSet(CurrentDatabase)
            ' This is the same gate as in GetDataSet: a non-empty query, or no packed
            ' ReportDataSet at all, selects the checking path. Otherwise the query comes back
            ' untouched at the end.
            If QueryString <> String.Empty Or ReportDataSet = String.Empty Then
                Dim rpTable As New DataTable
                Try

                    If QueryTableName = String.Empty Then
                        QueryTableName = "Report"
                    End If
                    ' With no query text, one is built from the metadata column list. For example,
                    ' table CONTACT gives SELECT  "CONTACT"."CONTACTID", ... FROM [CONTACT]. If
                    ' getAllFieldsForTable finds no metadata rows it throws a plain Exception,
                    ' which the last Catch logs.
                    If QueryString = String.Empty Then
                        QueryString = "SELECT " & getAllFieldsForTable(QueryTableName, CurrentConnectionString) & " FROM [" & QueryTableName & "]"
                    End If
                    ' The query is uppercased before the schema check. On success the caller
                    ' therefore always receives upper-case text, and the field removal below works
                    ' on that upper-case text.
                    QueryString = QueryString.ToUpper
                    ' A schema-only execution makes the provider resolve every table and column
                    ' without reading rows. The first success returns at once.
                    rpTable = GetDataTableSchemaOnly(CurrentConnectionString, QueryString, QueryTableName)
                    dsReport.Tables.Add(rpTable)
                    Return QueryString
                Catch oleException As OleDbException
                    ' The provider's message text selects the handling. These substrings are
                    ' matched literally, so differently worded messages fall to the generic box
                    ' below.
                    If oleException.Message.Contains("Invalid table name.") Then
                        Dim MyMessage As String = "Cannot run the report at this time."
                        MyMessage += vbCr + vbCr & "REASON: The custom table '" & QueryTableName & "' could not be found."
                        MyMessage += vbCr + vbCr & "SOLUTION: Add the '" & QueryTableName & "' template using Impact Suite or Impact Custom Tables Plus"
                        MessageBox.Show(MyMessage, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ElseIf oleException.Message.Contains("Undefined column name") Then
                        Dim QueryFailedFieldName As New ArrayList()
                        For Each oleError As OleDbError In oleException.Errors
                            If oleError.Message.Contains("Undefined column name") Then
                                ' "Undefined column name " is 22 characters long, so everything
                                ' after it is taken as the field text. A message ending "Undefined
                                ' column name X" yields "X". One entry is collected per matching
                                ' OleDbError in the exception.
                                QueryFailedFieldName.Add(oleError.Message.Substring(oleError.Message.IndexOf("Undefined column name ") + 22))
                            End If
                        Next
                        Dim sFieldName As String = String.Empty
                        For Each sError As String In QueryFailedFieldName
                            ' Each name is followed by vbCr, and every name after the first is
                            ' preceded by a comma. Two names A and B display as "A", then ", B" on
                            ' the next line.
                            sFieldName += IIf(sFieldName = String.Empty, "", ", ") & sError & vbCr
                        Next
                        Dim MyMessage As String = "Cannot run the query at this time."
                        MyMessage += vbCr + vbCr & "These field(s) could not be found in the current database: "
                        MyMessage += vbCr + sFieldName
                        MyMessage += vbCr + vbCr & "Do you want to remove this field from the query and continue?"
                        If MessageBox.Show(MyMessage, "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                            ' Each name is removed first together with a following " ,", then with
                            ' ",", then alone, so the list separator goes with it. Removing B from
                            ' SELECT A, B, C FROM T gives SELECT A,  C FROM T.
                            For Each sError As String In QueryFailedFieldName
                                QueryString = QueryString.Replace(sError & " ,", "")
                                QueryString = QueryString.Replace(sError & ",", "")
                                QueryString = QueryString.Replace(sError, "")
                            Next
                            ' The edited query is tried again. Any failure recurses with the
                            ' edited text, so each round can report and strip further names. This
                            ' continues until the query runs, the user answers No, or the counter
                            ' cap is reached.
                            Try
                                rpTable = GetDataTableSchemaOnly(CurrentConnectionString, QueryString, QueryTableName)
                                dsReport.Tables.Add(rpTable)
                            Catch ex As Exception
                                Return CleanQueryString(CurrentConnectionString, CurrentDatabase, ReportDataSet, QueryString, QueryTableName, QueryBuilder1, CurrentCounter + 1)
                            End Try
                        End If

                        ' This line is reached after a successful retry or a No answer. Either way
                        ' the current, possibly edited, text goes back to the caller.
                        Return QueryString
                    Else
                        ' Other provider errors only show the raw message. Control then reaches
                        ' the final Return with the query as it stood.
                        MessageBox.Show(oleException.Message, "oleException Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If

                Catch ex As Exception
                    ' Non-OleDb failures are logged with the table name and query and are not
                    ' rethrown. One example is the missing-metadata exception from
                    ' getAllFieldsForTable.
                    LogError.Write(ex, QueryTableName & ": " & QueryString)
                End Try
            End If
            Return QueryString
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' This is a calculated-field GetValue handler. Rows whose Organizer equals one fixed name get
    ''' Duration * 75, so Duration 2 gives 150. Every other row gets 99. The bound row must contain
    ''' both Organizer and Duration, or the lookup throws and the Catch rethrows.
    ''' </summary>
    Public Shared Function CalculatedField_GetValue(ByVal sender As Object, ByVal e As GetValueEventArgs) As Object
        Try
            If e.Row.item("Organizer").ToString = "Alex Sample" Then
                e.Value = e.Row("Duration") * 75
            Else
                e.Value = 99
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Counts the tables packed into a ReportDataSet string by splitting on
    ''' TableInfoClass.delimiterTable. An empty string still counts as 1, because Split returns one
    ''' empty element for it.
    ''' </summary>
    Public Shared Function ReportDataSetTableCount(ByVal reportDataSet As String) As Integer
        Try
            Dim strTable() As String = reportDataSet.Split(TableInfoClass.delimiterTable)
            Return strTable.Length
        Catch ex As Exception
            Throw

        End Try
    End Function

    ''' <summary>
    ''' Parses the first packed entry only, because the loop returns on its first pass. ReturnValue
    ''' "QueryString" gives "Select &lt;Columns&gt; from &lt;TableName&gt; ". "QueryTableName" gives
    ''' just the table name. Any other value gives an empty string.
    ''' </summary>
    Public Shared Function ReportDataSetToQuery(ByVal reportDataSet As String, ByVal ReturnValue As String) As String
        Try
            Dim strTable() As String = reportDataSet.Split(TableInfoClass.delimiterTable)
            Dim QueryString As String = String.Empty
            For iType As Integer = 0 To strTable.Length - 1
                Dim tb As New TableInfoClass(strTable(iType))

                Select Case ReturnValue
                    Case "QueryString"
                        QueryString = "Select " & tb.Columns & " from " & tb.TableName & " "
                    Case "QueryTableName"
                        QueryString = tb.TableName
                End Select
                Return QueryString
            Next
            Return QueryString
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Runs the command with CommandBehavior.SchemaOnly, so no rows are fetched. It then builds a
    ''' DataTable named TableName from the reader's schema rows, copying each column's name, type,
    ''' uniqueness, null rule and auto-increment flag. The result has columns and no rows.
    ''' CleanQueryString uses it to validate a query, and GetDataSet uses it when SchemaOnly is set.
    ''' </summary>
    Public Shared Function GetDataTableSchemaOnly(ByVal CurrentConnectionString As String, ByVal sSelectCommand As String, ByVal TableName As String) As DataTable
        Dim dataCnn As OleDbConnection = Nothing
        Dim dataCmd As OleDbCommand
        Dim dsApproval As DataTable
        Try

            dataCnn = New OleDbConnection
            dataCmd = New OleDbCommand
            dataCnn.ConnectionString = CurrentConnectionString
            dataCnn.Open()
            dataCmd.Connection = dataCnn
            dataCmd.CommandText = sSelectCommand
            ' The text is sent exactly as given. Unlike GetDataTable, it is not passed through
            ' QuoteBracketIdentifiers first.
            Dim dr As OleDbDataReader = dataCmd.ExecuteReader(CommandBehavior.SchemaOnly)
            Dim schemaTable As DataTable = dr.GetSchemaTable()
            dsApproval = New DataTable(TableName)

            Dim columnNames As New List(Of DataColumn)()
            ' GetSchemaTable can return Nothing for a command that produces no result set. The
            ' table then comes back with no columns.
            If (Not (schemaTable Is Nothing)) Then


                For Each myDataRow As DataRow In schemaTable.Rows

                    Dim columnName As String = Convert.ToString(myDataRow("ColumnName"))
                    Dim column As DataColumn = New DataColumn(columnName, CType(myDataRow("DataType"), Type))

                    column.Unique = CType(myDataRow("IsUnique"), Boolean)
                    column.AllowDBNull = CType(myDataRow("AllowDBNull"), Boolean)
                    column.AutoIncrement = CType(myDataRow("IsAutoIncrement"), Boolean)
                    ' When a join returns the same name twice, such as a key present in two
                    ' tables, only the first column is kept. DataColumnCollection would reject a
                    ' second column with that name.
                    If Not dsApproval.Columns.Contains(columnName) Then
                        columnNames.Add(column)
                        dsApproval.Columns.Add(column)
                    End If
                Next
            End If
            dr.Close()
            dataCnn.Close()
            Return dsApproval
        Catch ex As Exception
            Throw ex
        Finally
            ' Closes the connection on every exit, including the error path where the Close calls
            ' above never ran. Closing an already closed OleDbConnection does nothing.
            If Not dataCnn Is Nothing Then dataCnn.Close()
        End Try

    End Function
    ''' <summary>
    ''' Loads all rows of a query into a DataTable named TableName. The text first passes through
    ''' SQL.QuoteBracketIdentifiers, so every query run here reaches the provider in that rewritten
    ''' form. The 300-second CommandTimeout gives long report queries time to finish.
    ''' OleDbDataAdapter.Fill opens the closed connection itself and closes it again when done.
    ''' </summary>
    Public Shared Function GetDataTable(ByVal CurrentConnectionString As String, ByVal SelectCommand As String, ByVal TableName As String) As DataTable
        Try

            SelectCommand = Global.Gallanex.Common.Data.SQL.QuoteBracketIdentifiers(SelectCommand)
            Dim dsApproval As New DataTable(TableName)
            Dim cnApprover As New OleDbConnection(CurrentConnectionString)
            Dim cmApprover As New OleDbCommand(SelectCommand, cnApprover)
            cmApprover.CommandTimeout = 300
            Using MyCommand As New OleDbDataAdapter(cmApprover)
                MyCommand.Fill(dsApproval)
                Return dsApproval
            End Using
        Catch ex As Exception
            Throw ex
        Finally
        End Try

    End Function

#End Region

    ''' <summary>
    ''' These report-script hooks break into an attached debugger and always return an empty string.
    ''' The four overloads differ only in signature, so one can be wired to a GetValue event, a
    ''' generic event or a print event.
    ''' </summary>
    Public Shared Function OpenDebugger(ByVal sender As Object, _
           ByVal e As GetValueEventArgs) As String
        Try
            Debugger.Break()
        Catch ex As Exception
            Throw ex
        End Try
        Return String.Empty
    End Function
    ''' <summary>
    ''' This overload does the same break and ignores the extra leading obj argument.
    ''' </summary>
    Public Shared Function OpenDebugger(ByVal obj As Object, ByVal sender As Object, _
           ByVal e As GetValueEventArgs) As String
        Try
            Debugger.Break()
        Catch ex As Exception
            Throw ex
        End Try
        Return String.Empty
    End Function
    Public Shared Function OpenDebugger(ByVal obj As Object, ByVal sender As Object, _
      ByVal e As System.EventArgs) As String
        Try
            Debugger.Break()
            ' sender must be an XRPageBreak. Any other control makes the CType throw
            ' InvalidCastException, which the Catch rethrows.
            Dim n As Integer = CType(sender, XRPageBreak).RootReport.PrintingSystem.PageCount + 1
        Catch ex As Exception
            Throw ex
        End Try
        Return String.Empty
    End Function
    Public Shared Function OpenDebugger(ByVal obj As Object, ByVal sender As Object, _
    ByVal e As System.Drawing.Printing.PrintEventArgs) As String
        Try
            Debugger.Break()
        Catch ex As Exception
            Throw ex
        End Try
        Return String.Empty
    End Function
    ''' <summary>
    ''' Print-time text provider for XRLabel controls. A label with no data bindings gets its text
    ''' from its own Name. A bound label, or any other control, keeps its current Text. Names ending
    ''' in 1 through 5 yield the same value as the bare name, so several labels on one report can
    ''' show it.
    ''' </summary>
    Public Shared Function GetMyRecord(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) As String

        Try
            ' This is an exact type test. A class derived from XRLabel fails it and falls to the
            ' final Else, keeping its text.
            If sender.GetType() Is GetType(XRLabel) Then
                If CType(sender, XRLabel).DataBindings.Count = 0 Then


                    Try
                        Select Case CType(sender, XRLabel).Name
                            Case "xrlblMyRecordAddress", "xrlblMyRecordAddress1", "xrlblMyRecordAddress2", _
                            "xrlblMyRecordAddress3", "xrlblMyRecordAddress4", "xrlblMyRecordAddress5"
                                ' sender.report is late-bound, so the report object must expose
                                ' CurrentConnectionString at run time. An empty database name is
                                ' passed because, along this chain, it only feeds the error
                                ' dialog.
                                Return GetMyRecordValue(sender.report.CurrentConnectionString, "Address1and2", "")
                            Case "xrlblMyRecordCityStateZip", "xrlblMyRecordCityStateZip1", "xrlblMyRecordCityStateZip2", _
                            "xrlblMyRecordCityStateZip3", "xrlblMyRecordCityStateZip4", "xrlblMyRecordCityStateZip5"
                                Return GetMyRecordValue(sender.report.CurrentConnectionString, "CityStateandZip", "")
                            Case "xrlblReportQueryString", "xrlblReportQueryString1", "xrlblReportQueryString2", _
                           "xrlblReportQueryString3"
                                Dim sCriteria As String = String.Empty
                                ' Shows whatever follows the first "WHERE " in the report's query.
                                ' "SELECT * FROM CONTACT WHERE ID > 5" gives "Report Criteria: ID
                                ' > 5", and a query without WHERE gives an empty label. The search
                                ' runs on the upper-case copy, which has the same length, so the
                                ' offset of 6 also fits the original text.
                                sCriteria = CType(CType(sender, XRLabel).Report, Gallanex.ReportDesigner.XtraReportACT).QueryString
                                If sCriteria.ToUpper.Contains("WHERE ") Then
                                    Return "Report Criteria: " & sCriteria.Substring((sCriteria.ToUpper.IndexOf("WHERE ") + 6))
                                Else
                                    Return String.Empty
                                End If

                            Case "xrlblReportCurrentConnectionString", "xrlblReportCurrentConnectionString1", "xrlblReportCurrentConnectionString2", _
                            "xrlblReportCurrentConnectionString3", "xrlblReportCurrentConnectionString4", "xrlblReportCurrentConnectionString5"
                                Return CType(CType(sender, XRLabel).Report, Gallanex.ReportDesigner.XtraReportACT).CurrentConnectionString
                            Case "xrlblReportCurrentDatabase", "xrlblReportCurrentDatabase1", "xrlblReportCurrentDatabase2", _
                            "xrlblReportCurrentDatabase3", "xrlblReportCurrentDatabase4", "xrlblReportCurrentDatabase5"
                                Return CType(CType(sender, XRLabel).Report, Gallanex.ReportDesigner.XtraReportACT).CurrentDatabase
                            Case "xrlblReportDisplayName", "xrlblReportDisplayName1", "xrlblReportDisplayName2", _
                           "xrlblReportDisplayName3", "xrlblReportDisplayName4", "xrlblReportDisplayName5"
                                Return CType(CType(sender, XRLabel).Report, Gallanex.ReportDesigner.XtraReportACT).DisplayName
                            Case Else
                                ' Any other xrlblMyRecord label names its field after the
                                ' 13-character prefix, so xrlblMyRecordPHONE asks for column
                                ' PHONE. If MY_RECORD has no such column, GetMyRecordValue returns
                                ' the name itself and the label reads PHONE.
                                If CType(sender, XRLabel).Name.StartsWith("xrlblMyRecord") Then
                                    Return GetMyRecordValue(sender.report.CurrentConnectionString, CType(sender, XRLabel).Name.ToString.Substring(13), "")
                                Else
                                    Return sender.text.ToString
                                End If
                        End Select
                    Catch ex As Exception
                        ' Lookup failures are logged, and the label falls back to its designed
                        ' text instead of stopping the print.
                        LogError.Write(ex, "GetMyRecord")
                        Return sender.text.ToString
                    End Try
                Else

                    Return sender.text.ToString
                End If
            Else
                Return sender.text.ToString
            End If
        Catch ex As Exception
            Throw ex
        End Try


    End Function
    ''' <summary>
    ''' Reads the MY_RECORD row and returns one value from it. A real column with the given name
    ''' wins first. Failing that, Address1and2 joins ADDRESS_1 and ADDRESS_2 with a space, and
    ''' CityStateandZip gives "CITY, State ZIP_CODE", using POSTAL_CODE when ZIP_CODE is missing or
    ''' null. Whenever nothing matches, including an empty table, the field name itself is returned.
    ''' </summary>
    Public Shared Function GetMyRecordValue(ByVal CurrentConnectionString As String, ByVal FieldName As String, ByVal CurrentDatabase As String) As String
        Try

            Dim dtMyRecord As DataTable = GetMyRecordAsDataAble(CurrentConnectionString, CurrentDatabase)
            ' After an OleDb error GetMyRecordAsDataAble returns an empty table rather than
            ' Nothing. The Rows.Count test is what catches that case.
            If Not dtMyRecord Is Nothing Then
                If dtMyRecord.Rows.Count > 0 Then
                    If Not dtMyRecord.Columns(FieldName) Is Nothing Then
                        Return dtMyRecord.Rows(0).Item(FieldName).ToString
                    ElseIf FieldName = "Address1and2" Then
                        Return dtMyRecord.Rows(0).Item("ADDRESS_1").ToString & " " & dtMyRecord.Rows(0).Item("ADDRESS_2").ToString
                    ElseIf FieldName = "CityStateandZip" Then
                        ' When both ZIP_CODE and POSTAL_CODE are missing or null, neither branch
                        ' returns. Control falls to Return FieldName, so the label reads
                        ' CityStateandZip.
                        If Not dtMyRecord.Columns("ZIP_CODE") Is Nothing AndAlso Not IsDBNull(dtMyRecord.Rows(0).Item("ZIP_CODE")) Then
                            Return dtMyRecord.Rows(0).Item("CITY").ToString & ", " & dtMyRecord.Rows(0).Item("State").ToString & " " & dtMyRecord.Rows(0).Item("ZIP_CODE").ToString
                        ElseIf Not dtMyRecord.Columns("POSTAL_CODE") Is Nothing AndAlso Not IsDBNull(dtMyRecord.Rows(0).Item("POSTAL_CODE")) Then
                            Return dtMyRecord.Rows(0).Item("CITY").ToString & ", " & dtMyRecord.Rows(0).Item("State").ToString & " " & dtMyRecord.Rows(0).Item("POSTAL_CODE").ToString
                        End If
                    End If
                End If
            End If
            Return FieldName
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Fetches every column of MY_RECORD through GetDataTable. On an OleDbException it shows the
    ''' error dialog, mails the error and query when the user answers Yes, and returns the empty
    ''' MyRecord table created up front. Other exceptions propagate.
    ''' </summary>
    Public Shared Function GetMyRecordAsDataAble(ByVal CurrentConnectionString As String, ByVal CurrentDatabase As String) As DataTable

        Dim dtMyRecord As New DataTable("MyRecord")
        Try
            dtMyRecord = GetDataTable(CurrentConnectionString, "SELECT MY_RECORD.* FROM MY_RECORD ", "MyRecord")
            Return dtMyRecord
        Catch OLEException As OleDbException
            Dim errDialog As New Global.Gallanex.Common.Utilities.frmErrorACTOLEDB(OLEException, "SELECT MY_RECORD.* FROM MY_RECORD ", CurrentDatabase)
            If CType(errDialog, Form).ShowDialog() = DialogResult.Yes Then
                Email.SendEmailviaOutLookSQL(OLEException, "SELECT MY_RECORD.* FROM MY_RECORD ")
            End If
            Return dtMyRecord
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Finds the role of the user linked to MY_RECORD by matching MY_RECORD.CONTACTID to
    ''' USER.USERID. USER is double-quoted because it is a reserved word in SQL. Only the first row
    ''' counts.
    ''' </summary>
    Public Shared Function GetMyRecordRole(ByVal CurrentConnectionString As String, ByVal CurrentDatabase As String) As SecurityRoles

        Dim dtMyRecord As New DataTable("MyRecord")
        Dim strSQL As String = String.Empty
        Try
            strSQL = "SELECT   ""USER"".ROLE_NAME FROM  MY_RECORD, ""USER"" WHERE (MY_RECORD.CONTACTID = ""USER"".USERID)"
            dtMyRecord = GetDataTable(CurrentConnectionString, strSQL, "MyRecord")
            ' With no matching row, Rows(0) throws IndexOutOfRangeException, which the general
            ' Catch rethrows. Only an OleDb failure falls back to AllUsers.
            Return GetSecurityRole(dtMyRecord.Rows(0).Item("ROLE_NAME").ToString.ToUpper)
        Catch OLEException As OleDbException
            Dim errDialog As New Global.Gallanex.Common.Utilities.frmErrorACTOLEDB(OLEException, strSQL, CurrentDatabase)
            If CType(errDialog, Form).ShowDialog() = DialogResult.Yes Then
                Email.SendEmailviaOutLookSQL(OLEException, strSQL)
            End If
            Return SecurityRoles.AllUsers
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Maps role text to SecurityRoles by comparing it, uppercased, with each member's uppercased
    ''' name. "administrator" gives Administrator, and "BROWSE" is also accepted as AllUsers.
    ''' </summary>
    Public Shared Function GetSecurityRole(ByVal ROLE_NAME As String) As Data.SecurityRoles
        Try
            Select Case ROLE_NAME.ToUpper
                Case SecurityRoles.Restricted.ToString.ToUpper
                    Return SecurityRoles.Restricted
                Case SecurityRoles.AllUsers.ToString.ToUpper, "BROWSE"
                    Return SecurityRoles.AllUsers
                Case SecurityRoles.Standard.ToString.ToUpper
                    Return SecurityRoles.Standard
                Case SecurityRoles.Manager.ToString.ToUpper
                    Return SecurityRoles.Manager
                Case SecurityRoles.Administrator.ToString.ToUpper
                    Return SecurityRoles.Administrator
                Case Else
                    ' Any other text throws, including an empty string. Callers such as
                    ' GetMyRecordRole pass this exception on.
                    Throw New Exception("Unknown user security role: " & ROLE_NAME)
            End Select
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' This overload is for callers without a report or query builder. Because both are Nothing,
    ''' the undefined-column path can only report missing fields, never offer to strip them.
    ''' </summary>
    Public Shared Function GetDataSet(ByVal CurrentConnectionString As String, ByVal CurrentDatabase As String, ByVal ReportDataSet As String, ByVal QueryString As String, ByVal QueryTableName As String, ByVal SchemaOnly As Boolean, ByVal FromDesigner As Boolean) As DataSet
        Return GetDataSet(Nothing, Nothing, CurrentConnectionString, CurrentDatabase, ReportDataSet, QueryString, QueryTableName, SchemaOnly, FromDesigner)
    End Function

    ''' <summary>
    ''' Takes every setting from the report's own properties. Report must not be Nothing here,
    ''' because its properties are read before the call.
    ''' </summary>
    Public Shared Function GetDataSet(ByVal Report As Gallanex.ReportDesigner.XtraReportACT, ByVal QueryBuilder1 As QueryBuilder, ByVal SchemaOnly As Boolean, ByVal FromDesigner As Boolean) As DataSet
        Return GetDataSet(Report, QueryBuilder1, Report.CurrentConnectionString, Report.CurrentDatabase, Report.ReportDataSet, Report.QueryString, Report.QueryTableName, SchemaOnly, FromDesigner)

    End Function

    ''' <summary>
    ''' Builds the report DataSet. A non-empty QueryString, or an empty ReportDataSet, yields one
    ''' table from that query. Otherwise each table packed in ReportDataSet is loaded and chained to
    ''' its parent with a DataRelation. SchemaOnly chooses GetDataTableSchemaOnly over GetDataTable
    ''' throughout. FromDesigner turns relation and filter errors into message boxes instead of
    ''' exceptions. Many failures are shown and swallowed, so the result can hold fewer tables than
    ''' requested, or none.
    ''' </summary>
    Public Shared Function GetDataSet(ByVal Report As Gallanex.ReportDesigner.XtraReportACT, ByVal QueryBuilder1 As QueryBuilder, ByVal CurrentConnectionString As String, ByVal CurrentDatabase As String, ByVal ReportDataSet As String, ByVal QueryString As String, ByVal QueryTableName As String, ByVal SchemaOnly As Boolean, ByVal FromDesigner As Boolean) As DataSet

        Try
            ' An empty database name falls back to ACTSQLData. That value names the DataSet and is
            ' handed to the error dialog.
            If CurrentDatabase = String.Empty Then
                CurrentDatabase = "ACTSQLData"
            End If

            Dim dsReport As New DataSet(CurrentDatabase)
            ' Or evaluates both sides, and the single-query path wins whenever QueryString has
            ' text, even if ReportDataSet is also set.
            If QueryString <> String.Empty Or ReportDataSet = String.Empty Then
                Dim rpTable As New DataTable
                Try

                    ' The single table is named QueryTableName, or "Report" when none was given.
                    ' That is the name it has inside the returned DataSet.
                    If QueryTableName = String.Empty Then
                        QueryTableName = "Report"
                    End If
                    ' The default query is built as in CleanQueryString, but here the text is not
                    ' uppercased.
                    If QueryString = String.Empty Then
                        QueryString = "SELECT " & getAllFieldsForTable(QueryTableName, CurrentConnectionString) & " FROM [" & QueryTableName & "]"
                    End If
                    If SchemaOnly Then
                        rpTable = GetDataTableSchemaOnly(CurrentConnectionString, QueryString, QueryTableName)
                    Else
                        rpTable = GetDataTable(CurrentConnectionString, QueryString, QueryTableName)
                    End If
                    dsReport.Tables.Add(rpTable)
                Catch oleException As OleDbException
                    If oleException.Message.Contains("Invalid table name.") Then
                        Dim msg As String = "Cannot run the report at this time."
                        msg += vbCr + vbCr & "REASON: The custom table '" & QueryTableName & "' could not be found."
                        msg += vbCr + vbCr & "SOLUTION: Add the '" & QueryTableName & "' template using Impact Suite or Impact Custom Tables Plus"
                        MessageBox.Show(msg, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ElseIf oleException.Message.Contains("Undefined column name") Then
                        Dim QueryFailedFieldName As New ArrayList()
                        For Each oleError As OleDbError In oleException.Errors
                            If oleError.Message.Contains("Undefined column name") Then
                                QueryFailedFieldName.Add(oleError.Message.Substring(oleError.Message.IndexOf("Undefined column name ") + 22))
                            End If
                        Next
                        Dim sFieldName As String = String.Empty
                        For Each sError As String In QueryFailedFieldName
                            sFieldName += IIf(sFieldName = String.Empty, "", ", ") & sError
                        Next

                        ' Editing is offered only when both Report and QueryBuilder1 are present.
                        ' The stripped query is then written back to both objects, so the change
                        ' outlasts this call. Otherwise the user is only told which fields are
                        ' missing.
                        If Not Report Is Nothing And Not QueryBuilder1 Is Nothing Then
                            Dim MyMessage As String = "Cannot run the query at this time."
                            MyMessage += vbCr + vbCr & "REASON: Field(s) could not be found: '" & sFieldName & "."
                            MyMessage += vbCr + vbCr & "Do you want to remove this field from the query and continue?"
                            If MessageBox.Show(MyMessage, "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                                Try
                                    For Each sError As String In QueryFailedFieldName
                                        ' This uses the same three-step removal as
                                        ' CleanQueryString but makes only one attempt. If the
                                        ' edited query still fails, the error is shown and
                                        ' dsReport stays without this table.
                                        QueryString = QueryString.Replace(sError & " ,", "")
                                        QueryString = QueryString.Replace(sError & ",", "")
                                        QueryString = QueryString.Replace(sError, "")
                                    Next


                                    If Not Report Is Nothing Then Report.QueryString = QueryString
                                    If Not QueryBuilder1 Is Nothing Then QueryBuilder1.SQL = QueryString

                                    If SchemaOnly Then
                                        rpTable = GetDataTableSchemaOnly(CurrentConnectionString, QueryString, QueryTableName)
                                    Else
                                        rpTable = GetDataTable(CurrentConnectionString, QueryString, QueryTableName)
                                    End If

                                    dsReport.Tables.Add(rpTable)
                                Catch ex As Exception
                                    MessageBox.Show(ex.Message, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End Try

                            End If
                        Else
                            Dim MyMessage As String = "Cannot run the query at this time."
                            MyMessage += vbCr + vbCr & "REASON: Field(s) could not be found: '" & sFieldName & "."
                            MessageBox.Show(MyMessage, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)

                        End If

                    ElseIf oleException.Message.Contains("The multi-part identifier") And oleException.Message.Contains("could not be bound.") Then
                        ' For a "multi-part identifier ... could not be bound." error, both fixed
                        ' phrases are cut out, so the box shows mainly the identifier that failed
                        ' to bind.
                        Dim MyMessage As String = "A required field was not in the query and/or report."
                        MyMessage += vbCr + vbCr & oleException.Message.Replace("The multi-part identifier ", "").Replace("could not be bound.", "")
                        MessageBox.Show(MyMessage, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)

                    Else
                        ' Any remaining OleDb error goes to the error dialog. Answering Yes mails
                        ' the exception together with the failing query text.
                        Dim errDialog As New Global.Gallanex.Common.Utilities.frmErrorACTOLEDB(oleException, QueryString, CurrentDatabase)
                        If CType(errDialog, Form).ShowDialog() = DialogResult.Yes Then
                            Email.SendEmailviaOutLookSQL(oleException, QueryString)
                        End If
                    End If

                Catch ex As Exception
                    ' Non-OleDb failures on this path are only logged. The caller receives the
                    ' DataSet without the table.
                    LogError.Write(ex, QueryTableName & ": " & QueryString)
                End Try
            Else

                Try
                    ' Each entry between delimiters is parsed by TableInfoClass. Order matters: a
                    ' child entry must come after its parent, because the relation checks below
                    ' look the parent up in dsReport at the moment the child is added.
                    Dim strReport() As String = ReportDataSet.Split(TableInfoClass.delimiterTable)
                    For iType As Integer = 0 To strReport.Length - 1
                        Dim tb As New TableInfoClass(strReport(iType))
                        Try

                            ' GetDataTableFromTableInfo returns Nothing after an OleDb error it
                            ' has already shown. Such a table is skipped along with its relation,
                            ' and any later child of it then fails the parent lookup.
                            Dim rpTable As DataTable = GetDataTableFromTableInfo(tb, CurrentConnectionString, SchemaOnly, CurrentDatabase)
                            If Not rpTable Is Nothing Then

                                dsReport.Tables.Add(rpTable)


                                ' A relation is attempted only when the parent table, parent
                                ' column, child table and child column are all set. An entry
                                ' missing any of them stays a standalone table.
                                If Not tb.TableNameParent = String.Empty And Not tb.RelationColumnParent = String.Empty And Not tb.TableName = String.Empty And Not tb.RelationColumn = String.Empty Then
                                    ' For a parent other than CONTACT, COMPANY, GROUP or
                                    ' OPPORTUNITY, MY_RECORD included, the child column is forced
                                    ' to ParentEntityID. When the parent is not an
                                    ' isParentACTEntity table, that is the alias produced by the
                                    ' relation-table query in GetDataTableFromTableInfo.
                                    If tb.TableName = "ACTIVITY" Then
                                        If tb.TableNameParent = "CONTACT" Then
                                        ElseIf tb.TableNameParent = "COMPANY" Then
                                        ElseIf tb.TableNameParent = "GROUP" Then
                                        ElseIf tb.TableNameParent = "OPPORTUNITY" Then
                                        Else
                                            tb.RelationColumn = "ParentEntityID"
                                        End If
                                    End If

                                    ' The checks run in this order: parent table, child table,
                                    ' parent column, child column. The first failure is reported
                                    ' and no relation is made. The child is looked up by AliasName
                                    ' when one is set, because GetDataTableFromTableInfo names the
                                    ' table that way.
                                    If dsReport.Tables(tb.TableNameParent) Is Nothing Then
                                        If FromDesigner Then
                                            MessageBox.Show("Error setting relation between " & tb.TableNameParent & " and " & tb.TableName & vbCr & vbCr & tb.TableNameParent & " table does not exists in the dataset.", "Impact Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                        Else
                                            Throw New Exception("Error setting relation between " & tb.TableNameParent & " and " & tb.TableName & vbCr & vbCr & tb.TableNameParent & " table does not exists in the dataset.")
                                        End If
                                    ElseIf dsReport.Tables(IIf(tb.AliasName = String.Empty, tb.TableName, tb.AliasName)) Is Nothing Then
                                        If FromDesigner Then
                                            MessageBox.Show("Error setting relation between " & tb.TableNameParent & " and " & tb.TableName & vbCr & vbCr & tb.TableNameParent & " table does not exists in the dataset.", "Impact Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Error)

                                        Else
                                            Throw New Exception("Error setting relation between " & tb.TableNameParent & " and " & tb.TableName & vbCr & vbCr & tb.TableNameParent & " table does not exists in the dataset.")
                                        End If
                                    ElseIf dsReport.Tables(tb.TableNameParent).Columns(tb.RelationColumnParent) Is Nothing Then
                                        If FromDesigner Then
                                            MessageBox.Show("Error setting relation between " & tb.TableNameParent & " and " & tb.TableName & vbCr & vbCr & "Parent table does not contain a field named: " & tb.RelationColumnParent & ". The wizard only supports tables created with Impact.", "Impact Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                        Else
                                            Throw New Exception("Error setting relation between " & tb.TableNameParent & " and " & tb.TableName & vbCr & vbCr & "Parent table does not contain a field named: " & tb.RelationColumnParent & ". Please install the Impact Table designer.")
                                        End If

                                    ElseIf dsReport.Tables(IIf(tb.AliasName = String.Empty, tb.TableName, tb.AliasName)).Columns(tb.RelationColumn) Is Nothing Then
                                        If FromDesigner Then
                                            MessageBox.Show("Error setting relation between " & tb.TableNameParent & " and " & IIf(tb.AliasName = String.Empty, tb.TableName, tb.AliasName) & vbCr & vbCr & "Child table does not contain a field named: " & tb.RelationColumn & ". The wizard only supports tables created with Impact.", "Impact Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                        Else
                                            Throw New Exception("Error setting relation between " & tb.TableNameParent & " and " & IIf(tb.AliasName = String.Empty, tb.TableName, tb.AliasName) & vbCr & vbCr & "Child table does not contain a field named: " & tb.RelationColumn & ". Please install the Impact Table designer..")
                                        End If
                                    Else
                                        Try
                                            ' The relation takes the child's alias or table name.
                                            ' createConstraints is False, so no unique or
                                            ' foreign-key constraints are added, and child rows
                                            ' whose key matches no parent row are still kept. A
                                            ' second relation with the same name raises
                                            ' DuplicateNameException, which is handled below.
                                            dsReport.Relations.Add(IIf(tb.AliasName = String.Empty, tb.TableName, tb.AliasName), dsReport.Tables(tb.TableNameParent).Columns(tb.RelationColumnParent), dsReport.Tables(IIf(tb.AliasName = String.Empty, tb.TableName, tb.AliasName)).Columns(tb.RelationColumn), False)
                                        Catch ex As Exception
                                            If FromDesigner Then
                                                MessageBox.Show("Error setting relation " & vbCr & vbCr & ex.Message, "Impact Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                            Else
                                                Throw ex
                                            End If
                                        End Try
                                        Try
                                            ' Parent filters use the relation's name in a
                                            ' DataColumn expression that counts child EDIT_DATE
                                            ' values. If ACTIVITY and NOTE both use FilterwRecords
                                            ' under CONTACT, the parent's RowFilter becomes
                                            ' COUNT(Child(ACTIVITY).EDIT_DATE) > 0 OR
                                            ' COUNT(Child(NOTE).EDIT_DATE) > 0, so a parent row
                                            ' shows when either child qualifies.
                                            Select Case tb.RelationParentFilter
                                                Case TableInfoClass.RelationParentFilters.NoFilter

                                                Case TableInfoClass.RelationParentFilters.FilterwRecords
                                                    ' Conditions only ever accumulate with OR on the
                                                    ' parent's DefaultView. A child without an EDIT_DATE
                                                    ' column makes the assignment throw, which is
                                                    ' handled by the Catch below.
                                                    If dsReport.Tables(tb.TableNameParent).DefaultView.RowFilter = String.Empty Then
                                                        dsReport.Tables(tb.TableNameParent).DefaultView.RowFilter = "COUNT(Child(" & IIf(tb.AliasName = String.Empty, tb.TableName, tb.AliasName) & ").EDIT_DATE) > 0"

                                                    Else
                                                        dsReport.Tables(tb.TableNameParent).DefaultView.RowFilter += " OR COUNT(Child(" & IIf(tb.AliasName = String.Empty, tb.TableName, tb.AliasName) & ").EDIT_DATE) > 0"
                                                    End If
                                                Case TableInfoClass.RelationParentFilters.FilterwoRecords
                                                    If dsReport.Tables(tb.TableNameParent).DefaultView.RowFilter = String.Empty Then
                                                        dsReport.Tables(tb.TableNameParent).DefaultView.RowFilter = "COUNT(Child(" & IIf(tb.AliasName = String.Empty, tb.TableName, tb.AliasName) & ").EDIT_DATE) = 0"
                                                    Else
                                                        dsReport.Tables(tb.TableNameParent).DefaultView.RowFilter += " OR COUNT(Child(" & IIf(tb.AliasName = String.Empty, tb.TableName, tb.AliasName) & ").EDIT_DATE) = 0"
                                                    End If

                                            End Select
                                        Catch ex As Exception
                                            If FromDesigner Then
                                                MessageBox.Show("Error setting filters " & vbCr & vbCr & ex.Message, "Impact Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                            Else
                                                Throw ex
                                            End If
                                        End Try

                                    End If
                                End If
                            End If
                        Catch oleException As OleDbException
                            ' An OleDb error for one entry shows the dialog with that entry's
                            ' QueryString. The loop then continues with the next entry.
                            Dim errDialog As New Global.Gallanex.Common.Utilities.frmErrorACTOLEDB(oleException, tb.QueryString, CurrentDatabase)
                            If CType(errDialog, Form).ShowDialog() = DialogResult.Yes Then
                                Email.SendEmailviaOutLookSQL(oleException, tb.QueryString)
                            End If

                        Catch ex As Exception
                            Throw ex
                        End Try

                    Next

                Catch ex As Exception
                    Throw ex
                End Try
            End If
            Return dsReport
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Builds a quoted column list for TableName from the ACT_COLUMNS rows whose PROVIDER_VIEWNAME
    ''' equals the uppercased name, with single quotes doubled inside the literal. Each kept column
    ''' becomes "TABLE"."FIELD", giving for example " "CONTACT"."CONTACTID", "CONTACT"."EDIT_DATE""
    ''' with a leading space. A ParentEntityID column is cast to uniqueidentifier and keeps its name
    ''' through an alias. No metadata rows throws. Rows that are all filtered out return " * ".
    ''' </summary>
    Public Shared Function getAllFieldsForTable(ByVal TableName As String, ByVal CurrentConnectionString As String) As String
        Try

            Dim dtFieldsType As New DataTable("ACT_COLUMNS")
            Dim strSQL As String = String.Empty
            strSQL = "SELECT  ACTDATATYPE, DISPLAYNAME, FUNCTIONCOLUMN, PHYDATATYPE, PROVIDER_VIEWNAME" & _
                " FROM      ACT_COLUMNS WHERE     (PROVIDER_VIEWNAME = '" & TableName.ToUpper.Replace("'", "''") & "') ORDER BY DISPLAYNAME "
            dtFieldsType = GetDataTable(CurrentConnectionString, strSQL, "ACT_COLUMNS")
            If dtFieldsType.Rows.Count = 0 Then
                Throw New Exception(TableName & " table does not exist or has no fields.")
            Else
                Dim AddFields As Boolean = True
                Dim SelectString As String = String.Empty

                For Each dr As DataRow In dtFieldsType.Rows
                    AddFields = True
                    ' AddFieldinSQLSelect can only veto a column, and the key-ID rule below can
                    ' only add a further veto. Nothing turns a vetoed column back on.
                    AddFields = AddFieldinSQLSelect(TableName.ToUpper, dr("FUNCTIONCOLUMN").ToString)
                    If dr("ACTDATATYPE").ToString.ToUpper = "KEYID" Then
                        ' Key-ID columns are kept only when their DISPLAYNAME equals or begins
                        ' their FUNCTIONCOLUMN, ignoring case. Display name Contact with column
                        ' CONTACTID stays. Display name Manager with column RECORDMANAGERID is
                        ' dropped.
                        If dr("DISPLAYNAME").ToString.ToUpper <> dr("FUNCTIONCOLUMN").ToString.ToUpper AndAlso Not dr("FUNCTIONCOLUMN").ToString.ToUpper.StartsWith(dr("DISPLAYNAME").ToString.ToUpper) Then
                            AddFields = False
                        End If
                    End If
                    If AddFields Then
                        Dim strFieldName As String = """" & dr.Item("FUNCTIONCOLUMN").ToString & """"
                        If dr.Item("FUNCTIONCOLUMN").ToString.ToUpper = TableName.ToUpper & "ID" Then
                            SelectString += IIf(SelectString = String.Empty, " """, ", """) & TableName & """." & strFieldName
                        ElseIf dr.Item("FUNCTIONCOLUMN").ToString.ToUpper = "EDIT_DATE" Then
                            SelectString += IIf(SelectString = String.Empty, " """, ", """) & TableName & """." & strFieldName
                        ElseIf dr.Item("FUNCTIONCOLUMN").ToString.ToUpper = "ParentEntityID".ToUpper Then
                            SelectString += IIf(SelectString = String.Empty, " ", ", ") & " CAST(""" & TableName & """." & strFieldName & "  as uniqueidentifier) as ParentEntityID "
                        Else
                            SelectString += IIf(SelectString = String.Empty, " """, ", """) & TableName & """." & strFieldName
                        End If
                    End If
                Next

                If SelectString = String.Empty Then Return " * "
                Return SelectString
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Per-table exclusion list, compared in upper case. Only OPPORTUNITY's ASSOCIATED_WITH column
    ''' is refused. Every other table and field returns True, including the CONTACT and ACTIVITY
    ''' cases listed here.
    ''' </summary>
    Public Shared Function AddFieldinSQLSelect(ByVal TableName As String, ByVal Fieldname As String) As Boolean
        Try
            TableName = TableName.ToUpper
            Fieldname = Fieldname.ToUpper
            AddFieldinSQLSelect = True

            Select Case TableName
                Case "CONTACT"

                Case "OPPORTUNITY"
                    Select Case Fieldname
                        Case "ASSOCIATED_WITH"
                            AddFieldinSQLSelect = False
                        Case Else

                    End Select
                Case "ACTIVITY"

            End Select

            Return AddFieldinSQLSelect
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Turns one TableInfoClass entry into a DataTable named by its AliasName, or by TableName when
    ''' there is no alias. It confirms that ACT_COLUMNS knows the table, picks a column list, then
    ''' builds one of five SQL shapes. The shape depends on whether the entry has a parent and
    ''' whether the table or its parent is an isParentACTEntity table. OleDb errors show the dialog
    ''' and yield Nothing, which GetDataSet skips. Other exceptions propagate.
    ''' </summary>
    Public Shared Function GetDataTableFromTableInfo(ByVal Tableinfo As TableInfoClass, ByVal CurrentConnectionString As String, ByVal SchemaOnly As String, ByVal CurrentDatabase As String) As DataTable

        Dim strSQL As String = String.Empty
        Try
            Dim SelectString As String = String.Empty
            ' Any connection string on the entry other than ACTLOGON replaces the caller's. Every
            ' query below, including the metadata lookup, then runs against the entry's own
            ' database.
            If Not Tableinfo.ConnectionString = "ACTLOGON" Then CurrentConnectionString = Tableinfo.ConnectionString
            Dim dtFieldsType As New DataTable("ACT_COLUMNS")
            strSQL = "SELECT  ACTDATATYPE, DISPLAYNAME, FUNCTIONCOLUMN, PHYDATATYPE, PROVIDER_VIEWNAME" & _
                " FROM      ACT_COLUMNS WHERE     (PROVIDER_VIEWNAME = '" & Tableinfo.TableName.ToUpper.Replace("'", "''") & "') ORDER BY DISPLAYNAME "
            dtFieldsType = GetDataTable(CurrentConnectionString, strSQL, "ACT_COLUMNS")
            If dtFieldsType.Rows.Count = 0 Then
                Throw New Exception(Tableinfo.TableName & " table does not exist or has no fields.")
            Else
                ' Entity tables use the entry's own Columns list, keep only names that ACT_COLUMNS
                ' knows as a FUNCTIONCOLUMN, and always add the table's ID. Columns
                ' "[FIRSTNAME],[BOGUS]" on CONTACT gives "[FIRSTNAME], [CONTACTID] " when BOGUS
                ' has no metadata row.
                If isParentACTEntity(Tableinfo.TableName) Then
                    Dim sColumns() As String = Split(Tableinfo.Columns, ",")
                    For iColumn As Integer = 0 To sColumns.Length - 1
                        Dim ColumnName As String = sColumns(iColumn)
                        ColumnName = ColumnName.Replace("[", "").Replace("]", "")
                        Dim dtACTDataFields As DataTable = GetACTDataFieldByFunctionColumn(CurrentConnectionString, Tableinfo.TableName, ColumnName, CurrentDatabase)
                        ' GetACTDataFieldByFunctionColumn returns an empty table on error, so this
                        ' count needs no Nothing check. A failed lookup simply drops the column.
                        If dtACTDataFields.Rows.Count > 0 Then
                            SelectString = IIf(SelectString = String.Empty, SelectString, SelectString & ", ") & "[" & ColumnName & "]"
                        End If
                    Next
                    ' This is a substring test on the built list, so any listed name containing
                    ' CONTACTID also counts as present.
                    If Not SelectString.Contains(Tableinfo.TableName & "ID") Then
                        SelectString += ", [" & Tableinfo.TableName & "ID] "
                    End If
                Else

                    ' Other tables take every metadata column. A ParentEntityID column is cast to
                    ' uniqueidentifier only when a parent is set and that parent is not an entity
                    ' table. With no parent, or an entity parent, it is selected as is.
                    For Each dr As DataRow In dtFieldsType.Rows
                        Dim strFieldName As String = """" & dr.Item("FUNCTIONCOLUMN").ToString & """"
                        If dr.Item("FUNCTIONCOLUMN").ToString.ToUpper = Tableinfo.TableName.ToUpper & "ID" Then
                            SelectString += IIf(SelectString = String.Empty, " """, ", """) & Tableinfo.TableName & """." & strFieldName
                        ElseIf dr.Item("FUNCTIONCOLUMN").ToString.ToUpper = "EDIT_DATE" Then
                            SelectString += IIf(SelectString = String.Empty, " """, ", """) & Tableinfo.TableName & """." & strFieldName
                        ElseIf Tableinfo.TableNameParent = String.Empty Or isParentACTEntity(Tableinfo.TableNameParent) Then
                            SelectString += IIf(SelectString = String.Empty, " """, ", """) & Tableinfo.TableName & """." & strFieldName
                        ElseIf dr.Item("FUNCTIONCOLUMN").ToString.ToUpper = "ParentEntityID".ToUpper Then
                            SelectString += IIf(SelectString = String.Empty, " ", ", ") & " CAST(""" & Tableinfo.TableName & """." & strFieldName & "  as uniqueidentifier) as ParentEntityID "
                        Else
                            SelectString += IIf(SelectString = String.Empty, " """, ", """) & Tableinfo.TableName & """." & strFieldName
                        End If
                    Next
                End If

                Dim Filter As String = String.Empty
                ' With no parent, the query is a plain SELECT from the quoted table, with an
                ' optional alias and the entry's FilterString as the WHERE clause, for example
                ' SELECT ... FROM "CONTACT" AS C WHERE <filter>.
                If Tableinfo.TableNameParent = String.Empty Then
                    If Not Tableinfo.FilterString = String.Empty Then
                        Filter = " WHERE " & Tableinfo.FilterString
                    End If

                    strSQL = "SELECT      " & SelectString & " FROM  " & """" & Tableinfo.TableName & """" & IIf(Tableinfo.AliasName = String.Empty, String.Empty, " AS " & Tableinfo.AliasName & " ") & Filter
                    If SchemaOnly Then
                        Return GetDataTableSchemaOnly(CurrentConnectionString, strSQL, IIf(Tableinfo.AliasName = String.Empty, Tableinfo.TableName, Tableinfo.AliasName))
                    Else
                        Return GetDataTable(CurrentConnectionString, strSQL, IIf(Tableinfo.AliasName = String.Empty, Tableinfo.TableName, Tableinfo.AliasName))
                    End If
                Else
                    If Not Tableinfo.FilterString = String.Empty Then
                        ' With a parent, the filter is joined with AND, because the shapes below
                        ' that append it already have their own WHERE clause.
                        Filter = " AND " & Tableinfo.FilterString
                    End If
                    ' An entity table under a parent is joined to the link table named
                    ' TABLE_PARENT on the table's ID. For example, CONTACT under COMPANY reads
                    ' FROM "CONTACT" JOIN CONTACT_COMPANY ON CONTACT.CONTACTID =
                    ' CONTACT_COMPANY.CONTACTID. The query returns every column of both tables,
                    ' and GetDataTableSchemaOnly keeps only the first of the two CONTACTID
                    ' columns.
                    If isParentACTEntity(Tableinfo.TableName) Then


                        SelectString += ", " & Tableinfo.TableName & "_" & Tableinfo.TableNameParent & "." & Tableinfo.TableNameParent & "ID"

                        strSQL = "SELECT     * " & _
                                " FROM         """ & Tableinfo.TableName & """" & IIf(Tableinfo.AliasName = String.Empty, String.Empty, " AS " & Tableinfo.AliasName & " ") & _
                                " JOIN        " & _
                                Tableinfo.TableName & "_" & Tableinfo.TableNameParent & _
                                " ON " & Tableinfo.TableName & "." & Tableinfo.TableName & "ID = " & Tableinfo.TableName & "_" & Tableinfo.TableNameParent & "." & Tableinfo.TableName & "ID"
                        If SchemaOnly Then
                            Return GetDataTableSchemaOnly(CurrentConnectionString, strSQL, IIf(Tableinfo.AliasName = String.Empty, Tableinfo.TableName, Tableinfo.AliasName))
                        Else
                            Return GetDataTable(CurrentConnectionString, strSQL, IIf(Tableinfo.AliasName = String.Empty, Tableinfo.TableName, Tableinfo.AliasName))
                        End If
                    ElseIf isParentACTEntity(Tableinfo.TableNameParent) Then
                        If Tableinfo.TableName = "PRODUCT_SERVICE" Then
                            ' PRODUCT_SERVICE loses its underscore in the link-table and key
                            ' names. Under OPPORTUNITY it uses OPPORTUNITY_PRODUCTSERVICE and
                            ' PRODUCTSERVICEID.
                            SelectString += ", " & Tableinfo.TableNameParent & "_" & Tableinfo.TableName.Replace("_", "") & "." & Tableinfo.TableNameParent & "ID as " & Tableinfo.TableNameParent & "ID"
                            strSQL = "SELECT      " & SelectString & _
                            " FROM         " & """" & Tableinfo.TableName & """" & IIf(Tableinfo.AliasName = String.Empty, String.Empty, " AS " & Tableinfo.AliasName & " ") & ", " & Tableinfo.TableNameParent & "_" & Tableinfo.TableName.Replace("_", "") & _
                            " WHERE        " & IIf(Tableinfo.AliasName = String.Empty, Tableinfo.TableName, Tableinfo.AliasName) & "." & Tableinfo.TableName.Replace("_", "") & "ID = " & Tableinfo.TableNameParent & "_" & Tableinfo.TableName.Replace("_", "") & "." & Tableinfo.TableName.Replace("_", "") & "ID " & Filter
                        Else
                            SelectString += ", " & Tableinfo.TableNameParent & "_" & Tableinfo.TableName & "." & Tableinfo.TableNameParent & "ID as " & Tableinfo.TableNameParent & "ID"
                            strSQL = "SELECT      " & SelectString & _
                            " FROM         " & """" & Tableinfo.TableName & """" & IIf(Tableinfo.AliasName = String.Empty, String.Empty, " AS " & Tableinfo.AliasName & " ") & ", " & Tableinfo.TableNameParent & "_" & Tableinfo.TableName & _
                            " WHERE        " & IIf(Tableinfo.AliasName = String.Empty, Tableinfo.TableName, Tableinfo.AliasName) & "." & Tableinfo.TableName & "ID = " & Tableinfo.TableNameParent & "_" & Tableinfo.TableName & "." & Tableinfo.TableName & "ID " & Filter
                        End If
                        If SchemaOnly Then
                            Return GetDataTableSchemaOnly(CurrentConnectionString, strSQL, IIf(Tableinfo.AliasName = String.Empty, Tableinfo.TableName, Tableinfo.AliasName))
                        Else
                            Return GetDataTable(CurrentConnectionString, strSQL, IIf(Tableinfo.AliasName = String.Empty, Tableinfo.TableName, Tableinfo.AliasName))
                        End If
                    Else
                        ' When neither side is an entity table, ACTIVITY is read through the
                        ' relation table, selecting rows whose ParentEntityName equals the parent
                        ' table name. ParentEntityID is cast to uniqueidentifier and keeps that
                        ' name, which is the column GetDataSet relates to the parent's key for
                        ' these parents.
                        If Tableinfo.TableName = "ACTIVITY" Then

                            SelectString += ", CAST(GALLANEX_RELATION.ParentEntityID  as uniqueidentifier) as ParentEntityID"
                            strSQL = "SELECT      " & SelectString & " FROM        GALLANEX_RELATION, ACTIVITY WHERE       GALLANEX_RELATION.ChildEntityID = ACTIVITY.ACTIVITYID AND (GALLANEX_RELATION.ParentEntityName = '" & Tableinfo.TableNameParent.Replace("'", "''") & "')" & Filter
                            If SchemaOnly Then
                                Return GetDataTableSchemaOnly(CurrentConnectionString, strSQL, IIf(Tableinfo.AliasName = String.Empty, Tableinfo.TableName, Tableinfo.AliasName))
                            Else
                                Return GetDataTable(CurrentConnectionString, strSQL, IIf(Tableinfo.AliasName = String.Empty, Tableinfo.TableName, Tableinfo.AliasName))
                            End If
                        Else
                            ' Any other child table carries its own ParentEntityID. It is joined
                            ' on [TABLE].ParentEntityID = [PARENT].PARENTID, skipping rows whose
                            ' ParentEntityID is empty.
                            strSQL = "SELECT      " & SelectString & " FROM         " & """" & Tableinfo.TableName & """" & IIf(Tableinfo.AliasName = String.Empty, String.Empty, " AS " & Tableinfo.AliasName & " ") & ", " & Tableinfo.TableNameParent & " WHERE        " & " ([" & Tableinfo.TableName & "].[ParentEntityID] <> '') AND " & "[" & Tableinfo.TableName & "].ParentEntityID = [" & Tableinfo.TableNameParent & "]." & Tableinfo.TableNameParent & "ID" & Filter

                            If SchemaOnly Then
                                Return GetDataTableSchemaOnly(CurrentConnectionString, strSQL, IIf(Tableinfo.AliasName = String.Empty, Tableinfo.TableName, Tableinfo.AliasName))
                            Else
                                Return GetDataTable(CurrentConnectionString, strSQL, IIf(Tableinfo.AliasName = String.Empty, Tableinfo.TableName, Tableinfo.AliasName))
                            End If
                        End If
                    End If
                End If
            End If
        Catch OLEException As OleDbException
            ' Here the dialog receives the table name, where the other helpers pass the database
            ' name. TopLevel is set before ShowDialog. After the dialog, control reaches Return
            ' Nothing.
            Dim errDialog As New Global.Gallanex.Common.Utilities.frmErrorACTOLEDB(OLEException, strSQL, Tableinfo.TableName)
            CType(errDialog, Form).TopLevel = True
            If CType(errDialog, Form).ShowDialog() = DialogResult.Yes Then
                Email.SendEmailviaOutLookSQL(OLEException, strSQL)
            End If
        Catch ex As Exception
            Throw ex
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Builds the same five query shapes as GetDataTableFromTableInfo, with three differences.
    ''' Entity tables start from " * ", which is replaced by getAllFieldsForTable's list when there
    ''' is no parent. PRODUCT_SERVICE gets no special link-table naming. The error dialog receives
    ''' CurrentDatabase. After an OleDb error it ends without a Return statement, so it yields
    ''' Nothing.
    ''' </summary>
    Public Shared Function GetDataTableFromTableInfoORIG(ByVal Tableinfo As TableInfoClass, ByVal CurrentConnectionString As String, ByVal SchemaOnly As String, ByVal CurrentDatabase As String) As DataTable

        Dim strSQL As String = String.Empty
        Try
            Dim SelectString As String = String.Empty
            If Not Tableinfo.ConnectionString = "ACTLOGON" Then CurrentConnectionString = Tableinfo.ConnectionString
            Dim dtFieldsType As New DataTable("ACT_COLUMNS")
            strSQL = "SELECT  ACTDATATYPE, DISPLAYNAME, FUNCTIONCOLUMN, PHYDATATYPE, PROVIDER_VIEWNAME" & _
                " FROM      ACT_COLUMNS WHERE     (PROVIDER_VIEWNAME = '" & Tableinfo.TableName.ToUpper.Replace("'", "''") & "') ORDER BY DISPLAYNAME "
            dtFieldsType = GetDataTable(CurrentConnectionString, strSQL, "ACT_COLUMNS")
            If dtFieldsType.Rows.Count = 0 Then
                Throw New Exception(Tableinfo.TableName & " table does not exist or has no fields.")
            Else
                If isParentACTEntity(Tableinfo.TableName) Then
                    SelectString = " * "

                Else


                    For Each dr As DataRow In dtFieldsType.Rows
                        Dim strFieldName As String = """" & dr.Item("FUNCTIONCOLUMN").ToString & """"
                        If dr.Item("FUNCTIONCOLUMN").ToString.ToUpper = Tableinfo.TableName.ToUpper & "ID" Then
                            SelectString += IIf(SelectString = String.Empty, " """, ", """) & Tableinfo.TableName & """." & strFieldName
                        ElseIf dr.Item("FUNCTIONCOLUMN").ToString.ToUpper = "EDIT_DATE" Then
                            SelectString += IIf(SelectString = String.Empty, " """, ", """) & Tableinfo.TableName & """." & strFieldName
                        ElseIf Tableinfo.TableNameParent = String.Empty Or isParentACTEntity(Tableinfo.TableNameParent) Then
                            SelectString += IIf(SelectString = String.Empty, " """, ", """) & Tableinfo.TableName & """." & strFieldName
                        ElseIf dr.Item("FUNCTIONCOLUMN").ToString.ToUpper = "ParentEntityID".ToUpper Then
                            SelectString += IIf(SelectString = String.Empty, " ", ", ") & " CAST(""" & Tableinfo.TableName & """." & strFieldName & "  as uniqueidentifier) as ParentEntityID "
                        Else
                            SelectString += IIf(SelectString = String.Empty, " """, ", """) & Tableinfo.TableName & """." & strFieldName
                        End If
                    Next
                End If


                Dim Filter As String = String.Empty
                If Tableinfo.TableNameParent = String.Empty Then
                    If Not Tableinfo.FilterString = String.Empty Then
                        Filter = " WHERE " & Tableinfo.FilterString
                    End If


                    ' Replacing " * " here turns an entity table's starting value into an explicit
                    ' quoted column list, filtered by AddFieldinSQLSelect and the key-ID rule.
                    If SelectString = " * " Then SelectString = getAllFieldsForTable(Tableinfo.TableName.ToUpper, CurrentConnectionString)
                    strSQL = "SELECT      " & SelectString & " FROM  " & """" & Tableinfo.TableName & """" & IIf(Tableinfo.AliasName = String.Empty, String.Empty, " AS " & Tableinfo.AliasName & " ") & Filter
                    If SchemaOnly Then
                        Return GetDataTableSchemaOnly(CurrentConnectionString, strSQL, IIf(Tableinfo.AliasName = String.Empty, Tableinfo.TableName, Tableinfo.AliasName))
                    Else
                        Return GetDataTable(CurrentConnectionString, strSQL, IIf(Tableinfo.AliasName = String.Empty, Tableinfo.TableName, Tableinfo.AliasName))
                    End If
                Else
                    If Not Tableinfo.FilterString = String.Empty Then
                        Filter = " AND " & Tableinfo.FilterString
                    End If
                    If isParentACTEntity(Tableinfo.TableName) Then
                        SelectString += ", " & Tableinfo.TableName & "_" & Tableinfo.TableNameParent & "." & Tableinfo.TableNameParent & "ID"

                        strSQL = "SELECT     * " & _
                                " FROM         """ & Tableinfo.TableName & """" & IIf(Tableinfo.AliasName = String.Empty, String.Empty, " AS " & Tableinfo.AliasName & " ") & _
                                " JOIN        " & _
                                Tableinfo.TableName & "_" & Tableinfo.TableNameParent & _
                                " ON " & Tableinfo.TableName & "." & Tableinfo.TableName & "ID = " & Tableinfo.TableName & "_" & Tableinfo.TableNameParent & "." & Tableinfo.TableName & "ID"
                        If SchemaOnly Then
                            Return GetDataTableSchemaOnly(CurrentConnectionString, strSQL, IIf(Tableinfo.AliasName = String.Empty, Tableinfo.TableName, Tableinfo.AliasName))
                        Else
                            Return GetDataTable(CurrentConnectionString, strSQL, IIf(Tableinfo.AliasName = String.Empty, Tableinfo.TableName, Tableinfo.AliasName))
                        End If
                    ElseIf isParentACTEntity(Tableinfo.TableNameParent) Then
                        SelectString += ", " & Tableinfo.TableNameParent & "_" & Tableinfo.TableName & "." & Tableinfo.TableNameParent & "ID as " & Tableinfo.TableNameParent & "ID"
                        strSQL = "SELECT      " & SelectString & _
                        " FROM         " & """" & Tableinfo.TableName & """" & IIf(Tableinfo.AliasName = String.Empty, String.Empty, " AS " & Tableinfo.AliasName & " ") & ", " & Tableinfo.TableNameParent & "_" & Tableinfo.TableName & _
                        " WHERE        " & IIf(Tableinfo.AliasName = String.Empty, Tableinfo.TableName, Tableinfo.AliasName) & "." & Tableinfo.TableName & "ID = " & Tableinfo.TableNameParent & "_" & Tableinfo.TableName & "." & Tableinfo.TableName & "ID " & Filter
                        If SchemaOnly Then
                            Return GetDataTableSchemaOnly(CurrentConnectionString, strSQL, IIf(Tableinfo.AliasName = String.Empty, Tableinfo.TableName, Tableinfo.AliasName))
                        Else
                            Return GetDataTable(CurrentConnectionString, strSQL, IIf(Tableinfo.AliasName = String.Empty, Tableinfo.TableName, Tableinfo.AliasName))
                        End If
                    Else

                        If Tableinfo.TableName = "ACTIVITY" Then

                            SelectString += ", CAST(GALLANEX_RELATION.ParentEntityID  as uniqueidentifier) as ParentEntityID"
                            strSQL = "SELECT      " & SelectString & " FROM        GALLANEX_RELATION, ACTIVITY WHERE       GALLANEX_RELATION.ChildEntityID = ACTIVITY.ACTIVITYID AND (GALLANEX_RELATION.ParentEntityName = '" & Tableinfo.TableNameParent.Replace("'", "''") & "')" & Filter
                            If SchemaOnly Then
                                Return GetDataTableSchemaOnly(CurrentConnectionString, strSQL, IIf(Tableinfo.AliasName = String.Empty, Tableinfo.TableName, Tableinfo.AliasName))
                            Else
                                Return GetDataTable(CurrentConnectionString, strSQL, IIf(Tableinfo.AliasName = String.Empty, Tableinfo.TableName, Tableinfo.AliasName))
                            End If
                        Else
                            strSQL = "SELECT      " & SelectString & " FROM         " & """" & Tableinfo.TableName & """" & IIf(Tableinfo.AliasName = String.Empty, String.Empty, " AS " & Tableinfo.AliasName & " ") & ", " & Tableinfo.TableNameParent & " WHERE        " & " ([" & Tableinfo.TableName & "].[ParentEntityID] <> '') AND " & "[" & Tableinfo.TableName & "].ParentEntityID = [" & Tableinfo.TableNameParent & "]." & Tableinfo.TableNameParent & "ID" & Filter

                            If SchemaOnly Then
                                Return GetDataTableSchemaOnly(CurrentConnectionString, strSQL, IIf(Tableinfo.AliasName = String.Empty, Tableinfo.TableName, Tableinfo.AliasName))
                            Else
                                Return GetDataTable(CurrentConnectionString, strSQL, IIf(Tableinfo.AliasName = String.Empty, Tableinfo.TableName, Tableinfo.AliasName))
                            End If
                        End If

                    End If
                End If
            End If
        Catch OLEException As OleDbException
            Dim errDialog As New Global.Gallanex.Common.Utilities.frmErrorACTOLEDB(OLEException, strSQL, CurrentDatabase)
            CType(errDialog, Form).TopLevel = True
            If CType(errDialog, Form).ShowDialog() = DialogResult.Yes Then
                Email.SendEmailviaOutLookSQL(OLEException, strSQL)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns every ACT_COLUMNS row for a table, ordered by DISPLAYNAME. Unlike the two lookups
    ''' below, an OleDb error yields Nothing instead of an empty table, so callers must test for
    ''' Nothing before reading Rows.
    ''' </summary>
    Public Shared Function GetACTDataFields(ByVal CurrentConnectionString As String, ByVal TableName As String, ByVal CurrentDatabase As String) As DataTable
        Dim strSQL As String = String.Empty

        Try
            strSQL = "SELECT  ACTDATATYPE, DISPLAYNAME, FUNCTIONCOLUMN, PHYDATATYPE, PROVIDER_VIEWNAME" & _
                " FROM      ACT_COLUMNS WHERE     (PROVIDER_VIEWNAME = '" & TableName.ToUpper.Replace("'", "''") & "') ORDER BY DISPLAYNAME "
            Return GetDataTable(CurrentConnectionString, strSQL, "ACT_COLUMNS")

        Catch OLEException As OleDbException
            Dim errDialog As New Global.Gallanex.Common.Utilities.frmErrorACTOLEDB(OLEException, strSQL, CurrentDatabase)
            If CType(errDialog, Form).ShowDialog() = DialogResult.Yes Then
                Email.SendEmailviaOutLookSQL(OLEException, strSQL)
            End If
            Return Nothing
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Looks up one field's metadata row by its DISPLAYNAME within the table, returning a table
    ''' named after TableName. After an OleDb error an empty table of that name comes back, so zero
    ''' rows means either no such field or a failed query.
    ''' </summary>
    Public Shared Function GetACTDataFieldByDisplayName(ByVal CurrentConnectionString As String, ByVal TableName As String, ByVal Fieldname As String, ByVal CurrentDatabase As String) As DataTable
        Dim strSQL As String = String.Empty
        Try
            strSQL = "SELECT  ACTDATATYPE, DISPLAYNAME, FUNCTIONCOLUMN, PHYDATATYPE, PROVIDER_VIEWNAME" & _
                " FROM      ACT_COLUMNS WHERE " & _
                "    (PROVIDER_VIEWNAME = '" & TableName.ToUpper.Replace("'", "''") & "')" & _
                " AND " & _
                " (DISPLAYNAME = '" & Fieldname.Replace("'", "''") & "') ORDER BY DISPLAYNAME "
            Return GetDataTable(CurrentConnectionString, strSQL, TableName)
        Catch OLEException As OleDbException
            Dim errDialog As New Global.Gallanex.Common.Utilities.frmErrorACTOLEDB(OLEException, strSQL, CurrentDatabase)
            If CType(errDialog, Form).ShowDialog() = DialogResult.Yes Then
                Email.SendEmailviaOutLookSQL(OLEException, strSQL)
            End If
            Return New DataTable(TableName)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Does the same lookup by FUNCTIONCOLUMN, the name used in SQL. TableName is uppercased, but
    ''' Fieldname is compared exactly as passed, so case matching depends on the database's
    ''' collation.
    ''' </summary>
    Public Shared Function GetACTDataFieldByFunctionColumn(ByVal CurrentConnectionString As String, ByVal TableName As String, ByVal Fieldname As String, ByVal CurrentDatabase As String) As DataTable
        Dim strSQL As String = String.Empty
        Try
            strSQL = "SELECT  ACTDATATYPE, DISPLAYNAME, FUNCTIONCOLUMN, PHYDATATYPE, PROVIDER_VIEWNAME" & _
                " FROM      ACT_COLUMNS WHERE " & _
                "    (PROVIDER_VIEWNAME = '" & TableName.ToUpper.Replace("'", "''") & "')" & _
                " AND " & _
                " (FUNCTIONCOLUMN = '" & Fieldname.Replace("'", "''") & "') ORDER BY DISPLAYNAME "
            Return GetDataTable(CurrentConnectionString, strSQL, TableName)
        Catch OLEException As OleDbException
            Dim errDialog As New Global.Gallanex.Common.Utilities.frmErrorACTOLEDB(OLEException, strSQL, CurrentDatabase)
            If CType(errDialog, Form).ShowDialog() = DialogResult.Yes Then
                Email.SendEmailviaOutLookSQL(OLEException, strSQL)
            End If
            Return New DataTable(TableName)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' These are the five entity tables, matched case-insensitively: COMPANY, CONTACT, GROUP,
    ''' MY_RECORD and OPPORTUNITY. This test decides both the column list and the join shape in
    ''' GetDataTableFromTableInfo.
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
    ''' Checks ACT_TABLES for a row whose PROVIDER_VIEWNAME equals the uppercased name. After an
    ''' OleDb error and its dialog, the function ends without a Return statement, so the caller gets
    ''' False.
    ''' </summary>
    Public Shared Function TableExistsInDatabase(ByVal CurrentConnectionString As String, ByVal TableName As String, ByVal CurrentDatabase As String) As Boolean
        Dim strSQL As String = String.Empty

        Try
            strSQL = "SELECT  DISPLAYNAME, PROVIDER_VIEWNAME" & _
                " FROM      ACT_TABLES WHERE     (PROVIDER_VIEWNAME = '" & TableName.ToUpper.Replace("'", "''") & "') ORDER BY DISPLAYNAME "
            Dim dtFieldsType As New DataTable
            ' The result table is named after TableName only to label it. Only its row count is
            ' read.
            dtFieldsType = GetDataTable(CurrentConnectionString, strSQL, TableName)
            If dtFieldsType.Rows.Count > 0 Then
                Return True
            Else
                Return False
            End If
        Catch OLEException As OleDbException
            Dim errDialog As New Global.Gallanex.Common.Utilities.frmErrorACTOLEDB(OLEException, strSQL, CurrentDatabase)
            If CType(errDialog, Form).ShowDialog() = DialogResult.Yes Then
                Email.SendEmailviaOutLookSQL(OLEException, strSQL)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function


End Class
