' Builds the DataTables and DataSets that reports bind to, running OLE DB queries and turning
' report metadata into SQL. A report's table list is a delimited string. GetDataSet splits it and
' builds each table through the TableInfoClass overload of GetDataTable, which reads field lists
' from the ACT_COLUMNS metadata table. GetDataSet then links parent and child tables with
' DataRelations and parent row filters. When a report supplies its own query, or has no table
' list, one query runs instead. Other methods resolve label text and the user's role from
' MY_RECORD, and most OLE DB failures show an error dialog that can email the SQL, then return a
' fallback value instead of throwing.
Imports System.Data
Imports System.Data.OleDb
Imports System.Windows.Forms

Public Class Data
    Enum ANSIMode
        SQL92 = 1
        SQL99 = 2
        SQL2003 = 3
    End Enum

    ''' <summary>
    ''' Role levels that GetSecurityRole maps from the role name stored for the current user. Values
    ''' run 1 to 5 from AllUsers to Administrator, and GetMyRecordRole falls back to Restricted (2)
    ''' when its query fails with an OLE DB error.
    ''' </summary>
    Enum SecurityRoles
        AllUsers = 1
        Restricted = 2
        Standard = 3
        Manager = 4
        Administrator = 5
    End Enum
    ''' <summary>
    ''' Handler for a report calculated field's GetValue event. It reads the current row's Organizer
    ''' and Duration columns and writes the result into e.Value, which is what the report shows; the
    ''' returned object is not that value. For one organizer name the value is Duration times 75, so
    ''' a Duration of 2 gives 150. Every other organizer gets 99. A missing column raises an
    ''' exception that is rethrown.
    ''' </summary>
    Public Shared Function CalculatedField_GetValue(ByVal sender As Object, ByVal e As DevExpress.XtraReports.UI.GetValueEventArgs) As Object
        Try

            Select Case e.Row.item("Organizer").ToString
                Case "Pat Example"
                    e.Value = e.Row("Duration") * 75
                Case Else
                    e.Value = 99
            End Select

        Catch ex As Exception
            Throw ex

        End Try
        Return New Object
    End Function

    ''' <summary>
    ''' Counts the entries in a report's delimited table list by splitting on
    ''' TableInfoClass.delimiterTable. An empty string still splits into one empty entry, so the
    ''' count is 1, not 0.
    ''' </summary>
    Public Shared Function ReportDataSetTableCount(ByVal reportDataSet As String) As Integer
        Try
            Dim tables() As String = reportDataSet.Split(TableInfoClass.delimiterTable)
            Return tables.Length
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Turns the first entry of the delimited table list into either a SELECT statement or a table
    ''' name, chosen by ReturnValue. The loop exits after its first pass, so later entries are never
    ''' parsed. For an entry with Columns "A, B" and TableName "T", "QueryString" yields "Select A,
    ''' B from T " with a trailing space. Any ReturnValue other than the two handled ones returns an
    ''' empty string.
    ''' </summary>
    Public Shared Function ReportDataSetToQuery(ByVal reportDataSet As String, ByVal ReturnValue As String) As String
        Try

            Dim relationMessage As String = String.Empty
            Dim tables() As String = reportDataSet.Split(TableInfoClass.delimiterTable)
            Dim result As String = String.Empty
            Dim vTable As TableInfoClass

            For i As Integer = 0 To tables.Length - 1
                vTable = New TableInfoClass(tables(i))
                Select Case ReturnValue
                    Case "QueryString"
                        result = "Select " & vTable.Columns & " from " & vTable.TableName & " "
                    Case "QueryTableName"
                        result = vTable.TableName
                    Case Else

                End Select
                Exit For
            Next
            Return result

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Returns a DataTable named TableName that has no rows but whose columns mirror the result
    ''' shape of sSelectCommand. The provider's schema table has one row per result column. Each row
    ''' becomes a DataColumn with the reported type, uniqueness, null rule and auto-increment flag,
    ''' so report fields can be bound against the real column types.
    ''' </summary>
    Public Shared Function GetDataTableSchemaOnly(ByVal CurrentConnectionString As String, ByVal sSelectCommand As String, ByVal TableName As String) As DataTable
        Dim oConnection As OleDbConnection = Nothing
        Dim oCommand As OleDbCommand = Nothing
        Dim dataReader As OleDbDataReader = Nothing

        Try
            oConnection = New OleDbConnection
            oCommand = New OleDbCommand

            oConnection.ConnectionString = CurrentConnectionString

            oConnection.Open()

            oCommand.Connection = oConnection
            ' With CommandBehavior.SchemaOnly the reader returns only column metadata, so
            ' GetSchemaTable can be read without the query's rows being transferred.
            oCommand.CommandText = sSelectCommand
            ' Fill in the property and field information
            dataReader = _
             oCommand.ExecuteReader(CommandBehavior.SchemaOnly)
            Dim schemaTable As DataTable = dataReader.GetSchemaTable()

            Dim columns As DataTable = New DataTable(TableName)

            ' Require that the DataTable holds fields of type DataColumn
            Dim fields As List(Of DataColumn) = _
                New List(Of DataColumn)

            ' If the provider returns no schema table, the result is a DataTable with the
            ' requested name but no columns.
            If schemaTable IsNot Nothing Then


                ' Iterate over the SchemaTable rows to create the columns
                For Each row As DataRow In schemaTable.Rows
                    Dim name As String = _
                         Convert.ToString(row("ColumnName"))

                    Dim field As DataColumn = New DataColumn(name, _
                           CType(row("DataType"), Type))

                    ' These casts expect Boolean values in the schema row; a DBNull in any of
                    ' these columns raises InvalidCastException, which is rethrown to the caller.
                    field.Unique = CType(row("IsUnique"), Boolean)
                    field.AllowDBNull = CType(row("AllowDBNull"), Boolean)

                    field.AutoIncrement = _
                         CType(row("IsAutoIncrement"), Boolean)

                    fields.Add(field)

                    ' DataColumnCollection requires unique names, so two result columns with the
                    ' same name make this Add throw.
                    columns.Columns.Add(field)
                Next


            End If

            ' release resources
            dataReader.Close()
            oConnection.Close()


            Return columns
        Catch ex As Exception
            Throw ex
        Finally
            ' Closing an already closed reader or connection has no effect, so the Close calls
            ' above and these can both run on success; on failure only these run.
            If dataReader IsNot Nothing Then dataReader.Close()
            If oConnection IsNot Nothing Then oConnection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Runs sSelectCommand and returns all its rows in a new DataTable named TableName. The
    ''' connection is created closed; DbDataAdapter.Fill opens it for the fill and closes it again,
    ''' so no explicit Open is needed. The command may run up to 300 seconds before timing out.
    ''' Every error, OleDbException included, propagates to the caller, and that is where the
    ''' dialog-and-email handling in this class catches it.
    ''' </summary>
    Public Shared Function GetDataTable(ByVal CurrentConnectionString As String, ByVal sSelectCommand As String, ByVal TableName As String) As DataTable
        Try
            Dim oCommand As OleDbCommand = New OleDbCommand(sSelectCommand, New OleDbConnection(CurrentConnectionString))
            oCommand.CommandTimeout = 300
            Using dataAdapter As OleDbDataAdapter = New OleDbDataAdapter(oCommand)
                Dim myTable As New DataTable(TableName)

                dataAdapter.Fill(myTable)

                ' Assigning to the function name sets the return value; the Using block then
                ' disposes only the adapter.
                GetDataTable = myTable
            End Using
        Catch ex As Exception
            Throw ex
        Finally

        End Try

    End Function

    ''' <summary>
    ''' Produces the text a report label should print. Only an XRLabel with no data bindings is
    ''' resolved here; any other control, or a bound label, gets its own Text back. The label's Name
    ''' chooses the value. Fixed names with numbered variants let one report hold several copies of
    ''' the same field. Any other name beginning with "xrlblMyRecord" is read as a MY_RECORD column
    ''' name.
    ''' </summary>
    Public Shared Function GetMyRecord(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) As String
        Try
            If sender.GetType Is GetType(DevExpress.XtraReports.UI.XRLabel) Then
                If DirectCast(sender, DevExpress.XtraReports.UI.XRLabel).DataBindings.Count = 0 Then
                    Try
                        ''MY_RECORD
                        Select Case DirectCast(sender, DevExpress.XtraReports.UI.XRLabel).Name

                            ' Address and city/state/zip labels ask GetMyRecordValue for keys that
                            ' it assembles from several MY_RECORD columns. sender.report is
                            ' resolved at run time through late binding.
                            Case "xrlblMyRecordAddress", "xrlblMyRecordAddress1", "xrlblMyRecordAddress2", "xrlblMyRecordAddress3", "xrlblMyRecordAddress4", "xrlblMyRecordAddress5"
                                Return GetMyRecordValue(sender.report.CurrentConnectionString, "Address1and2")
                            Case "xrlblMyRecordCityStateZip", "xrlblMyRecordCityStateZip1", "xrlblMyRecordCityStateZip2", "xrlblMyRecordCityStateZip3", "xrlblMyRecordCityStateZip4", "xrlblMyRecordCityStateZip5"
                                Return GetMyRecordValue(sender.report.CurrentConnectionString, "CityStateandZip")
                            Case "xrlblReportQueryString", "xrlblReportQueryString1", "xrlblReportQueryString2", "xrlblReportQueryString3"
                                Dim sQueryString As String = String.Empty
                                ' The report properties are read by casting the label's Report to
                                ' XtraReportACT. On a report of another type the cast fails, the
                                ' failure is logged, and the label prints its Text.
                                sQueryString = DirectCast(DirectCast(sender, DevExpress.XtraReports.UI.XRLabel).Report, Gallanex.ReportDesigner.XtraReportACT).QueryString
                                ' Shows only the criteria after the first "WHERE ", matched
                                ' case-insensitively; 6 is the length of "WHERE ". For "SELECT *
                                ' FROM T WHERE A = 1" the label prints "Report Criteria: A = 1". A
                                ' query with no WHERE prints nothing.
                                If sQueryString.ToUpper.Contains("WHERE ") Then
                                    Return "Report Criteria: " & sQueryString.Substring(sQueryString.ToUpper.IndexOf("WHERE ") + 6)
                                Else
                                    Return String.Empty
                                End If
                            Case "xrlblReportCurrentConnectionString", "xrlblReportCurrentConnectionString1", "xrlblReportCurrentConnectionString2", "xrlblReportCurrentConnectionString3", "xrlblReportCurrentConnectionString4", "xrlblReportCurrentConnectionString5"
                                Return DirectCast(DirectCast(sender, DevExpress.XtraReports.UI.XRLabel).Report, Gallanex.ReportDesigner.XtraReportACT).CurrentConnectionString
                            Case "xrlblReportCurrentDatabase", "xrlblReportCurrentDatabase1", "xrlblReportCurrentDatabase2", "xrlblReportCurrentDatabase3", "xrlblReportCurrentDatabase4", "xrlblReportCurrentDatabase5"
                                Return DirectCast(DirectCast(sender, DevExpress.XtraReports.UI.XRLabel).Report, Gallanex.ReportDesigner.XtraReportACT).CurrentDatabase
                            Case "xrlblReportDisplayName", "xrlblReportDisplayName1", "xrlblReportDisplayName2", "xrlblReportDisplayName3", "xrlblReportDisplayName4", "xrlblReportDisplayName5"
                                Return DirectCast(DirectCast(sender, DevExpress.XtraReports.UI.XRLabel).Report, Gallanex.ReportDesigner.XtraReportACT).DisplayName
                            Case Else
                                ' Cutting off the 13 characters of "xrlblMyRecord" leaves the
                                ' column name. A label named "xrlblMyRecordPHONE" prints
                                ' MY_RECORD's PHONE value, or the text "PHONE" if that column is
                                ' absent.
                                If DirectCast(sender, DevExpress.XtraReports.UI.XRLabel).Name.StartsWith("xrlblMyRecord") Then
                                    Return GetMyRecordValue(sender.report.CurrentConnectionString, DirectCast(sender, DevExpress.XtraReports.UI.XRLabel).Name.ToString.Substring(13))
                                Else
                                    Return sender.text.ToString
                                End If
                        End Select

                    Catch ex As Exception
                        ' Any failure while resolving a value is logged under the name
                        ' GetMyRecord, and the label falls back to its current Text rather than
                        ' stopping the report.
                        Global.Gallanex.Common.Utilities.LogError.Write(ex, "GetMyRecord")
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
    ''' Looks up one value from the first row of MY_RECORD. A real column name returns that column's
    ''' text. When no column of that name exists, the keys "Address1and2" and "CityStateandZip" are
    ''' built from several columns. Every other case, including an empty MY_RECORD result, returns
    ''' FieldName itself, so a label shows its key instead of a blank. The table is queried again on
    ''' every call.
    ''' </summary>
    Public Shared Function GetMyRecordValue(ByVal CurrentConnectionString As String, ByVal FieldName As String) As String
        Try
            Dim DT_MyRecord As DataTable = Nothing
            DT_MyRecord = GetMyRecordAsDataAble(CurrentConnectionString)
            If Not DT_MyRecord Is Nothing Then
                If DT_MyRecord.Rows.Count > 0 Then
                    If Not DT_MyRecord.Columns.Item(FieldName) Is Nothing Then
                        Return DT_MyRecord.Rows(0)(FieldName).ToString
                    Else
                        If FieldName = "Address1and2" Then
                            ' For ADDRESS_1 "12 Main St" and ADDRESS_2 "Suite 4" this returns "12
                            ' Main St Suite 4"; an empty ADDRESS_2 leaves a trailing space.
                            Return DT_MyRecord.Rows(0)("ADDRESS_1").ToString & " " & DT_MyRecord.Rows(0)("ADDRESS_2").ToString
                        End If
                        If FieldName = "CityStateandZip" Then
                            ' ZIP_CODE is preferred, and POSTAL_CODE is used when it is absent.
                            ' With CITY "Springfield", State "IL" and ZIP_CODE "62701" the result
                            ' is "Springfield, IL 62701". If neither column exists, control falls
                            ' through and the key itself is returned.
                            If Not DT_MyRecord.Columns.Item("ZIP_CODE") Is Nothing Then
                                Return DT_MyRecord.Rows(0)("CITY").ToString & ", " & DT_MyRecord.Rows(0)("State").ToString & " " & DT_MyRecord.Rows(0)("ZIP_CODE").ToString
                            ElseIf Not DT_MyRecord.Columns.Item("POSTAL_CODE") Is Nothing Then
                                Return DT_MyRecord.Rows(0)("CITY").ToString & ", " & DT_MyRecord.Rows(0)("State").ToString & " " & DT_MyRecord.Rows(0)("POSTAL_CODE").ToString
                            End If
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
    ''' Reads every column of the MY_RECORD table into a DataTable. On an OleDbException the user
    ''' sees an error dialog with the SQL, and answering Yes passes the error and SQL to the email
    ''' helper. An empty table named "MyRecord" is then returned, which GetMyRecordValue treats as
    ''' having no data. Other exceptions are rethrown.
    ''' </summary>
    Public Shared Function GetMyRecordAsDataAble(ByVal CurrentConnectionString As String) As DataTable
        Dim DT_MyRecord As New DataTable("MyRecord")
        Dim sSQL As String = "SELECT MY_RECORD.* FROM MY_RECORD "
        Dim ExDb As OleDbException
        Try

            DT_MyRecord = Data.GetDataTable(CurrentConnectionString, sSQL, "MyRecord")
            Return DT_MyRecord
        Catch ex As OleDbException
            ExDb = ex
            Dim frmError As New Global.Gallanex.Common.Utilities.frmErrorACTOLEDB(ex, sSQL)
            If frmError.ShowDialog = System.Windows.Forms.DialogResult.Yes Then
                Email.SendEmailviaOutLookSQL(ExDb, sSQL)
            End If
        Catch ex As Exception
            Throw ex
        End Try
        Return DT_MyRecord
    End Function
    ''' <summary>
    ''' Finds the role of the user linked to MY_RECORD by joining its CONTACTID to the USERID of the
    ''' USER table. The table name is double-quoted because USER is an SQL reserved word. The first
    ''' row's ROLE_NAME is mapped by GetSecurityRole. An OLE DB failure shows the dialog and yields
    ''' Restricted. An empty result or an unknown role raises an exception that is rethrown.
    ''' </summary>
    Public Shared Function GetMyRecordRole(ByVal CurrentConnectionString As String) As Data.SecurityRoles
        Dim DT_MyRecord As New DataTable("MyRecord")
        Dim sSQL As String = String.Empty
        Try
            sSQL = "SELECT   ""USER"".ROLE_NAME FROM  MY_RECORD, ""USER"" WHERE (MY_RECORD.CONTACTID = ""USER"".USERID)"
            DT_MyRecord = Data.GetDataTable(CurrentConnectionString, sSQL, "MyRecord")
            Return Data.GetSecurityRole(DT_MyRecord.Rows(0)("ROLE_NAME").ToString.ToUpper)
        Catch ex As OleDbException
            Dim frmError As New Global.Gallanex.Common.Utilities.frmErrorACTOLEDB(ex, sSQL)
            If frmError.ShowDialog = System.Windows.Forms.DialogResult.Yes Then
                Email.SendEmailviaOutLookSQL(ex, sSQL)
            End If
        Catch ex As Exception
            Throw ex
        End Try
        Return Data.SecurityRoles.Restricted
    End Function

    ''' <summary>
    ''' Maps a role name to SecurityRoles by comparing its uppercase form with each member's
    ''' uppercase name, so "manager" and "Manager" both give Manager. "BROWSE" is accepted as a
    ''' second name for AllUsers. Any other text, including an empty string, throws "Unknown user
    ''' security role".
    ''' </summary>
    Public Shared Function GetSecurityRole(ByVal ROLE_NAME As String) As Data.SecurityRoles
        Try
            Select Case ROLE_NAME.ToUpper
                Case Data.SecurityRoles.Restricted.ToString.ToUpper
                    Return Data.SecurityRoles.Restricted
                Case Data.SecurityRoles.AllUsers.ToString.ToUpper, "BROWSE"
                    Return Data.SecurityRoles.AllUsers
                Case Data.SecurityRoles.Standard.ToString.ToUpper
                    Return Data.SecurityRoles.Standard
                Case Data.SecurityRoles.Manager.ToString.ToUpper
                    Return Data.SecurityRoles.Manager
                Case Data.SecurityRoles.Administrator.ToString.ToUpper
                    Return Data.SecurityRoles.Administrator
                Case Else
                    Throw New Exception("Unknown user security role: " & ROLE_NAME)
            End Select
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Builds the DataSet a report binds to, named after CurrentDatabase, or "ACTSQLData" when that
    ''' is empty. It works in one of two modes: a single table from a supplied query, or several
    ''' tables described by the delimited ReportDataSet string and linked by relations. SchemaOnly
    ''' makes every table column-only, with no rows loaded.
    ''' </summary>
    Public Shared Function GetDataSet(ByVal CurrentConnectionString As String, ByVal CurrentDatabase As String, ByVal ReportDataSet As String, ByVal QueryString As String, ByVal QueryTableName As String, ByVal SchemaOnly As Boolean) As DataSet

        Dim drl As DataRelation
        Dim tblData As System.Data.DataTable
        Dim dsData As DataSet
        Try
            If CurrentDatabase = String.Empty Then
                CurrentDatabase = "ACTSQLData"
            End If
            dsData = New System.Data.DataSet(CurrentDatabase)
            ' Single-table mode runs when the caller supplies a query, or when there is no table
            ' list to build from. At most one table, named QueryTableName or "Report", is added,
            ' and the method returns without reading ReportDataSet.
            If QueryString <> String.Empty Or ReportDataSet = String.Empty Then

                Try
                    If QueryTableName = String.Empty Then
                        QueryTableName = "Report"
                    End If
                    If QueryString = String.Empty Then
                        ' Without a query, every field listed for the table in ACT_COLUMNS is
                        ' selected. The brackets around the table name let names containing spaces
                        ' or reserved words through.
                        QueryString = "SELECT " & Data.getAllFieldsForTable(QueryTableName, CurrentConnectionString) & " FROM [" & QueryTableName & "]"
                    End If

                    ' The whole query is uppercased before it runs, including any quoted literal
                    ' values in it.
                    QueryString = QueryString.ToUpper
                    tblData = New System.Data.DataTable
                    If SchemaOnly = True Then
                        tblData = Data.GetDataTableSchemaOnly(CurrentConnectionString, QueryString, QueryTableName)
                    Else
                        tblData = Data.GetDataTable(CurrentConnectionString, QueryString, QueryTableName)
                    End If

                    dsData.Tables.Add(tblData)
                Catch ex As OleDb.OleDbException
                    ' A missing custom table is reported with an informational message box instead
                    ' of the error dialog. In both branches the exception is swallowed and the
                    ' DataSet is returned without the table.
                    If ex.Message.Contains("Invalid table name.") Then

                        Dim strError As String
                        strError = "Cannot run the report at this time."
                        strError &= vbCr & vbCr & "REASON: The custom table '" & QueryTableName & "' could not be found."
                        strError &= vbCr & vbCr & "SOLUTION: Add the '" & QueryTableName & "' template using Impact Suite or Impact Custom Tables Plus"
                        MessageBox.Show(strError, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)

                    Else
                        Dim frmError As New Global.Gallanex.Common.Utilities.frmErrorACTOLEDB(ex, QueryString)
                        If frmError.ShowDialog = System.Windows.Forms.DialogResult.Yes Then
                            Email.SendEmailviaOutLookSQL(ex, QueryString)
                        End If
                    End If
                Catch ex As Exception
                    ' Non-OLE DB failures are logged with the table name and query, then rethrown.
                    Global.Gallanex.Common.Utilities.LogError.Write(ex, QueryTableName & ": " & QueryString)
                    Throw ex
                End Try
                Return dsData
            End If

            Try
                ' Multi-table mode: each delimited entry is parsed into a TableInfoClass, loaded
                ' through the TableInfoClass overload of GetDataTable and added in list order. A
                ' parent must appear earlier in the list than its children, because a relation is
                ' created as soon as its child is added and the parent table is looked up at that
                ' moment.
                Dim tables() As String = ReportDataSet.Split(TableInfoClass.delimiterTable)

                Dim vTable As TableInfoClass
                For TableCount As Integer = 0 To tables.Length - 1
                    vTable = New TableInfoClass(tables(TableCount))

                    Try
                        ' The overload returns Nothing after it has already shown an OLE DB error,
                        ' so that entry is skipped and the loop moves on. Adding a table whose
                        ' name is already in the DataSet throws.
                        Dim tblChild As System.Data.DataTable = Data.GetDataTable(vTable, CurrentConnectionString, SchemaOnly)
                        If Not tblChild Is Nothing Then

                            '-- Add data table to the dataset
                            dsData.Tables.Add(tblChild)
                            ' A relation is created only when the entry names both tables and both
                            ' linking columns.
                            If vTable.TableNameParent <> String.Empty And vTable.RelationColumnParent <> String.Empty And vTable.TableName <> String.Empty And vTable.RelationColumn <> String.Empty Then

                                ' For ACTIVITY under a parent other than the four listed entities,
                                ' the child side links on ParentEntityID. That is the column the
                                ' overload's ACTIVITY query builds from the relation table.
                                If vTable.TableName = "ACTIVITY" Then
                                    Select Case vTable.TableNameParent
                                        Case "CONTACT", "COMPANY", "GROUP", "OPPORTUNITY"
                                        Case Else
                                            vTable.RelationColumn = "ParentEntityID"
                                    End Select
                                End If
                                '-- Set releation only if the table tables exists in the datatset
                                If dsData.Tables.Item(vTable.TableNameParent) Is Nothing Then
                                    ' The child is looked up under AliasName when one is set, and
                                    ' under TableName otherwise; the parent is looked up under
                                    ' TableNameParent.
                                    Throw New Exception("Error setting relation between " & vTable.TableNameParent & " and " & vTable.TableName & vbCr & vbCr & vTable.TableNameParent & " table does not exists in the dataset.")
                                End If
                                If dsData.Tables.Item(IIf(vTable.AliasName = String.Empty, vTable.TableName, vTable.AliasName)) Is Nothing Then
                                    Throw New Exception("Error setting relation between " & vTable.TableNameParent & " and " & vTable.TableName & vbCr & vbCr & vTable.TableNameParent & " table does not exists in the dataset.")
                                End If
                                '-- end

                                '-- Set releation only if the table tables has the Relation field
                                If dsData.Tables.Item(vTable.TableNameParent).Columns(vTable.RelationColumnParent) Is Nothing Then
                                    Throw New Exception("Error setting relation between " & vTable.TableNameParent & " and " & vTable.TableName & vbCr & vbCr & "Parent table does not contain a field named: " & vTable.RelationColumnParent & ". Please install the Impact Table designer.")
                                End If
                                ' After the column checks, the relation is added under the child's
                                ' alias or table name, from the parent's RelationColumnParent to
                                ' the child's RelationColumn. createConstraints is False, so child
                                ' rows with no matching parent do not make the add fail.
                                If dsData.Tables.Item(IIf(vTable.AliasName = String.Empty, vTable.TableName, vTable.AliasName)).Columns(vTable.RelationColumn) Is Nothing Then
                                    Throw New Exception("Error setting relation between " & vTable.TableNameParent & " and " & IIf(vTable.AliasName = String.Empty, vTable.TableName, vTable.AliasName) & vbCr & vbCr & "Child table does not contain a field named: " & vTable.RelationColumn & ". Please install the Impact Table designer..")
                                End If
                                '-- end
                                drl = dsData.Relations.Add(IIf(vTable.AliasName = String.Empty, vTable.TableName, vTable.AliasName), dsData.Tables.Item(vTable.TableNameParent).Columns.Item(vTable.RelationColumnParent), dsData.Tables.Item(IIf(vTable.AliasName = String.Empty, vTable.TableName, vTable.AliasName)).Columns(vTable.RelationColumn), False)
                                '-- Apply relation filter on Parent table
                                '-- This filter works with RowFilter of the DataView or BindinSource to display the requested records

                                Try
                                    ' Orphan filtering sets the parent's DefaultView.RowFilter to
                                    ' count related child rows through Child(relation
                                    ' name).EDIT_DATE, so the child table needs an EDIT_DATE
                                    ' column. When several children filter the same parent, their
                                    ' conditions are joined with OR. Children A and B that both
                                    ' exclude orphans give "COUNT(Child(A).EDIT_DATE) > 0 OR
                                    ' COUNT(Child(B).EDIT_DATE) > 0", which keeps parents that
                                    ' have rows in either child.
                                    Select Case vTable.RelationParentFilter
                                        Case TableInfoClass.RelationParentFilterEnum.IncludeOrphans
                                            'no filtering required - Default
                                        Case TableInfoClass.RelationParentFilterEnum.ExcludeOrphans
                                            ' displays only the parent records that have related child records.
                                            If dsData.Tables(vTable.TableNameParent).DefaultView.RowFilter = String.Empty Then
                                                dsData.Tables(vTable.TableNameParent).DefaultView.RowFilter = "COUNT(Child(" & IIf(vTable.AliasName = String.Empty, vTable.TableName, vTable.AliasName) & ").EDIT_DATE) > 0"
                                            Else
                                                dsData.Tables(vTable.TableNameParent).DefaultView.RowFilter &= " OR COUNT(Child(" & IIf(vTable.AliasName = String.Empty, vTable.TableName, vTable.AliasName) & ").EDIT_DATE) > 0"
                                            End If
                                        Case TableInfoClass.RelationParentFilterEnum.RestrictToOrphans
                                            ' displays only the parent records that DON'T have related child records.
                                            If dsData.Tables(vTable.TableNameParent).DefaultView.RowFilter = String.Empty Then
                                                dsData.Tables(vTable.TableNameParent).DefaultView.RowFilter = "COUNT(Child(" & IIf(vTable.AliasName = String.Empty, vTable.TableName, vTable.AliasName) & ").EDIT_DATE) = 0"
                                            Else
                                                dsData.Tables(vTable.TableNameParent).DefaultView.RowFilter &= " OR COUNT(Child(" & IIf(vTable.AliasName = String.Empty, vTable.TableName, vTable.AliasName) & ").EDIT_DATE) = 0"
                                            End If
                                    End Select
                                Catch ex As Exception
                                    Throw ex
                                End Try
                                '-- end

                            End If
                        End If
                    Catch ex As OleDbException
                        ' An OLE DB failure for one entry shows the dialog with that entry's
                        ' QueryString, and the loop continues with the next entry. The DataSet can
                        ' therefore come back with fewer tables than were listed.
                        Dim frmError As New Global.Gallanex.Common.Utilities.frmErrorACTOLEDB(ex, vTable.QueryString)
                        If frmError.ShowDialog = System.Windows.Forms.DialogResult.Yes Then
                            Email.SendEmailviaOutLookSQL(ex, vTable.QueryString)
                        End If

                    Catch ex As Exception
                        Throw ex
                    End Try
                Next
            Catch ex As Exception
                Throw ex
            End Try

            Return dsData

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Builds the SELECT column list for a table from its ACT_COLUMNS rows, matched on the
    ''' uppercased view name. Each field is written as "Table"."FUNCTIONCOLUMN", items are joined
    ''' with ", ", and the list starts with a space. For table Widget with fields WIDGETID and NAME
    ''' this gives  "Widget"."WIDGETID", "Widget"."NAME", in DISPLAYNAME order. No metadata rows
    ''' throws. " * " is returned only when every row was skipped.
    ''' </summary>
    Public Shared Function getAllFieldsForTable(ByVal TableName As String, ByVal CurrentConnectionString As String) As String
        Dim strSelectFields As String
        Try
            strSelectFields = String.Empty
            Dim dtDataFields As New DataTable("ACT_COLUMNS")
            Dim sSQL As String
            sSQL = String.Empty
            sSQL = "SELECT  ACTDATATYPE, DISPLAYNAME, FUNCTIONCOLUMN, PHYDATATYPE, PROVIDER_VIEWNAME FROM      ACT_COLUMNS " & _
                  "WHERE     (PROVIDER_VIEWNAME = '" & TableName.ToUpper.Replace("'", "''") & "') ORDER BY DISPLAYNAME "
            dtDataFields = Data.GetDataTable(CurrentConnectionString, sSQL, "ACT_COLUMNS")

            If dtDataFields.Rows.Count = 0 Then
                Throw New Exception(TableName & " table does not exist or has no fields.")
            End If
            For Each drDataFields As DataRow In dtDataFields.Rows
                Dim UseField As Boolean = True

                ' A KEYID field is kept only when its DISPLAYNAME equals its FUNCTIONCOLUMN,
                ' ignoring case; other key fields are left out.
                If drDataFields.Item("ACTDATATYPE").ToString.ToUpper = "KEYID" Then
                    If drDataFields.Item("DISPLAYNAME").ToString.ToUpper <> drDataFields.Item("FUNCTIONCOLUMN").ToString.ToUpper Then
                        UseField = False
                    End If
                End If
                If UseField Then
                    Dim currentFieldname As String = """" & drDataFields.Item("FUNCTIONCOLUMN").ToString & """"
                    ' The ID, EDIT_DATE and general branches write the same quoted text. Only
                    ' ParentEntityID differs: it is cast to uniqueidentifier and aliased back to
                    ' ParentEntityID, so the column keeps that name.
                    If drDataFields.Item("FUNCTIONCOLUMN").ToString.ToUpper = TableName.ToUpper & "ID" Then
                        strSelectFields &= IIf(strSelectFields = String.Empty, " """, ", """) & TableName & """." & currentFieldname
                    ElseIf drDataFields.Item("FUNCTIONCOLUMN").ToString.ToUpper = "EDIT_DATE" Then
                        strSelectFields &= IIf(strSelectFields = String.Empty, " """, ", """) & TableName & """." & currentFieldname
                    ElseIf drDataFields.Item("FUNCTIONCOLUMN").ToString.ToUpper = "ParentEntityID".ToUpper Then
                        strSelectFields &= IIf(strSelectFields = String.Empty, " ", ", ") & " CAST(""" & TableName & """." & currentFieldname & "  as uniqueidentifier) as ParentEntityID "
                    Else
                        strSelectFields &= IIf(strSelectFields = String.Empty, " """, ", """) & TableName & """." & currentFieldname
                    End If
                End If
            Next


            If strSelectFields = String.Empty Then
                Return " * "
            Else
                Return strSelectFields
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Builds and runs the query for one entry of a report's table list, choosing the SQL shape
    ''' from how the table relates to its parent. Core entities (see isParentACTEntity) are read
    ''' with *. Other tables get an explicit field list from ACT_COLUMNS. Parent links come from a
    ''' Parent_Table link table for core parents, from the relation table for ACTIVITY under other
    ''' parents, and from the child's ParentEntityID otherwise. The result is named after AliasName
    ''' when set.
    ''' </summary>
    Public Shared Function GetDataTable(ByVal Tableinfo As TableInfoClass, ByVal CurrentConnectionString As String, ByVal SchemaOnly As String) As DataTable

        Dim strSQL As String = String.Empty
        Try
            Dim strSelectFields As String
            strSelectFields = String.Empty
            ' An entry's own connection string replaces the caller's, except when it is the marker
            ' value "ACTLOGON", which keeps the connection passed in.
            If Tableinfo.ConnectionString <> "ACTLOGON" Then
                CurrentConnectionString = Tableinfo.ConnectionString
            End If
            Dim dtDataFields As New DataTable("ACT_COLUMNS")

            strSQL = "SELECT  ACTDATATYPE, DISPLAYNAME, FUNCTIONCOLUMN, PHYDATATYPE, PROVIDER_VIEWNAME FROM      ACT_COLUMNS " & _
                  "WHERE     (PROVIDER_VIEWNAME = '" & Tableinfo.TableName.ToUpper.Replace("'", "''") & "') ORDER BY DISPLAYNAME "
            dtDataFields = Data.GetDataTable(CurrentConnectionString, strSQL, "ACT_COLUMNS")

            ' The metadata query runs before any branch, so an unknown table fails here even when
            ' it is a core entity that is later selected with *.
            If dtDataFields.Rows.Count = 0 Then
                Throw New Exception(Tableinfo.TableName & " table does not exist or has no fields.")
            End If
            If Data.isParentACTEntity(Tableinfo.TableName) Then
                strSelectFields = " * "
            Else

                For Each drDataFields As DataRow In dtDataFields.Rows

                    Dim currentFieldname As String = """" & drDataFields.Item("FUNCTIONCOLUMN").ToString & """"

                    If drDataFields.Item("FUNCTIONCOLUMN").ToString.ToUpper = Tableinfo.TableName.ToUpper & "ID" Then
                        strSelectFields &= IIf(strSelectFields = String.Empty, " """, ", """) & Tableinfo.TableName & """." & currentFieldname

                    ElseIf drDataFields.Item("FUNCTIONCOLUMN").ToString.ToUpper = "EDIT_DATE" Then
                        strSelectFields &= IIf(strSelectFields = String.Empty, " """, ", """) & Tableinfo.TableName & """." & currentFieldname

                    ElseIf Tableinfo.TableNameParent = String.Empty Or Data.isParentACTEntity(Tableinfo.TableNameParent) Then
                        strSelectFields &= IIf(strSelectFields = String.Empty, " """, ", """) & Tableinfo.TableName & """." & currentFieldname
                    ElseIf drDataFields.Item("FUNCTIONCOLUMN").ToString.ToUpper = "ParentEntityID".ToUpper Then
                        strSelectFields &= IIf(strSelectFields = String.Empty, " ", ", ") & " CAST(""" & Tableinfo.TableName & """." & currentFieldname & "  as uniqueidentifier) as ParentEntityID "
                    Else
                        strSelectFields &= IIf(strSelectFields = String.Empty, " """, ", """) & Tableinfo.TableName & """." & currentFieldname

                    End If
                Next
            End If

            Dim strFilter As String
            strFilter = String.Empty
            ' With no parent, FilterString becomes the WHERE clause, and a core entity's * is
            ' expanded through getAllFieldsForTable so its fields are named. For table T, alias A
            ' and filter X = 1 the query ends FROM "T" AS A  WHERE X = 1.
            If Tableinfo.TableNameParent = String.Empty Then
                If Tableinfo.FilterString <> String.Empty Then
                    strFilter = " WHERE " & Tableinfo.FilterString
                End If
                If strSelectFields = " * " Then
                    strSelectFields = Data.getAllFieldsForTable(Tableinfo.TableName.ToUpper, CurrentConnectionString)
                End If
                strSQL = "SELECT      " & strSelectFields & " FROM  " & """" & Tableinfo.TableName & """" & IIf(Tableinfo.AliasName = String.Empty, String.Empty, " AS " & Tableinfo.AliasName & " ") & strFilter
                If SchemaOnly Then
                    Return Data.GetDataTableSchemaOnly(CurrentConnectionString, strSQL, IIf(Tableinfo.AliasName = String.Empty, Tableinfo.TableName, Tableinfo.AliasName))
                Else
                    Return Data.GetDataTable(CurrentConnectionString, strSQL, IIf(Tableinfo.AliasName = String.Empty, Tableinfo.TableName, Tableinfo.AliasName))
                End If
            Else
                If Tableinfo.FilterString <> String.Empty Then
                    strFilter = " AND " & Tableinfo.FilterString
                End If
                ' A core entity under a parent is read whole, joined on its ID to the link table
                ' named Table_Parent. For CONTACT under GROUP the join is CONTACT_GROUP ON
                ' CONTACT.CONTACTID = CONTACT_GROUP.CONTACTID.
                If Data.isParentACTEntity(Tableinfo.TableName) = True Then
                    strSelectFields &= ", " & Tableinfo.TableName & "_" & Tableinfo.TableNameParent & "." & Tableinfo.TableNameParent & "ID"

                    strSQL = "SELECT     *  FROM         " & """" & Tableinfo.TableName & """" & IIf(Tableinfo.AliasName = String.Empty, String.Empty, " AS " & Tableinfo.AliasName & " ") & " JOIN        " _
                    & Tableinfo.TableName & "_" & Tableinfo.TableNameParent & " ON " & Tableinfo.TableName & "." & Tableinfo.TableName & "ID = " _
                    & Tableinfo.TableName & "_" & Tableinfo.TableNameParent & "." & Tableinfo.TableName & "ID"

                    If SchemaOnly Then
                        Return Data.GetDataTableSchemaOnly(CurrentConnectionString, strSQL, IIf(Tableinfo.AliasName = String.Empty, Tableinfo.TableName, Tableinfo.AliasName))
                    Else
                        Return Data.GetDataTable(CurrentConnectionString, strSQL, IIf(Tableinfo.AliasName = String.Empty, Tableinfo.TableName, Tableinfo.AliasName))
                    End If
                Else
                    ' A non-core table under a core parent is joined to the link table named
                    ' Parent_Table, and the parent's ID from that table is added as a column for
                    ' the relation to match on. For NOTE under CONTACT this adds
                    ' CONTACT_NOTE.CONTACTID as CONTACTID and requires NOTE.NOTEID =
                    ' CONTACT_NOTE.NOTEID. FilterString, if any, follows as an AND condition.
                    If Data.isParentACTEntity(Tableinfo.TableNameParent) = True Then
                        ' PRODUCT_SERVICE drops its underscore in the link table name and the ID
                        ' name. Under OPPORTUNITY the link table is OPPORTUNITY_PRODUCTSERVICE and
                        ' the key is PRODUCTSERVICEID.
                        If Tableinfo.TableName = "PRODUCT_SERVICE" Then
                            strSelectFields &= ", " & Tableinfo.TableNameParent & "_" & Tableinfo.TableName.Replace("_", "") & "." & Tableinfo.TableNameParent & "ID as " & Tableinfo.TableNameParent & "ID"

                            strSQL = "SELECT      " & strSelectFields & " FROM         " & """" & Tableinfo.TableName & """" _
                            & IIf(Tableinfo.AliasName = String.Empty, String.Empty, " AS " & Tableinfo.AliasName & " ") & ", " _
                            & Tableinfo.TableNameParent & "_" & Tableinfo.TableName.Replace("_", "") _
                            & " WHERE        " & IIf(Tableinfo.AliasName = String.Empty, Tableinfo.TableName, Tableinfo.AliasName) & "." & Tableinfo.TableName.Replace("_", "") & "ID = " & Tableinfo.TableNameParent & "_" & Tableinfo.TableName.Replace("_", "") & "." & Tableinfo.TableName.Replace("_", "") & "ID " & strFilter

                        Else
                            strSelectFields &= ", " & Tableinfo.TableNameParent & "_" & Tableinfo.TableName & "." & Tableinfo.TableNameParent & "ID as " & Tableinfo.TableNameParent & "ID"

                            strSQL = "SELECT      " & strSelectFields & " FROM         " & """" & Tableinfo.TableName & """" _
                            & IIf(Tableinfo.AliasName = String.Empty, String.Empty, " AS " & Tableinfo.AliasName & " ") & ", " _
                            & Tableinfo.TableNameParent & "_" & Tableinfo.TableName _
                            & " WHERE        " & IIf(Tableinfo.AliasName = String.Empty, Tableinfo.TableName, Tableinfo.AliasName) & "." & Tableinfo.TableName & "ID = " & Tableinfo.TableNameParent & "_" & Tableinfo.TableName & "." & Tableinfo.TableName & "ID " & strFilter
                        End If
                        If SchemaOnly Then
                            Return Data.GetDataTableSchemaOnly(CurrentConnectionString, strSQL, IIf(Tableinfo.AliasName = String.Empty, Tableinfo.TableName, Tableinfo.AliasName))
                        Else
                            Return Data.GetDataTable(CurrentConnectionString, strSQL, IIf(Tableinfo.AliasName = String.Empty, Tableinfo.TableName, Tableinfo.AliasName))
                        End If
                    ElseIf Tableinfo.TableName = "ACTIVITY" Then
                        strSelectFields &= ", CAST(GALLANEX_RELATION.ParentEntityID  as uniqueidentifier) as ParentEntityID"
                        strSQL = "SELECT      " & strSelectFields & " FROM        GALLANEX_RELATION, ACTIVITY WHERE       GALLANEX_RELATION.ChildEntityID = ACTIVITY.ACTIVITYID AND (GALLANEX_RELATION.ParentEntityName = '" & Replace(Tableinfo.TableNameParent, "'", "''") & "')" & strFilter
                        If SchemaOnly Then
                            Return Data.GetDataTableSchemaOnly(CurrentConnectionString, strSQL, IIf(Tableinfo.AliasName = String.Empty, Tableinfo.TableName, Tableinfo.AliasName))
                        Else
                            Return Data.GetDataTable(CurrentConnectionString, strSQL, IIf(Tableinfo.AliasName = String.Empty, Tableinfo.TableName, Tableinfo.AliasName))
                        End If

                    Else
                        ' Any other table under a non-core parent is joined on its own
                        ' ParentEntityID equalling the parent's ID column, and rows with an empty
                        ' ParentEntityID are excluded. Under parent PROJECT the condition reads
                        ' ParentEntityID = [PROJECT].PROJECTID.
                        strSQL = "SELECT      " & strSelectFields & " FROM         " & """" & Tableinfo.TableName & """" _
                        & IIf(Tableinfo.AliasName = String.Empty, String.Empty, " AS " & Tableinfo.AliasName & " ") & ", " & Tableinfo.TableNameParent & " WHERE        " _
                        & " ([" & Tableinfo.TableName & "].[ParentEntityID] <> '') AND [" & Tableinfo.TableName & "].ParentEntityID = [" & Tableinfo.TableNameParent & "]." & Tableinfo.TableNameParent & "ID" & strFilter
                        If SchemaOnly Then
                            Return Data.GetDataTableSchemaOnly(CurrentConnectionString, strSQL, IIf(Tableinfo.AliasName = String.Empty, Tableinfo.TableName, Tableinfo.AliasName))
                        Else
                            Return Data.GetDataTable(CurrentConnectionString, strSQL, IIf(Tableinfo.AliasName = String.Empty, Tableinfo.TableName, Tableinfo.AliasName))
                        End If
                    End If
                End If

            End If

        Catch ex As OleDb.OleDbException
            ' After the dialog closes, the method falls through and returns Nothing, which
            ' GetDataSet treats as a table to skip.
            Dim frmError As New Global.Gallanex.Common.Utilities.frmErrorACTOLEDB(ex, strSQL)
            frmError.TopLevel = True
            If frmError.ShowDialog = System.Windows.Forms.DialogResult.Yes Then
                Email.SendEmailviaOutLookSQL(ex, strSQL)
            End If
        Catch ex As Exception
            Throw ex
        End Try

        Return Nothing


    End Function

    ''' <summary>
    ''' Returns the ACT_COLUMNS metadata rows for one view, ordered by DISPLAYNAME. After an OLE DB
    ''' failure it shows the error dialog and returns Nothing.
    ''' </summary>
    Public Shared Function GetACTDataFields(ByVal CurrentConnectionString As String, ByVal TableName As String) As DataTable
        Dim strSQL As String = String.Empty
        Try
            Dim dtDataFields As DataTable
            strSQL = "SELECT  ACTDATATYPE, DISPLAYNAME, FUNCTIONCOLUMN, PHYDATATYPE, PROVIDER_VIEWNAME FROM      ACT_COLUMNS " & _
                  "WHERE     (PROVIDER_VIEWNAME = '" & TableName.ToUpper.Replace("'", "''") & "') ORDER BY DISPLAYNAME "
            dtDataFields = Data.GetDataTable(CurrentConnectionString, strSQL, "ACT_COLUMNS")

            Return dtDataFields
        Catch ex As OleDb.OleDbException
            Dim frmError As New Global.Gallanex.Common.Utilities.frmErrorACTOLEDB(ex, strSQL)
            If frmError.ShowDialog = System.Windows.Forms.DialogResult.Yes Then
                Email.SendEmailviaOutLookSQL(ex, strSQL)
            End If
        Catch ex As Exception
            Throw ex
        End Try

        Return Nothing


    End Function
    ''' <summary>
    ''' Looks up the metadata row for one field by its DISPLAYNAME; the result table takes TableName
    ''' as its name. Quotes in both names are doubled before being placed in the SQL literals. An
    ''' OLE DB failure shows the dialog and returns an empty table with that name, so callers can
    ''' test Rows.Count. Other exceptions are rethrown.
    ''' </summary>
    Public Shared Function GetACTDataFieldByDisplayName(ByVal CurrentConnectionString As String, ByVal TableName As String, ByVal Fieldname As String) As DataTable
        Dim strSQL As String = String.Empty
        Try
            Dim dtDataField As DataTable
            strSQL = "SELECT  ACTDATATYPE, DISPLAYNAME, FUNCTIONCOLUMN, PHYDATATYPE, PROVIDER_VIEWNAME FROM      ACT_COLUMNS " & _
                  "WHERE     (PROVIDER_VIEWNAME = '" & TableName.ToUpper.Replace("'", "''") & "') AND " & _
                  " (DISPLAYNAME = '" & Replace(Fieldname, "'", "''") & "') ORDER BY DISPLAYNAME "
            dtDataField = Data.GetDataTable(CurrentConnectionString, strSQL, TableName)

            Return dtDataField
        Catch ex As OleDb.OleDbException
            Dim frmError As New Global.Gallanex.Common.Utilities.frmErrorACTOLEDB(ex, strSQL)
            If frmError.ShowDialog = System.Windows.Forms.DialogResult.Yes Then
                Email.SendEmailviaOutLookSQL(ex, strSQL)
            End If
        Catch ex As Exception
            Throw ex
        End Try

        Return New DataTable(TableName)
    End Function
    ''' <summary>
    ''' Same lookup as GetACTDataFieldByDisplayName, but matched on FUNCTIONCOLUMN, the name written
    ''' into the generated SELECT lists.
    ''' </summary>
    Public Shared Function GetACTDataFieldByFunctionColumn(ByVal CurrentConnectionString As String, ByVal TableName As String, ByVal Fieldname As String) As DataTable
        Dim strSQL As String = String.Empty
        Try
            Dim dtDataField As DataTable
            strSQL = "SELECT  ACTDATATYPE, DISPLAYNAME, FUNCTIONCOLUMN, PHYDATATYPE, PROVIDER_VIEWNAME FROM      ACT_COLUMNS " & _
                  "WHERE     (PROVIDER_VIEWNAME = '" & TableName.ToUpper.Replace("'", "''") & "') AND " & _
                  " (FUNCTIONCOLUMN = '" & Replace(Fieldname, "'", "''") & "') ORDER BY DISPLAYNAME "
            dtDataField = Data.GetDataTable(CurrentConnectionString, strSQL, TableName)

            Return dtDataField
        Catch ex As OleDb.OleDbException
            Dim frmError As New Global.Gallanex.Common.Utilities.frmErrorACTOLEDB(ex, strSQL)
            If frmError.ShowDialog = System.Windows.Forms.DialogResult.Yes Then
                Email.SendEmailviaOutLookSQL(ex, strSQL)
            End If
        Catch ex As Exception
            Throw ex
        End Try

        Return New DataTable(TableName)
    End Function
    ''' <summary>
    ''' Tells whether a table is one of the five core entities, compared case-insensitively. Callers
    ''' use it to pick the SQL shape: a core table is read whole, and its non-core children are
    ''' linked through Parent_Table link tables. An empty string returns False.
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
    ''' Checks the ACT_TABLES catalogue for a view of this name, compared in uppercase. After an OLE
    ''' DB failure and the dialog, control leaves the Try without a Return, so the function yields
    ''' the default False.
    ''' </summary>
    Public Shared Function TableExistsInDatabase(ByVal CurrentConnectionString As String, ByVal TableName As String) As Boolean
        Dim strSQL As String = String.Empty
        Try
            strSQL = "SELECT  DISPLAYNAME, PROVIDER_VIEWNAME FROM      ACT_TABLES " & _
                  "WHERE     (PROVIDER_VIEWNAME = '" & TableName.ToUpper.Replace("'", "''") & "') ORDER BY DISPLAYNAME "
            Dim dtDataField As DataTable = New DataTable
            dtDataField = Data.GetDataTable(CurrentConnectionString, strSQL, TableName)

            If dtDataField.Rows.Count > 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As OleDb.OleDbException
            Dim frmError As New Global.Gallanex.Common.Utilities.frmErrorACTOLEDB(ex, strSQL)
            If frmError.ShowDialog = System.Windows.Forms.DialogResult.Yes Then
                Email.SendEmailviaOutLookSQL(ex, strSQL)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Class
