' Builds SQL text for Act database views and custom sub-entity tables, runs it over OLE DB or
' SqlClient, and returns DataSets, DataTables, scalar values or lists of first-column values.
' Small name and field helpers assemble select lists, FROM joins and WHERE fragments: view and key
' names, field-to-column mappings and the spill-over contact tables. GetDashboardSQLStatement and
' GetEntityDataSet combine those pieces and hand the final text to the getSQLDataSet and
' getSQLDataTable runners. Those runners, and getSQLDataSetWeb, reject every listed data mode
' except ACTOLEDB2 and rewrite bracketed identifiers as double-quoted ones outside string
' literals. They also give each command 600 seconds. AddFieldinSQLSelect is the column filter
' shared by the dashboard select builder and the schema-only table builder, and all members are
' Shared with no state kept between calls.
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports System.Data.OleDb
Imports Gallanex.Common.Utilities
Public Class SQL

    ' Dashboard Custom Entities=========================================================================================

    Public Shared Function GetDashboardSQLExternalSchemaOnly(ByVal ConnectionString As String, ByVal TableName As String, ByVal SQLString As String) As DataTable
        ' Opens a SqlClient connection and returns the table that SqlConnection.GetSchema() yields
        ' when called with no collection name, which lists the connection's metadata collections
        ' rather than the columns of any query. If GetSchema throws, the inner Catch absorbs it
        ' and the Finally closes the connection. The function then ends without a Return, so VB
        ' hands back Nothing. A failure to open the connection is rethrown to the caller instead.
        Try
            Using conn As SqlClient.SqlConnection = New SqlClient.SqlConnection(ConnectionString)
                conn.Open()
                Dim CurrentConnectionString As String = ConnectionString
                Dim da As SqlClient.SqlDataAdapter
                Dim cmd As SqlClient.SqlCommand = conn.CreateCommand()
                cmd.CommandText = SQLString
                da = New SqlClient.SqlDataAdapter(cmd)
                Try
                    Return conn.GetSchema()
                Catch ex As Exception
                    Dim usana As String = ""
                Finally
                    ' Closing here and disposing again at End Using is harmless, because
                    ' SqlConnection.Close may be called more than once.
                    conn.Close()
                End Try
            End Using
        Catch ex As System.Exception
            Throw ex
        Finally

        End Try


    End Function
    ''' <summary>
    ''' Runs SQLString against a SQL Server connection and returns the rows in a DataTable named
    ''' TableName. The table is created before the connection opens, so it exists even when the
    ''' query fails. Errors thrown by Fill are absorbed, and the table comes back with whatever
    ''' columns and rows were loaded before the failure, possibly none. Errors from opening the
    ''' connection are rethrown. From the return value alone, a caller cannot tell an empty result
    ''' from a failed query.
    ''' </summary>
    Public Shared Function GetDashboardSQLExternal(ByVal ConnectionString As String, ByVal TableName As String, ByVal SQLString As String) As DataTable
        Dim returntable As New DataTable(TableName)
        Try
            Using conn As SqlClient.SqlConnection = New SqlClient.SqlConnection(ConnectionString)
                conn.Open()
                Dim CurrentConnectionString As String = ConnectionString
                Dim da As SqlClient.SqlDataAdapter
                Dim cmd As SqlClient.SqlCommand = conn.CreateCommand()
                cmd.CommandText = SQLString
                da = New SqlClient.SqlDataAdapter(cmd)
                Try
                    ' SqlDataAdapter.Fill reuses the connection that is already open and leaves it
                    ' open; the Finally below closes it.
                    da.Fill(returntable)
                Catch ex As Exception
                    Dim usana As String = ""
                Finally
                    conn.Close()
                End Try
            End Using
        Catch ex As System.Exception
            Throw ex
        End Try
        Return returntable

    End Function
    Public Shared Function GetComponentSQLStatement(ByVal HostFramework As Act.Framework.ActFramework, _
                                                                  ByVal HostTableName As Gallanex.Common.Classes.ACTData.ACTTableName, _
                                                                  ByVal JoinTableName As String, _
                                                                  ByVal CurrentDateRange As String, _
                                                                  ByVal FilterString As String, _
                                                                  ByVal QueryString As String, _
                                                                  ByVal RecordManagers As String, _
                                                                  ByVal DateRangeField As String, _
                                                                  ByVal CurrentDateRangeStart As String, _
                                                                  ByVal CurrentDateRangeEnd As String, _
                        ByVal ShowClearedActivities As Boolean) As String
        Return String.Empty
    End Function
    ''' <summary>
    ''' Composes the dashboard SELECT. It starts from either the caller's QueryString or a generated
    ''' column list plus FROM TableName. A WHERE follows, built from the date range, the filter
    ''' text, the record-manager condition and, for ACTIVITY, the uncleared-activity test. The
    ''' pieces are ANDed in that order, and the WHERE keyword is added only when at least one piece
    ''' exists. An empty string comes back both for RecordManagers "No Users Selected" and when any
    ''' step throws (the error is logged), so an empty result means no query should run.
    ''' </summary>
    Public Shared Function GetDashboardSQLStatement(ByVal HostFramework As Act.Framework.ActFramework, _
                                                                  ByVal TableName As String, _
                                                                  ByVal JoinTableName As String, _
                                                                  ByVal CurrentDateRange As String, _
                                                                  ByVal FilterString As String, _
                                                                  ByVal QueryString As String, _
                                                                  ByVal RecordManagers As String, _
                                                                  ByVal DateRangeField As String, _
                                                                  ByVal CurrentDateRangeStart As String, _
                                                                  ByVal CurrentDateRangeEnd As String, _
                        ByVal ShowClearedActivities As Boolean) As String
        Try
            Dim SQLSelect As String = String.Empty

            Dim whereString As String = String.Empty

            Dim SQLstring As String
            Dim WhereFromGroups As String = String.Empty
            Dim SQLOrderbyString As String = String.Empty
            ' A caller-supplied query must contain "SELECT " and "FROM " somewhere, in any case,
            ' and is then used unchanged with no FROM appended. The WHERE built below is
            ' concatenated directly after it, so the query must end at a point where a WHERE
            ' clause may follow.
            If QueryString <> String.Empty Then
                If QueryString.ToUpper.Contains("SELECT ") = False Then Throw New Exception(" Query string needs to contain the 'SELECT' clause.")
                If QueryString.ToUpper.Contains("FROM ") = False Then Throw New Exception(" Query string needs to contain the 'FROM' clause.")
                SQLSelect = QueryString


                WhereFromGroups = ""
            Else
                ' Generated path: GetDashboardSQLFields returns text starting with " SELECT ", and
                ' the FROM names the same table, so column references of the form
                ' [TableName].[...] resolve against it.
                SQLSelect = GetDashboardSQLFields(HostFramework, TableName)

                WhereFromGroups = " FROM " & TableName
            End If
            ' The date-range fragment is requested with TableName in both paths, including the
            ' custom-query path. When it comes back empty, the WHERE is left to the filter,
            ' record-manager and activity tests.
            whereString = Gallanex.Common.Utilities.Dates.GetDateRangeWhereString(TableName, CurrentDateRange, DateRangeField, CurrentDateRangeStart, CurrentDateRangeEnd)

            'following sentences are to do a unique querystring to be used for refresh or export functions
            If FilterString <> String.Empty Then 'creates a filter string in where clause if Filter is different that empty.
                ' Filter text is wrapped in parentheses before joining, so an OR inside it cannot
                ' escape the AND with the date range. For example, date fragment D plus filter
                ' "A=1 OR B=2" becomes "D AND (A=1 OR B=2 )".
                If whereString <> String.Empty Then
                    whereString = whereString & " AND (" & FilterString & " )"
                Else
                    whereString = " (" & FilterString & " )"
                End If
            End If
            ' RecordManagers carries either one of two sentinel labels or ready-made SQL condition
            ' text. "No Users Selected" stops the build and returns an empty string. "All Users"
            ' adds no condition, since an empty Case arm in VB does nothing and does not fall
            ' through. Any other value is ANDed in parentheses as-is.
            If RecordManagers <> String.Empty Then 'creates a record manager clause to filter by orggroup.
                Select Case RecordManagers
                    Case "No Users Selected"
                        Return String.Empty
                    Case "All Users"
                    Case Else
                        If whereString <> String.Empty Then
                            whereString = whereString & " AND (" & RecordManagers & " )"
                        Else
                            whereString = " (" & RecordManagers & " )"
                        End If
                End Select
            End If

            ' Applies only to the exact upper-case table name ACTIVITY. Unless cleared activities
            ' are wanted, rows must have CLEARED = 'No' and a CLEARED_DATES that is NULL or empty;
            ' isnull turns NULL into '' so both count as not cleared.
            If TableName = "ACTIVITY" Then
                If ShowClearedActivities = False Then
                    If whereString <> String.Empty Then
                        whereString &= " AND [ACTIVITY].[CLEARED]='No' AND  isnull( [ACTIVITY].[CLEARED_DATES] ,'')='' "
                    Else
                        whereString = " [ACTIVITY].[CLEARED]='No' AND  isnull( [ACTIVITY].[CLEARED_DATES] ,'')='' "
                    End If
                End If
            End If

            ' WHERE is prefixed once, after all pieces are joined. Example: an empty date
            ' fragment, FilterString "X=1", RecordManagers "All Users", TableName ACTIVITY and
            ' ShowClearedActivities False give " WHERE  (X=1 ) AND [ACTIVITY].[CLEARED]='No' AND
            ' isnull(...)='' ".
            If whereString <> String.Empty Then whereString = " WHERE " & whereString
            Dim groupby As String = ""



            ' Pieces are joined with single spaces, and empty pieces leave double spaces, which
            ' SQL ignores. groupby is always empty here, so the text ends with a trailing space.
            SQLstring = SQLSelect & " " & WhereFromGroups & " " & whereString & " " & groupby

            Return SQLstring
        Catch ex As Exception
            ' Every exception lands here and is turned into the empty-string result below after
            ' logging. That includes the SELECT/FROM checks above and an unknown table reported by
            ' GetDashboardSQLFields.
            LogError.Write(ex, "GetSQLStatement")
        End Try
        Return String.Empty
    End Function
    ''' <summary>
    ''' Builds the generated select list for a dashboard table from the ACT_COLUMNS metadata view.
    ''' It reads one row per column whose PROVIDER_VIEWNAME equals the upper-cased table name,
    ''' through getSQLDataTable in ACTOLEDB2 mode, ordered by DISPLAYNAME. The key column comes
    ''' first, then accepted columns in display-name order, and RECORD_MANAGER is appended last if
    ''' not already present. The method throws when the metadata has no rows, which covers both an
    ''' unknown table and a table with no columns.
    ''' </summary>
    Public Shared Function GetDashboardSQLFields(ByVal HostFramework As Act.Framework.ActFramework, ByVal TableName As String) As String
        Try
            ' Every column uses the alias pattern "<table> <column>", so callers find a field by
            ' prefixing its table name; for example, CONTACT gives [CONTACT].[CONTACTID] as
            ' [CONTACT CONTACTID].
            Dim FieldnameID As String = "[" & TableName & "].[" & TableName & "ID] as [" & TableName & " " & TableName & "ID]"


            Dim SelectFields As String = FieldnameID

            Dim SQLFields As New DataTable("ACT_COLUMNS")
            Dim SQLstring As String = String.Empty
            ' Single quotes in the table name are doubled so the name stays inside the string
            ' literal. The name is upper-cased before matching, so callers may pass it in any
            ' case.
            SQLstring = "SELECT  ACTDATATYPE, DISPLAYNAME, FUNCTIONCOLUMN, PHYDATATYPE, PROVIDER_VIEWNAME" & _
                " FROM      ACT_COLUMNS" & _
                " WHERE     (PROVIDER_VIEWNAME = '" & TableName.ToUpper.Replace("'", "''") & "') ORDER BY DISPLAYNAME "

            ' getSQLDataTable rewrites bracketed identifiers before running; this query has none,
            ' so it runs as written. Database errors are rethrown there and passed on by the Catch
            ' at the end of this method.
            SQLFields = SQL.getSQLDataTable(HostFramework, Gallanex.Common.Utilities.GallanexEnumorators.EntityDataMode.ACTOLEDB2, SQLstring, "ACT_COLUMNS")
            If SQLFields.Rows.Count = 0 Then
                Throw New Exception(TableName & " table does not exist or has no fields.")
            End If
            Dim lAddField As Boolean

            For Each row As DataRow In SQLFields.Rows
                lAddField = True
                ' Key-type columns are kept only when their display name equals their function
                ' column name, compared case-insensitively; every other key column is skipped.
                If row("ACTDATATYPE").ToString.ToUpper = "KEYID" Then
                    If row("DISPLAYNAME").ToString.ToUpper <> row("FUNCTIONCOLUMN").ToString.ToUpper Then
                        lAddField = False
                    End If
                End If
                ' AddFieldinSQLSelect applies the per-table exclusion lists. AndAlso skips that
                ' call, including the contact descriptor lookup, for rows already rejected.
                lAddField = lAddField AndAlso SQL.AddFieldinSQLSelect(HostFramework, TableName, row("FUNCTIONCOLUMN").ToString)
                If lAddField = True Then
                    Dim tempsqlfieldname As String = row("FUNCTIONCOLUMN").ToString
                    If row("FUNCTIONCOLUMN").ToString.ToUpper = TableName.ToUpper & "ID" Then
                        tempsqlfieldname = "[" & TableName & "].[" & tempsqlfieldname & "] as [" & TableName & " " & tempsqlfieldname & "]"

                        SelectFields &= ", " & tempsqlfieldname
                    ElseIf row("FUNCTIONCOLUMN").ToString.ToUpper = "EDIT_DATE" Then
                        tempsqlfieldname = "[" & TableName & "].[" & tempsqlfieldname & "] as [" & TableName & " " & tempsqlfieldname & "]"
                        SelectFields &= ", " & tempsqlfieldname

                    ElseIf row("FUNCTIONCOLUMN").ToString.ToUpper = "ParentEntityID".ToUpper Then
                        SelectFields &= ", CAST([" & TableName & "].[" & tempsqlfieldname & "]  as uniqueidentifier) as ParentEntityID "

                    Else
                        tempsqlfieldname = "[" & TableName & "].[" & tempsqlfieldname & "] as [" & TableName & " " & tempsqlfieldname & "]"

                        SelectFields &= ", " & tempsqlfieldname

                    End If
                End If

            Next
            ' The record manager column is compared case-insensitively against the whole list, so
            ' an entry the loop already produced in another letter case is not added twice.
            Dim RecordManagerfield As String = "[" & TableName.ToUpper & "].[RECORD_MANAGER] as [" & TableName.ToUpper & " RECORD_MANAGER]"
            If SelectFields.ToUpper.Contains(RecordManagerfield.ToUpper) = False Then
                SelectFields &= ", " & RecordManagerfield
            End If
            ' Example: table COMPANY with metadata columns NAME and CITY gives " SELECT
            ' [COMPANY].[COMPANYID] as [COMPANY COMPANYID], [COMPANY].[CITY] as [COMPANY CITY],
            ' [COMPANY].[NAME] as [COMPANY NAME], [COMPANY].[RECORD_MANAGER] as [COMPANY
            ' RECORD_MANAGER]".
            Return " SELECT " & SelectFields
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Returns True for COMPANY, CONTACT, GROUP, MY_RECORD and OPPORTUNITY in any letter case, and
    ''' False for any other name. A Nothing name throws a NullReferenceException at ToUpper, which
    ''' is rethrown.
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
    ''' Returns an empty DataTable named TableName whose columns mirror the result columns of
    ''' sSelectCommand, without fetching rows. The OLE DB reader is opened with
    ''' CommandBehavior.SchemaOnly, and each GetSchemaTable row supplies a column's name, type,
    ''' uniqueness, nullability and auto-increment. Columns rejected by AddFieldinSQLSelect for
    ''' TableName are left out, names pass through ProperCase, and a column whose proper-cased name
    ''' already exists is skipped. The query runs as given, without the bracket rewriting of
    ''' getSQLDataSet, and HostFramework is only passed on to the field filter.
    ''' </summary>
    Public Shared Function GetDashboardTableSchemaOnly(ByVal HostFramework As Act.Framework.ActFramework, ByVal CurrentConnectionString As String, _
                                                ByVal sSelectCommand As String, ByVal TableName As String, ByVal PrefixedTableName As String) As DataTable

        Dim tCommand As OleDbCommand
        Dim tConnection As OleDbConnection
        Dim rtnTable As DataTable

        Try
            tConnection = New OleDbConnection
            tCommand = New OleDbCommand
            tConnection.ConnectionString = CurrentConnectionString
            tConnection.Open()
            tCommand.Connection = tConnection
            tCommand.CommandText = sSelectCommand
            ' Fill the data reader with  the key fields to be imported
            Dim reader As OleDbDataReader = tCommand.ExecuteReader(CommandBehavior.SchemaOnly)
            ' Create a DataTable from the data reader
            Dim schemaTable As DataTable = reader.GetSchemaTable()

            ' Format the table
            rtnTable = New DataTable(TableName)
            ' When the reader reports no schema table, the returned table has no columns.
            If schemaTable Is Nothing = False Then
                For Each drow As DataRow In schemaTable.Rows
                    Dim lAddField As Boolean = True

                    Dim colName As String = Convert.ToString(drow("ColumnName"))
                    ' AddFieldinSQLSelect upper-cases both names itself, so schema column names
                    ' match in any letter case.
                    lAddField = SQL.AddFieldinSQLSelect(HostFramework, TableName, colName)
                    If lAddField = True Then
                        Dim columnName As String = Gallanex.Common.Utilities.Strings.ProperCase(Convert.ToString(drow("ColumnName")))
                        Dim column As DataColumn = New DataColumn(columnName, CType(drow("DataType"), System.Type))
                        ' The DataType, IsUnique, AllowDBNull and IsAutoIncrement schema values
                        ' are cast directly. A schema row holding DBNull in one of them makes
                        ' CType throw, and the whole call fails.
                        column.Unique = CType(drow("IsUnique"), Boolean)
                        column.AllowDBNull = CType(drow("AllowDBNull"), Boolean)
                        column.AutoIncrement = CType(drow("IsAutoIncrement"), Boolean)
                        If rtnTable.Columns.Contains(columnName) = False Then
                            rtnTable.Columns.Add(column)
                        End If

                    End If

                Next
            End If

            reader.Close()
            tConnection.Close()
            Return rtnTable
        Catch ex As Exception
            Throw ex
        Finally
            ' On the normal path this is a second Close, which is harmless; after a failure it is
            ' the only close, and closing the connection also ends the open reader.
            If tConnection IsNot Nothing Then tConnection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Decides whether a column may appear in generated select lists and schema tables. Both names
    ''' are upper-cased, and the result defaults to True through the function-name assignment, so
    ''' each Return False is an exclusion. CONTACT consults the host framework's contact field
    ''' descriptors and rejects names it cannot resolve. OPPORTUNITY rejects ASSOCIATED_WITH, and
    ''' ACTIVITY rejects a fixed list of its columns. Every other table rejects six relation
    ''' columns. Example: ("activity", "tz_bias") gives False, while ("activity", "regarding") gives
    ''' True.
    ''' </summary>
    Public Shared Function AddFieldinSQLSelect(ByVal HostFramework As Act.Framework.ActFramework, ByVal TableName As String, ByVal Fieldname As String) As Boolean
        Try
            TableName = TableName.ToUpper
            Fieldname = Fieldname.ToUpper
            AddFieldinSQLSelect = True
            Dim CEntry As Act.Framework.Contacts.ContactFieldDescriptor
            Select Case TableName

                Case "CONTACT" 'OP_ASSOCIATED_WITH ACTIVITY_NAME 
                    ' With no host framework the contact check is skipped and every CONTACT column
                    ' is accepted; otherwise a Nothing result from the descriptor lookup rejects
                    ' the column.
                    If HostFramework Is Nothing = False Then
                        CEntry = Nothing
                        CEntry = Classes.Contacts.GetContactFieldDescriptorByANY(Fieldname, HostFramework)

                        If CEntry Is Nothing Then
                            Return False
                        End If
                    End If
                Case "OPPORTUNITY"
                    Select Case Fieldname
                        Case "ASSOCIATED_WITH"
                            Return False
                        Case Else
                    End Select
                ' In VB an empty Case arm ends the Select without falling through. Names such as
                ' ALARMED, CLEARED or REGARDING, listed with no body, therefore keep the default
                ' True; only arms containing Return False exclude. Names not listed at all also
                ' keep True.
                Case "ACTIVITY"
                    Select Case Fieldname
                        Case "ACCESSOR_ACTIVITYID"
                            Return False
                        Case "ACCESSORID"
                            Return False
                        Case "ACKNOWLEDGED"
                            Return False
                        Case "ACTIVITYID"
                            Return False
                        Case "ACTIVITYPRIORITYID"
                            Return False
                        Case "ACTIVITYSERIESAPPLIEDID"
                            Return False
                        Case "ACTIVITYTYPEID"
                            Return False
                        Case "ALARMCLEARED_DATES"
                            Return False
                        Case "ALARMED"
                        Case "ALL_DAY_BANNER"
                            Return False
                        Case "BANNER_COLOR"
                            Return False
                        Case "BASE_RECORD"
                            Return False
                        Case "CLEARED"
                        Case "CLEARED_DATES"
                        Case "CREATE_DATE"
                        Case "DELETED"
                            Return False
                        Case "DELETED_DATES"
                            Return False
                        Case "DETAILS"
                        Case "DURATION"
                        Case "EDIT_DATE"
                        Case "END_DATE_TIME"
                        Case "EVENT"
                            Return False
                        Case "EXTERNAL_ID"
                            Return False
                        Case "INVITATION_SENT"
                            Return False
                        Case "IS_ACKNOWLEDGED"
                            Return False
                        Case "IS_ALARMED"
                            Return False
                        Case "IS_ALL_DAY_BANNER"
                            Return False
                        Case "IS_BASE_RECORD"
                            Return False
                        Case "IS_CLEARED"
                        Case "IS_DELETED"
                            Return False
                        Case "IS_EVENT"
                            Return False
                        Case "IS_INVITATION_SENT"
                            Return False
                        Case "IS_PRIVATE"
                        Case "IS_RECURENDLESS"
                            Return False
                        Case "IS_TIMELESS"
                            Return False
                        Case "LAST_EDITED_BY"
                        Case "LEAD_MINUTES"
                            Return False
                        Case "LOCATION"
                        Case "PRIORITY"
                        Case "PRIVATE"
                        Case "RECORD_CREATOR"
                        Case "RECURENDLESS"
                            Return False
                        Case "RECURRING_END_DATE"
                            Return False
                        Case "REGARDING"
                        Case "START_DATE_TIME"
                        Case "STATUSEXCEPTION_DATES"
                            Return False
                        Case "TIMELESS"
                        Case "TZ_BIAS"
                            Return False
                        Case "TZ_DAYLIGHT_BIAS"
                            Return False
                        Case "TZ_STANDARD_BIAS"
                            Return False
                        Case "WF_CONTEXTID"
                            Return False
                        Case "WF_INSTANCEID"
                            Return False
                        Case Else
                    End Select
                ' Every table other than CONTACT, OPPORTUNITY and ACTIVITY shares this list, which
                ' keeps the relation columns out of custom-table selects and schemas.
                Case Else
                    'Other Tables
                    Select Case Fieldname
                        Case "CHILDENTITYID"
                            Return False
                        Case "CHILDENTITYNAME"
                            Return False
                        Case "COLORINLIST"
                            Return False
                        Case "PARENTENTITYID"
                            Return False
                        Case "PARENTENTITYNAME"
                            Return False
                        Case "POSITIONINLIST"
                            Return False
                        Case Else
                    End Select


            End Select
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ' Generic SQL call ==================================================================================================
    Public Shared Function getSQLDataSetWeb(ByVal HostFramework As Act.Framework.ActFramework, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, ByVal sSelectCommand As String) As DataSet
        ' Runs a full SELECT against the host framework's ACTOLEDB2 connection string and returns
        ' a DataSet whose result table is named EntityItems. Every other listed data mode throws
        ' before any database work. On failure nothing is logged. Instead a new exception is
        ' thrown whose message is "getSQLDataSet: " plus the connection string and whose inner
        ' exception's message is the query text; the caught exception is not attached.
        Dim drSelect As New DataSet
        Dim drCN As System.Data.OleDb.OleDbConnection = Nothing
        Try
            Select Case EntityDataMode
                Case GallanexEnumorators.EntityDataMode.ACTOLEDB1
                    Throw New Exception("getSQLDataSet: ACTOLEDB1 -Not supported at this time.")
                Case GallanexEnumorators.EntityDataMode.ACTOLEDB2
                    drCN = New System.Data.OleDb.OleDbConnection(HostFramework.CurrentACTOLEDB2)
                Case GallanexEnumorators.EntityDataMode.ACTSDK
                    Throw New Exception("getSQLDataSet: ACTSDK -Not supported at this time.")
                Case GallanexEnumorators.EntityDataMode.SQLDataBase
                    ' Nothing here, data mode not support or implementated.
                    Throw New Exception("getSQLDataSet: SQLDataBase - Not supported at this time.")

                Case GallanexEnumorators.EntityDataMode.WebService
                    ' Nothing here, data mode not support or implementated.
                    Throw New Exception("getSQLDataSet: WebService - Not supported at this time.")
            End Select

            ' Bracketed identifiers become double-quoted ones before execution, so
            ' [CONTACT].[NAME] becomes "CONTACT"."NAME"; brackets inside single-quoted literals
            ' are kept.
            sSelectCommand = QuoteBracketIdentifiers(sSelectCommand)
            ' The command gets a connection of its own, built from the same connection string.
            ' OleDbDataAdapter.Fill opens a closed connection and closes it again when done, so no
            ' explicit Open or Close is needed.
            Dim drCMD As New System.Data.OleDb.OleDbCommand(sSelectCommand, New System.Data.OleDb.OleDbConnection(HostFramework.CurrentACTOLEDB2))

            ' CommandTimeout is in seconds, so each query may run for up to ten minutes before the
            ' provider aborts it.
            drCMD.CommandTimeout = 600

            Using drAdapter As New System.Data.OleDb.OleDbDataAdapter(drCMD)
                Dim drTable As New DataTable("EntityItems")

                ' Filling by name puts the rows in Tables("EntityItems"), which is also Tables(0)
                ' because the DataSet starts empty. A query returning several result sets adds
                ' further tables named EntityItems1, EntityItems2 and so on.
                drAdapter.Fill(drSelect, "EntityItems")
            End Using
            Return drSelect

        Catch ex As Exception
            Throw New Exception("getSQLDataSet: " & HostFramework.CurrentACTOLEDB2, New Exception(sSelectCommand))
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Assembles a query from separate clauses and runs it through the three-argument overload that
    ''' takes a connection string. A clause gets its keyword only when its text does not already
    ''' start with it, case-insensitively and followed by a space. SELECT and FROM are always
    ''' ensured, while WHERE and ORDER BY are added only to non-empty clauses. Example: ("Name",
    ''' "CONTACT", "City='Rome'", "Name") gives "SELECT Name FROM CONTACT WHERE City='Rome' ORDER BY
    ''' Name".
    ''' </summary>
    Public Shared Function getSQLDataSet(ByVal ConnectString As String, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, ByVal SelectString As String _
                         , ByVal FromString As String, ByVal WhereString As String, ByVal OrderString As String) As DataSet
        Dim sSelectCommand As String = String.Empty

        If SelectString.ToUpper.StartsWith("SELECT ") = False Then
            SelectString = "SELECT " & SelectString
        End If
        If FromString.ToUpper.StartsWith("FROM ") = False Then
            FromString = "FROM " & FromString
        End If
        If WhereString <> String.Empty Then
            If WhereString.ToUpper.StartsWith("WHERE ") = False Then
                WhereString = "WHERE " & WhereString
            End If
        End If
        If OrderString <> String.Empty Then
            ' Either ORDER BY or GROUP BY at the start counts as already prefixed, so a grouping
            ' clause, with any ORDER BY written after it, can be passed through this parameter.
            If OrderString.ToUpper.StartsWith("ORDER BY ") = False And OrderString.ToUpper.StartsWith("GROUP BY ") = False Then
                OrderString = "ORDER BY " & OrderString
            End If
        End If

        ' Empty WHERE or ORDER parts leave extra spaces between clauses, which SQL ignores.
        sSelectCommand = SelectString & " " & FromString & " " & WhereString & " " & OrderString
        Return SQL.getSQLDataSet(ConnectString, EntityDataMode, sSelectCommand)
    End Function
    ''' <summary>
    ''' Runs a complete SELECT on the given OLE DB connection string. ACTOLEDB2 is the only listed
    ''' mode whose Case arm does not throw; the others fail before any database work. The query is
    ''' bracket-rewritten, given a 600-second timeout and filled into a DataSet table named
    ''' EntityItems. A failure is logged and rethrown as a new exception whose message is
    ''' "getSQLDataSet: " plus the connection string and whose inner message is the query text. If
    ''' the failure happens after the rewrite, that text shows double quotes in place of brackets.
    ''' </summary>
    Public Shared Function getSQLDataSet(ByVal ConnectString As String, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, ByVal sSelectCommand As String) As DataSet

        Dim drSelect As New DataSet

        Try

            Select Case EntityDataMode
                Case GallanexEnumorators.EntityDataMode.ACTOLEDB1
                    Throw New Exception("getSQLDataSet: ACTOLEDB1 -Not supported at this time.")
                Case GallanexEnumorators.EntityDataMode.ACTOLEDB2
                ' No connection is prepared in this arm; the command below builds its own from
                ' ConnectString.
                Case GallanexEnumorators.EntityDataMode.ACTSDK
                    Throw New Exception("getSQLDataSet: ACTSDK -Not supported at this time.")
                Case GallanexEnumorators.EntityDataMode.SQLDataBase
                    ' Nothing here, data mode not support or implementated.
                    Throw New Exception("getSQLDataSet: SQLDataBase - Not supported at this time.")

                Case GallanexEnumorators.EntityDataMode.WebService
                    ' Nothing here, data mode not support or implementated.
                    Throw New Exception("getSQLDataSet: WebService - Not supported at this time.")
            End Select

            sSelectCommand = QuoteBracketIdentifiers(sSelectCommand)

            Dim drCMD As New System.Data.OleDb.OleDbCommand(sSelectCommand, New System.Data.OleDb.OleDbConnection(ConnectString))

            drCMD.CommandTimeout = 600
            Using drAdapter As New System.Data.OleDb.OleDbDataAdapter(drCMD)
                Dim drTable As New DataTable("EntityItems")
                drAdapter.Fill(drSelect, "EntityItems")

            End Using
            Return drSelect

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "getSQLDataSet")

            Throw New Exception("getSQLDataSet: " & ConnectString, New Exception(sSelectCommand))
        Finally

        End Try
    End Function
    ''' <summary>
    ''' Uses the same clause assembly as the connection-string overload, but runs the result through
    ''' the HostFramework overload, so it uses the framework's ACTOLEDB2 connection string.
    ''' </summary>
    Public Shared Function getSQLDataSet(ByVal HostFramework As Act.Framework.ActFramework, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, ByVal SelectString As String _
                         , ByVal FromString As String, ByVal WhereString As String, ByVal OrderString As String) As DataSet
        Dim sSelectCommand As String = String.Empty

        If SelectString.ToUpper.StartsWith("SELECT ") = False Then
            SelectString = "SELECT " & SelectString
        End If
        If FromString.ToUpper.StartsWith("FROM ") = False Then
            FromString = "FROM " & FromString
        End If
        If WhereString <> String.Empty Then
            If WhereString.ToUpper.StartsWith("WHERE ") = False Then
                WhereString = "WHERE " & WhereString
            End If
        End If
        If OrderString <> String.Empty Then
            If OrderString.ToUpper.StartsWith("ORDER BY ") = False And OrderString.ToUpper.StartsWith("GROUP BY ") = False Then
                OrderString = "ORDER BY " & OrderString
            End If
        End If

        sSelectCommand = SelectString & " " & FromString & " " & WhereString & " " & OrderString
        Return SQL.getSQLDataSet(HostFramework, EntityDataMode, sSelectCommand)
    End Function
    ''' <summary>
    ''' Runs a complete SELECT on the host framework's ACTOLEDB2 connection and serves as the runner
    ''' for GetEntityDataSet and the relation lookups. Only ACTOLEDB2 gets past the mode check.
    ''' Brackets are rewritten to double quotes, the timeout is 600 seconds, and results land in a
    ''' DataSet table named EntityItems. A failure is logged and rethrown with the caught message
    ''' and an inner exception whose message is the query text, taken after any rewrite.
    ''' </summary>
    Public Shared Function getSQLDataSet(ByVal HostFramework As Act.Framework.ActFramework, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, ByVal sSelectCommand As String) As DataSet

        Dim drSelect As New DataSet
        Dim drCN As System.Data.OleDb.OleDbConnection = Nothing
        Try

            Select Case EntityDataMode
                Case GallanexEnumorators.EntityDataMode.ACTOLEDB1
                    Throw New Exception("getSQLDataSet: ACTOLEDB1 -Not supported at this time.")
                Case GallanexEnumorators.EntityDataMode.ACTOLEDB2
                    drCN = New System.Data.OleDb.OleDbConnection(HostFramework.CurrentACTOLEDB2)
                Case GallanexEnumorators.EntityDataMode.ACTSDK
                    Throw New Exception("getSQLDataSet: ACTSDK -Not supported at this time.")
                Case GallanexEnumorators.EntityDataMode.SQLDataBase
                    ' Nothing here, data mode not support or implementated.
                    Throw New Exception("getSQLDataSet: SQLDataBase - Not supported at this time.")

                Case GallanexEnumorators.EntityDataMode.WebService
                    ' Nothing here, data mode not support or implementated.
                    Throw New Exception("getSQLDataSet: WebService - Not supported at this time.")
            End Select

            sSelectCommand = QuoteBracketIdentifiers(sSelectCommand)

            ' As in the other runners, the command carries its own connection, and the adapter
            ' opens and closes it during Fill.
            Dim drCMD As New System.Data.OleDb.OleDbCommand(sSelectCommand, New System.Data.OleDb.OleDbConnection(HostFramework.CurrentACTOLEDB2))

            drCMD.CommandTimeout = 600
            Using drAdapter As New System.Data.OleDb.OleDbDataAdapter(drCMD)
                Dim drTable As New DataTable("EntityItems")
                drAdapter.Fill(drSelect, "EntityItems")

            End Using
            Return drSelect

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "getSQLDataSet")
            Throw New Exception(ex.Message, New Exception(sSelectCommand))

        Finally

        End Try
    End Function

    ''' <summary>
    ''' Works like the HostFramework getSQLDataSet overload, but fills a single DataTable named
    ''' TableName and returns it directly; only ACTOLEDB2 passes the mode check. Errors are logged
    ''' and the same exception is rethrown. GetDashboardSQLFields uses this method to read
    ''' ACT_COLUMNS.
    ''' </summary>
    Public Shared Function getSQLDataTable(ByVal HostFramework As Act.Framework.ActFramework, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, ByVal sSelectCommand As String, ByVal TableName As String) As DataTable

        Dim drSelect As New DataTable(TableName)
        Dim drCN As System.Data.OleDb.OleDbConnection = Nothing
        Try

            Select Case EntityDataMode
                Case GallanexEnumorators.EntityDataMode.ACTOLEDB1
                    Throw New Exception("getSQLDataSet: ACTOLEDB1 -Not supported at this time.")
                Case GallanexEnumorators.EntityDataMode.ACTOLEDB2
                    drCN = New System.Data.OleDb.OleDbConnection(HostFramework.CurrentACTOLEDB2)
                Case GallanexEnumorators.EntityDataMode.ACTSDK
                    Throw New Exception("getSQLDataSet: ACTSDK -Not supported at this time.")
                Case GallanexEnumorators.EntityDataMode.SQLDataBase
                    ' Nothing here, data mode not support or implementated.
                    Throw New Exception("getSQLDataSet: SQLDataBase - Not supported at this time.")

                Case GallanexEnumorators.EntityDataMode.WebService
                    ' Nothing here, data mode not support or implementated.
                    Throw New Exception("getSQLDataSet: WebService - Not supported at this time.")
            End Select

            sSelectCommand = QuoteBracketIdentifiers(sSelectCommand)
            Dim drCMD As New System.Data.OleDb.OleDbCommand(sSelectCommand, New System.Data.OleDb.OleDbConnection(HostFramework.CurrentACTOLEDB2))

            drCMD.CommandTimeout = 600
            Using drAdapter As New System.Data.OleDb.OleDbDataAdapter(drCMD)
                ' Filling a DataTable keeps only the first result set of the query.
                drAdapter.Fill(drSelect)

            End Using
            Return drSelect

        Catch ex As Exception
            LogError.Write(ex, "getSQLDataTable")
            Throw ex
        Finally

        End Try
    End Function
    ''' <summary>
    ''' Clause-based front end for the reader overload below. Keywords are added only where the
    ''' clause text lacks them, exactly as in the getSQLDataSet overloads, and the assembled text
    ''' and MaxCount are then passed on.
    ''' </summary>
    Public Shared Function getSQLGuids(ByVal HostFramework As Act.Framework.ActFramework, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, ByVal SelectString As String _
                         , ByVal FromString As String, ByVal WhereString As String, ByVal OrderString As String, ByVal MaxCount As Integer) As System.Collections.ArrayList

        Dim sSelectCommand As String = SelectString & " " & FromString & " " & WhereString & " " & OrderString

        If SelectString.ToUpper.StartsWith("SELECT ") = False Then
            SelectString = "SELECT " & SelectString
        End If
        If FromString.ToUpper.StartsWith("FROM ") = False Then
            FromString = "FROM " & FromString
        End If
        If WhereString <> String.Empty Then
            If WhereString.ToUpper.StartsWith("WHERE ") = False Then
                WhereString = "WHERE " & WhereString
            End If
        End If
        If OrderString <> String.Empty Then
            If OrderString.ToUpper.StartsWith("ORDER BY ") = False And OrderString.ToUpper.StartsWith("GROUP BY ") = False Then
                OrderString = "ORDER BY " & OrderString
            End If
        End If

        sSelectCommand = SelectString & " " & FromString & " " & WhereString & " " & OrderString
        Return SQL.getSQLGuids(HostFramework, EntityDataMode, sSelectCommand, MaxCount)
    End Function
    ''' <summary>
    ''' Unlike the getSQLDataSet runners, this overload opens its own ACTOLEDB2 connection and reads
    ''' with a data reader. It applies no bracket rewriting and keeps the provider's default command
    ''' timeout. The connection is closed in Finally whether or not the read succeeds, and the other
    ''' listed modes throw first. Values are added as the provider returns them, so a
    ''' uniqueidentifier column yields Guid objects and a NULL yields DBNull.Value. Errors are
    ''' logged and rethrown.
    ''' </summary>
    Public Shared Function getSQLGuids(ByVal HostFramework As Act.Framework.ActFramework, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, ByVal sSelectCommand As String, ByVal MaxCount As Integer) As System.Collections.ArrayList
        '
        ' Get the first column of the selected rows into a list
        '
        Dim ReturnList As New System.Collections.ArrayList
        Dim drCN As System.Data.OleDb.OleDbConnection = Nothing
        Try

            Select Case EntityDataMode
                Case GallanexEnumorators.EntityDataMode.ACTOLEDB1
                    Throw New Exception("getSQLGuids: ACTOLEDB1 -Not supported at this time.")
                Case GallanexEnumorators.EntityDataMode.ACTOLEDB2
                    drCN = New System.Data.OleDb.OleDbConnection(HostFramework.CurrentACTOLEDB2)
                Case GallanexEnumorators.EntityDataMode.ACTSDK
                    Throw New Exception("getSQLDataSet: ACTSDK -Not supported at this time.")
                Case GallanexEnumorators.EntityDataMode.SQLDataBase
                    ' Nothing here, data mode not support or implementated.
                    Throw New Exception("getSQLDataSet: SQLDataBase - Not supported at this time.")

                Case GallanexEnumorators.EntityDataMode.WebService
                    ' Nothing here, data mode not support or implementated.
                    Throw New Exception("getSQLDataSet: WebService - Not supported at this time.")
            End Select


            drCN.Open()
            Dim drCMD As New System.Data.OleDb.OleDbCommand

            ' String.Format with no arguments still parses the text as a format string. A query
            ' containing a single { or } therefore raises a FormatException, and a doubled {{ or
            ' }} is reduced to one brace before execution.
            drCMD.CommandText = String.Format(sSelectCommand)
            drCMD.Connection = drCN
            Dim drSelect As System.Data.OleDb.OleDbDataReader
            drSelect = drCMD.ExecuteReader


            ' MaxCount -1 reads every row; otherwise reading stops as soon as the list holds
            ' MaxCount values, so MaxCount 3 over 10 rows returns 3 values. The check runs after
            ' each add, so 0 or any other negative value never matches and also reads every row.
            If MaxCount = -1 Then
                Do While drSelect.Read()
                    ReturnList.Add(drSelect(0))
                Loop
            Else
                Do While drSelect.Read()
                    ReturnList.Add(drSelect(0))
                    If ReturnList.Count = MaxCount Then
                        Exit Do
                    End If
                Loop
            End If

            Return ReturnList

        Catch ex As Exception
            LogError.Write(ex, "getSQLGuids")
            Throw ex


        Finally
            ' Closing the connection also ends the open reader; by this point the list has been
            ' returned or the exception is on its way out.
            If drCN Is Nothing = False Then
                drCN.Close()
            End If
        End Try

    End Function
    ''' <summary>
    ''' Builds and runs the query behind the GetEntityDataSetFor wrappers. It selects all fields of
    ''' a custom sub-entity table. A parent custom table named by sParentName may be joined, and for
    ''' CONTACT with lSelectACTEntityFields, the Act contact fields are added. EntityManager is
    ''' typed Object but is handed to parameters of the custom sub-entity manager type, so at run
    ''' time it must convert to that type or an InvalidCastException is thrown. ACTOLEDB1 passes the
    ''' first check, but the final getSQLDataSet call accepts only ACTOLEDB2, so only that mode
    ''' reaches the database.
    ''' </summary>
    Public Shared Function GetEntityDataSet(ByVal HostFramework As Act.Framework.ActFramework, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode _
                        , ByVal EntityManager As Object _
                        , ByVal ParentEntityMode As GallanexEnumorators.ACTParentEntityMode _
                        , ByVal OrderString As String _
                        , ByVal sParentName As String _
                        , ByVal WhereString As String _
                        , ByVal lSelectACTEntityFields As Boolean _
                        , ByVal Guid As System.Guid) As DataSet


        Try
            Select Case EntityDataMode
                Case GallanexEnumorators.EntityDataMode.ACTOLEDB1
                Case GallanexEnumorators.EntityDataMode.ACTOLEDB2
                Case Else
                    Throw New Exception("GetEntityDataSet: EntityDataMode not supported")

            End Select
            Dim defaultSelect As String
            Dim defaultFrom As String
            Dim defaultWhere As String
            Dim defaultOrder As String
            ' The table name is the managed entity's name with spaces turned into underscores, and
            ' each field is aliased "<table> <display name>". For example, entity "Order Items"
            ' gives FROM Order_Items and columns such as [Order_Items Order_ItemsID].
            defaultSelect = "SELECT  " & GetFieldsASfromCustomTable(EntityManager, ParentEntityMode, EntityDataMode) & " "
            defaultFrom = "FROM  " & GetViewNameCustomTable(EntityManager, ParentEntityMode, EntityDataMode) & " "
            ' WhereString is used verbatim after the keyword, so it must be a condition without
            ' its own WHERE. An empty or Nothing value leaves just "WHERE  ", which is cleared
            ' before execution.
            defaultWhere = "WHERE  " & WhereString
            defaultOrder = OrderString

            Dim CustomTableName As String = GetViewNameCustomTable(EntityManager, ParentEntityMode, EntityDataMode)
            Dim ACTTableName As String = GetViewNameACTEntity(ParentEntityMode, EntityDataMode)
            Dim ACTParentEntityName As String = GetTableNameACTEntity(ParentEntityMode)
            Dim ACTParentEntityKeyFieldName As String = GetKeyFieldNameACTEntity(ParentEntityMode)
            Dim ParentEntityManager As CustomSubEntityManager(Of Classes.CustomSubEntityGallanex) = Nothing

            Dim ParentTableName As String = String.Empty
            Dim ParentKeyFieldName As String = String.Empty

            ' A parent custom entity is joined only when sParentName is not Nothing and the entity
            ' manager lookup finds it; otherwise the query stays on the child table alone, with no
            ' error.
            If sParentName Is Nothing = False Then
                ParentEntityManager = Classes.CustomSubEntity.GetEntityManager(HostFramework, sParentName)
                If ParentEntityManager Is Nothing = False Then
                    ParentTableName = Gallanex.Common.Data.SQL.GetViewNameCustomTable(ParentEntityManager, ParentEntityMode, EntityDataMode)
                    ParentKeyFieldName = Gallanex.Common.Data.SQL.GetKeyFieldNameCustomTable(ParentEntityManager)
                    defaultSelect = defaultSelect & ", " & GetFieldsASfromCustomTable(ParentEntityManager, ParentEntityMode, EntityDataMode)
                    ' The FROM is replaced, not extended. The child table is LEFT OUTER JOINed to
                    ' a DISTINCT projection of the parent table, aliased with the parent table's
                    ' own name. The join matches the child's ParentEntityID against the parent key
                    ' converted to CHAR(36), the 36-character hyphenated GUID form. Example with
                    ' child Order_Items and parent Orders: "FROM Order_Items LEFT OUTER JOIN (
                    ' SELECT DISTINCT ... FROM Orders) as [Orders] ON Order_Items.ParentEntityID =
                    ' CONVERT([CHAR](36),Orders.OrdersID)". Child rows without a matching parent
                    ' keep NULL parent columns.
                    defaultFrom = "FROM " & CustomTableName & " LEFT OUTER JOIN  ( SELECT DISTINCT " & GetFieldsASfromCustomTableForDistinct(ParentEntityManager, ParentEntityMode, EntityDataMode) & " FROM " & ParentTableName & ") as [" & ParentTableName & "] ON " & CustomTableName & ".ParentEntityID = CONVERT([CHAR](36)," & ParentTableName & "." & ParentKeyFieldName & ") "
                End If
            End If

            ' Act contact fields are added only for the CONTACT parent mode; for COMPANY, GROUP
            ' and OPPORTUNITY, lSelectACTEntityFields has no effect.
            If ParentEntityMode = GallanexEnumorators.ACTParentEntityMode.CONTACT And lSelectACTEntityFields = True Then
                Select Case EntityDataMode
                    Case GallanexEnumorators.EntityDataMode.ACTOLEDB1
                        defaultSelect = defaultSelect & ", VRP_CONTACT.*, VRP_CONTACT.[CONTACT CONTACTID] "
                    Case GallanexEnumorators.EntityDataMode.ACTOLEDB2
                        defaultSelect = defaultSelect & "," & GetFieldsASfromACTTable(HostFramework, Gallanex.Common.Classes.ACTData.ACTTableName.CONTACT, EntityDataMode)
                    Case Else
                        Throw New Exception("GetEntityDataSet: EntityDataMode not supported")
                End Select


                Select Case EntityDataMode
                    Case GallanexEnumorators.EntityDataMode.ACTOLEDB1
                        defaultFrom = defaultFrom & ", VRP_CONTACT "
                    Case GallanexEnumorators.EntityDataMode.ACTOLEDB2
                        ' In ACTOLEDB2 the link table CONTACT_<custom table> and CONTACT are
                        ' listed after a comma with no join condition here. The caller's
                        ' WhereString has to supply that condition, otherwise every row pairs with
                        ' every contact; GetWhereStringforParent builds a condition of that shape.
                        defaultFrom = defaultFrom & ", CONTACT_" & CustomTableName & ", CONTACT "
                    Case Else
                        Throw New Exception("GetEntityDataSet: EntityDataMode not supported")
                End Select

            End If
            ' A Guid equal to Nothing, as the list wrappers pass, adds no key filter. Any other
            ' Guid restricts rows to that record's <table>ID column, joined with AND when
            ' WhereString was given. Example: WhereString "" and Guid g give "WHERE
            ' (Order_Items.[Order_ItemsID] = 'g')".
            If Guid <> Nothing Then
                defaultWhere = defaultWhere & IIf(defaultWhere = String.Empty, " ", IIf(defaultWhere = "WHERE  ", "", " AND ")) & " (" & CustomTableName & ".[" & CustomTableName & "ID] = '" & Guid.ToString & "')"
            End If
            If defaultWhere = "WHERE  " Then defaultWhere = String.Empty
            ' The final text goes through the HostFramework getSQLDataSet, which rewrites
            ' brackets, so identifiers like [Order_ItemsID] reach the provider as "Order_ItemsID".
            Return SQL.getSQLDataSet(HostFramework, EntityDataMode, defaultSelect & " " & defaultFrom & " " & defaultWhere & " " & defaultOrder)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Contact-parent wrapper for a single custom record. It rearranges its arguments into
    ''' GetEntityDataSet's order: Order, parent name, Where, select-fields flag, Guid.
    ''' </summary>
    Public Shared Function GetEntityDataSetForContactByGuid(ByVal HostFramework As Act.Framework.ActFramework, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, ByVal EntityManager As Object, ByVal Order As String, ByVal Where As String, ByVal SelectContactFields As Boolean, ByVal ParentEntityName As String, ByVal ContactGuid As System.Guid) As DataSet
        Return SQL.GetEntityDataSet(HostFramework, EntityDataMode, EntityManager, GallanexEnumorators.ACTParentEntityMode.CONTACT, Order, ParentEntityName, Where, SelectContactFields, ContactGuid)
    End Function
    ''' <summary>
    ''' Contact-parent wrapper that passes Nothing as the Guid, so every custom record matching
    ''' Where is returned.
    ''' </summary>
    Public Shared Function GetEntityDataSetForContacts(ByVal HostFramework As Act.Framework.ActFramework, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, ByVal EntityManager As Object, ByVal Order As String, ByVal Where As String, ByVal SelectContactFields As Boolean, ByVal ParentEntityName As String) As DataSet
        Return SQL.GetEntityDataSet(HostFramework, EntityDataMode, EntityManager, GallanexEnumorators.ACTParentEntityMode.CONTACT, Order, ParentEntityName, Where, SelectContactFields, Nothing)
    End Function
    ''' <summary>
    ''' GetEntityDataSet adds Act fields only for CONTACT, so SelectCompanyFields changes nothing in
    ''' either Company wrapper; only the parent mode and the Guid filter differ from the contact
    ''' versions.
    ''' </summary>
    Public Shared Function GetEntityDataSetForCompanyByGuid(ByVal HostFramework As Act.Framework.ActFramework, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, ByVal EntityManager As Object, ByVal Order As String, ByVal Where As String, ByVal SelectCompanyFields As Boolean, ByVal ParentEntityName As String, ByVal CompanyGuid As System.Guid) As DataSet
        Return SQL.GetEntityDataSet(HostFramework, EntityDataMode, EntityManager, GallanexEnumorators.ACTParentEntityMode.COMPANY, Order, ParentEntityName, Where, SelectCompanyFields, CompanyGuid)
    End Function
    Public Shared Function GetEntityDataSetForCompanies(ByVal HostFramework As Act.Framework.ActFramework, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, ByVal EntityManager As Object, ByVal Order As String, ByVal Where As String, ByVal SelectCompanyFields As Boolean, ByVal ParentEntityName As String) As DataSet
        Return SQL.GetEntityDataSet(HostFramework, EntityDataMode, EntityManager, GallanexEnumorators.ACTParentEntityMode.COMPANY, Order, ParentEntityName, Where, SelectCompanyFields, Nothing)
    End Function
    ''' <summary>
    ''' Group wrappers fix the GROUP parent mode; as with Company, the select-fields flag adds no
    ''' Act columns.
    ''' </summary>
    Public Shared Function GetEntityDataSetForGroupByGuid(ByVal HostFramework As Act.Framework.ActFramework, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, ByVal EntityManager As Object, ByVal Order As String, ByVal Where As String, ByVal SelectGroupFields As Boolean, ByVal ParentEntityName As String, ByVal GroupGuid As System.Guid) As DataSet
        Return SQL.GetEntityDataSet(HostFramework, EntityDataMode, EntityManager, GallanexEnumorators.ACTParentEntityMode.GROUP, Order, ParentEntityName, Where, SelectGroupFields, GroupGuid)
    End Function
    Public Shared Function GetEntityDataSetForGroups(ByVal HostFramework As Act.Framework.ActFramework, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, ByVal EntityManager As Object, ByVal Order As String, ByVal Where As String, ByVal SelectGroupFields As Boolean, ByVal ParentEntityName As String) As DataSet
        Return SQL.GetEntityDataSet(HostFramework, EntityDataMode, EntityManager, GallanexEnumorators.ACTParentEntityMode.GROUP, Order, ParentEntityName, Where, SelectGroupFields, Nothing)
    End Function
    ''' <summary>
    ''' Opportunity wrappers fix the OPPORTUNITY parent mode; the select-fields flag, whatever its
    ''' parameter name, adds no Act columns.
    ''' </summary>
    Public Shared Function GetEntityDataSetForOpportunitiesByGuid(ByVal HostFramework As Act.Framework.ActFramework, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, ByVal EntityManager As Object, ByVal Order As String, ByVal Where As String, ByVal SelectGroupFields As Boolean, ByVal ParentEntityName As String, ByVal OppGuid As System.Guid) As DataSet
        Return SQL.GetEntityDataSet(HostFramework, EntityDataMode, EntityManager, GallanexEnumorators.ACTParentEntityMode.OPPORTUNITY, Order, ParentEntityName, Where, SelectGroupFields, OppGuid)
    End Function
    Public Shared Function GetEntityDataSetForOpportunities(ByVal HostFramework As Act.Framework.ActFramework, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, ByVal EntityManager As Object, ByVal Order As String, ByVal Where As String, ByVal SelectOpportunityFields As Boolean, ByVal ParentEntityName As String) As DataSet
        Return SQL.GetEntityDataSet(HostFramework, EntityDataMode, EntityManager, GallanexEnumorators.ACTParentEntityMode.OPPORTUNITY, Order, ParentEntityName, Where, SelectOpportunityFields, Nothing)
    End Function
    ''' <summary>
    ''' Returns True when the System.Guid string constructor accepts strGuid, and False for any
    ''' exception, which covers Nothing, wrong length and non-hex characters. For example, "abc"
    ''' gives False, while the 32-digit, hyphenated, braced and parenthesized forms of one value all
    ''' give True.
    ''' </summary>
    Public Shared Function IsGUID(ByVal strGuid As String) As Boolean
        Try
            Dim guid As Guid = New Guid
            guid = New Guid(strGuid)
            Return True
        Catch
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Maps a bound data member of the form "&lt;ENTITY&gt; &lt;FIELD&gt;" to the SQL column
    ''' expression used for ACTOLEDB2 queries, or to an empty string when the member gets no
    ''' expression. The text before the first space picks the table prefix, unless the member starts
    ''' with entityname, in which case the managed custom entity's name is used. Fixed date, user
    ''' and ACTIVITY members map to known physical columns. Other members are bracketed as-is,
    ''' wrapped in CONVERT when sorting large fields, or taken from the field's Alias when not
    ''' sorting. Errors are logged and give an empty string.
    ''' </summary>
    Public Shared Function ConvertDataMemberForOLEDB2(ByVal HostTableName As Gallanex.Common.Classes.ACTData.ACTTableName _
                                    , ByVal entityname As String, ByVal sDataMember As String, ByVal ACTField As Object, ByVal OrderBy As Boolean, ByVal EntityManager As CustomSubEntityManager(Of Classes.CustomSubEntityGallanex)) As String

        Try
            Dim sSelectField As String = String.Empty
            Dim SQLFieldname As String = String.Empty
            ' The member is upper-cased but entityname is not, so the StartsWith test below only
            ' matches when entityname is already upper case.
            sDataMember = sDataMember.ToUpper

            Dim ACTFieldDataMember As Act.Framework.Database.FieldDataType = 1 ' default set as Text.
            If ACTField Is Nothing = False Then
                Try
                    ' ACTField is read late-bound; if it has no ACTFieldType member, the exception
                    ' is ignored and the default type stays.
                    ACTFieldDataMember = ACTField.ACTFieldType
                Catch ex As Exception
                End Try
            End If
            Dim ParentEntityName As String = ""
            ' ParentEntityName ends with one space when non-empty, so it can be prefixed to field
            ' names in the Case tests below. Example: "COMPANY CITY" with entityname "ORDERS"
            ' gives "COMPANY ". A member with no space makes IndexOf return -1, so Substring(0, 0)
            ' is empty and the function returns an empty string.
            If sDataMember.StartsWith(entityname) Then
                ParentEntityName = EntityManager.ManagedEntity.Name & " "
            Else
                ParentEntityName = sDataMember.Substring(0, sDataMember.IndexOf(" ") + 1)
            End If
            If ParentEntityName = String.Empty Then
                Return String.Empty
            End If

            ' Case values are built from ParentEntityName, so one arm serves every entity, and
            ' arms are tested in order with the first match winning. For example, "CONTACT CREATE
            ' DATE", "CONTACT CREATION DATE" and "CONTACT CREATEDATE" all give
            ' [CONTACT].[CREATE_DATE].
            Select Case sDataMember
                Case ParentEntityName & "Create Date".ToUpper, ParentEntityName & "CREATION DATE".ToUpper, ParentEntityName & "CREATEDATE".ToUpper
                    sSelectField = "[" & ParentEntityName.Trim & "].[CREATE_DATE]"
                Case ParentEntityName & "Edit Date".ToUpper
                    sSelectField = "[" & ParentEntityName.Trim & "].[EDIT_DATE]"
                Case ParentEntityName & "Last Edited by".ToUpper
                    ' For the ACTIVITY entity the user columns come from the activity table
                    ' itself, and Record Manager maps to its ORGANIZER column.
                    If entityname.ToUpper = "ACTIVITY" Then
                        sSelectField = "[" & entityname.Trim.ToUpper & "].[LAST_EDITED_BY]"
                    Else
                        sSelectField = "[" & ParentEntityName.Trim & "].[LAST_EDITED_BY]"
                    End If

                Case ParentEntityName & "Record Creator".ToUpper
                    If entityname.ToUpper = "ACTIVITY" Then
                        sSelectField = "[" & entityname.Trim.ToUpper & "].[RECORD_CREATOR]"
                    Else
                        sSelectField = "[" & ParentEntityName.Trim & "].[RECORD_CREATOR]"
                    End If
                Case ParentEntityName & "Record Manager".ToUpper
                    If entityname.ToUpper = "ACTIVITY" Then
                        sSelectField = "[" & entityname.Trim.ToUpper & "].[ORGANIZER]"
                    Else
                        sSelectField = "[" & ParentEntityName.Trim & "].[RECORD_MANAGER]"
                    End If
                Case ParentEntityName & "Birth Date".ToUpper
                    sSelectField = "[" & ParentEntityName.Trim & "].[BIRTH_DATE]"

                Case ParentEntityName & "IMPORT DATE".ToUpper
                    sSelectField = "[" & ParentEntityName.Trim & "].[IMPORT_DATE]"
                Case ParentEntityName & "LAST ATTEMPT".ToUpper
                    sSelectField = "[" & ParentEntityName.Trim & "].[LAST_ATTEMPT]"
                Case ParentEntityName & "LAST E-MAIL".ToUpper
                    sSelectField = "[" & ParentEntityName.Trim & "].[LAST_E-MAIL']"
                Case ParentEntityName & "LAST MEETING".ToUpper
                    sSelectField = "[" & ParentEntityName.Trim & "].[LAST_MEETING]"
                Case ParentEntityName & "LAST REACH".ToUpper
                    sSelectField = "[" & ParentEntityName.Trim & "].[LAST_REACH]"
                Case ParentEntityName & "LETTER DATE".ToUpper
                    sSelectField = "[" & ParentEntityName.Trim & "].[LETTER_DATE]"
                ' Matches the entity's own key; for example, "CONTACT CONTACTID" gives
                ' [CONTACT].[CONTACTID].
                Case ParentEntityName & ParentEntityName.Trim & "ID".ToUpper
                    sSelectField = "[" & ParentEntityName.Trim & "].[" & ParentEntityName.Trim & "ID]"
                ' OPPORTUNITY PRODUCT is given a NULL of type VARCHAR(1000) instead of a column.
                Case "OPPORTUNITY PRODUCT"
                    sSelectField = " CAST(NULL AS VARCHAR(1000)) "
                ' The fixed ACTIVITY arms compare the whole member against upper-case literals, so
                ' they apply only to members starting with "ACTIVITY ", and the column prefix
                ' comes from ParentEntityName. Several display members share one column; for
                ' example, DATE, OCCURTIME, TIME and STARTTIME all give START_DATE_TIME.
                Case "ACTIVITY ALARMDUE"
                    sSelectField = "[" & ParentEntityName.Trim & "].[LEAD_MINUTES]"
                Case "ACTIVITY ISCLEARED".ToUpper
                    sSelectField = "[" & ParentEntityName.Trim & "].[IS_CLEARED]"
                Case "ACTIVITY ALARMED".ToUpper
                    sSelectField = "[" & ParentEntityName.Trim & "].[IS_ALARMED]"

                Case "ACTIVITY TYPENAME".ToUpper
                    sSelectField = "[" & ParentEntityName.Trim & "].[ACTIVITY_TYPE]"

                Case "ACTIVITY EDITDATE".ToUpper
                    sSelectField = "[" & ParentEntityName.Trim & "].[EDIT_DATE]"
                Case "ACTIVITY ENDTIME", "ACTIVITY OCCURENDTIME"
                    sSelectField = "[" & ParentEntityName.Trim & "].[END_DATE_TIME]"

                Case "ACTIVITY DATE", "ACTIVITY OCCURTIME"
                    sSelectField = "[" & ParentEntityName.Trim & "].[START_DATE_TIME]"

                Case "ACTIVITY TIME", "ACTIVITY STARTTIME"
                    sSelectField = "[" & ParentEntityName.Trim & "].[START_DATE_TIME]"

                Case "ACTIVITY PRIORITYNAME".ToUpper
                    sSelectField = "[" & ParentEntityName.Trim & "].[PRIORITY]"
                ' Members from here to CONTACTCOUNT get no expression: they return an empty
                ' string, the same value used for failure.
                Case "ACTIVITY SCHEDULEDWITH".ToUpper
                    sSelectField = String.Empty
                Case "ACTIVITY ASSOCIATEDWITH".ToUpper
                    sSelectField = String.Empty
                Case "ACTIVITY HASATTACHMENT".ToUpper
                    sSelectField = String.Empty
                Case "ACTIVITY ATTACHMENTFILE".ToUpper
                    sSelectField = String.Empty
                Case "ACTIVITY DURATIONDAYSUP".ToUpper
                    sSelectField = String.Empty
                Case "ACTIVITY ORIGINALTIME".ToUpper
                    sSelectField = String.Empty
                Case "ACTIVITY PRIORITYSORTID".ToUpper
                    sSelectField = String.Empty
                Case "ACTIVITY RECURRINGSPEC".ToUpper
                    sSelectField = String.Empty
                Case "ACTIVITY RESOURCES".ToUpper
                    sSelectField = String.Empty
                Case "ACTIVITY SCHEDULEDWITHCOMPANY".ToUpper
                    sSelectField = String.Empty
                Case "ACTIVITY SCHEDULEDWITHEMAIL".ToUpper
                    sSelectField = String.Empty
                Case "ACTIVITY SCHEDULEDWITHPHONE".ToUpper
                    sSelectField = String.Empty
                Case "ACTIVITY SCHEDULEDWITHPHONEEXT".ToUpper
                    sSelectField = String.Empty
                Case "ACTIVITY STARTTIMEMONTH".ToUpper
                    sSelectField = String.Empty
                Case "ACTIVITY STARTTIMEWEEK".ToUpper
                    sSelectField = String.Empty
                Case "ACTIVITY TIMEANDDURATIONSTRING".ToUpper
                    sSelectField = String.Empty
                Case "ACTIVITY TIMESTRING".ToUpper
                    sSelectField = String.Empty
                Case "ACTIVITY CONTACTCOUNT".ToUpper
                    sSelectField = String.Empty
                Case "ACTIVITY DURATIONVALUE".ToUpper
                    sSelectField = "[" & ParentEntityName.Trim & "].[DURATION]"
                Case "ACTIVITY ISINVITATIONACKNOWLEDGED".ToUpper
                    sSelectField = "[" & ParentEntityName.Trim & "].[IS_ACKNOWLEDGED]"
                Case "ACTIVITY INVITATIONSTATUS".ToUpper
                    sSelectField = "[" & ParentEntityName.Trim & "].[INVITATION_SENT]"
                Case "ACTIVITY ISTIMELESS".ToUpper
                    sSelectField = "[" & ParentEntityName.Trim & "].[IS_TIMELESS]"
                Case "ACTIVITY LEADMINUTES".ToUpper
                    sSelectField = "[" & ParentEntityName.Trim & "].[LEAD_MINUTES]"
                Case "ACTIVITY PRIVATE".ToUpper
                    sSelectField = "[" & ParentEntityName.Trim & "].[IS_PRIVATE]"
                Case "ACTIVITY RECURRING".ToUpper
                    sSelectField = "[" & ParentEntityName.Trim & "].[IS_RECURENDLESS]"
                Case "ACTIVITY SCHEDULEDBY".ToUpper
                    sSelectField = "[" & ParentEntityName.Trim & "].[ORGANIZER]"
                Case "ACTIVITY SCHEDULEDFOR".ToUpper
                    sSelectField = "[" & ParentEntityName.Trim & "].[ORGANIZER]"

                Case "ACTIVITY DURATION".ToUpper
                    sSelectField = "[" & ParentEntityName.Trim & "].[DURATION]"

                ' Any other member is treated as a plain field. When sorting under a CONTACT host
                ' table, members of CONTACT, COMPANY, GROUP or OPPORTUNITY are bracketed whole, so
                ' "COMPANY CITY" gives [COMPANY].[COMPANY CITY]. Other prefixes need a custom
                ' field descriptor, and without one the function returns an empty string.
                Case Else

                    If sDataMember.ToUpper.StartsWith(ParentEntityName.ToUpper) = True Then
                        SQLFieldname = ""
                    End If

                    If OrderBy = True Then 'Cannot sort using primary keys. Use other fields instead for Contacts , Groups, Companies, and Opportunities.
                        If HostTableName = Classes.ACTData.ACTTableName.CONTACT Then
                            Select Case ParentEntityName
                                Case "CONTACT "
                                    sSelectField = "[" & ParentEntityName.Trim & "].[" & sDataMember & "]"
                                Case "COMPANY "
                                    sSelectField = "[" & ParentEntityName.Trim & "].[" & sDataMember & "]"
                                Case "GROUP "
                                    sSelectField = "[" & ParentEntityName.Trim & "].[" & sDataMember & "]"
                                Case "OPPORTUNITY "
                                    sSelectField = "[" & ParentEntityName.Trim & "].[" & sDataMember & "]"
                                Case Else
                                    Dim aCEntry = Classes.CustomSubEntity.GetFieldDescriptorByANYString(entityname & " " & sDataMember, EntityManager)
                                    If aCEntry Is Nothing = False Then
                                        Select Case aCEntry.ACTFieldType
                                            ' For sorting, large text is converted to
                                            ' VARCHAR(8000) and binary to VARBINARY(50), so
                                            ' ordering only considers the first 8000 characters or
                                            ' 50 bytes.
                                            Case Act.Framework.Database.FieldDataType.CLOB
                                                sSelectField = " CONVERT([VARCHAR](8000), [" & ParentEntityName.Trim & "].[" & sDataMember & "])"
                                            Case Act.Framework.Database.FieldDataType.Binary
                                                sSelectField = " CONVERT([VARBINARY](50), [" & ParentEntityName.Trim & "].[" & sDataMember & "])"
                                            Case Else
                                                sSelectField = "[" & ParentEntityName.Trim & "].[" & sDataMember & "]"
                                        End Select
                                    Else
                                        Return String.Empty
                                    End If
                            End Select
                        Else
                            ' For other host tables the field type comes from ACTField, falling
                            ' back to the default set above when ACTField is Nothing or lacks
                            ' ACTFieldType.
                            Select Case ACTFieldDataMember
                                Case Act.Framework.Database.FieldDataType.CLOB
                                    sSelectField = " CONVERT([VARCHAR](8000), [" & ParentEntityName.Trim & "].[" & sDataMember & "])"
                                Case Act.Framework.Database.FieldDataType.Binary
                                    sSelectField = " CONVERT([VARBINARY](50), [" & ParentEntityName.Trim & "].[" & sDataMember & "])"
                                Case Else

                                    sSelectField = "[" & ParentEntityName.Trim & "].[" & sDataMember & "]"
                            End Select
                        End If

                    Else
                        ' When not sorting, TypeDescriptor checks whether ACTField exposes an
                        ' Alias property at all before the late-bound read. With no such property,
                        ' or an Alias of Nothing, the prefix is stripped, so "COMPANY CITY" gives
                        ' [COMPANY].[CITY]. Otherwise the alias names the column; for example,
                        ' alias CITY_1 gives [COMPANY].[CITY_1].
                        If System.ComponentModel.TypeDescriptor.GetProperties(ACTField)("Alias") Is Nothing = True Then
                            If sDataMember.ToUpper.StartsWith(ParentEntityName.ToUpper) = True Then
                                sSelectField = "[" & ParentEntityName.Trim & "].[" & sDataMember.Substring(sDataMember.IndexOf(" ") + 1) & "]"

                            Else
                                sSelectField = "[" & ParentEntityName.Trim & "].[" & sDataMember & "]"
                            End If
                        ElseIf ACTField.Alias Is Nothing = True Then
                            If sDataMember.ToUpper.StartsWith(ParentEntityName.ToUpper) = True Then
                                sSelectField = "[" & ParentEntityName.Trim & "].[" & sDataMember.Substring(sDataMember.IndexOf(" ") + 1) & "]"

                            Else
                                sSelectField = "[" & ParentEntityName.Trim & "].[" & sDataMember & "]"
                            End If
                        Else
                            sSelectField = "[" & ParentEntityName.Trim & "].[" & ACTField.Alias & "]"

                        End If

                    End If


            End Select
            Return sSelectField
        Catch ex As Exception
            ' Errors are logged and fall through to the empty-string result, which callers cannot
            ' tell apart from members that get no expression.
            LogError.Write(ex, "ConvertDataMemberForOLEDB2")

        End Try
        Return String.Empty

    End Function
    ''' <summary>
    ''' Runs a query expected to return one value, such as a sum, on the framework's ACTOLEDB2
    ''' connection and returns that value. ExecuteScalar yields the first column of the first row,
    ''' Nothing when there are no rows, and DBNull.Value for a NULL. Any error is logged and an
    ''' empty string is returned instead, so callers must check for all three outcomes. The query is
    ''' not bracket-rewritten.
    ''' </summary>
    Public Shared Function GetTotalValue(ByVal HostFramework As Act.Framework.ActFramework, ByVal queryString As String) As Object
        Dim connection As OleDbConnection = New OleDbConnection(HostFramework.CurrentACTOLEDB2.ToString)

        Try
            Dim result As Object = Nothing
            Dim command As OleDbCommand
            command = New OleDbCommand(queryString, connection)
            connection.Open()
            result = command.ExecuteScalar()
            connection.Close()
            Return result
        Catch ex As Exception
            LogError.Write(ex, "SQLACT:GetTotalValue")
        Finally
            connection.Close()
        End Try
        Return String.Empty
    End Function
    Public Shared Function GetHighestValue(ByVal HostFramework As Act.Framework.ActFramework, ByVal queryString As String) As Object
        Dim connection As OleDbConnection = New OleDbConnection(HostFramework.CurrentACTOLEDB2.ToString)

        Try
            Dim result As Object = Nothing
            ' Follows the GetTotalValue pattern with one rewrite first: in the exact upper-case
            ' text "FROM CASE ORDER BY", CASE is wrapped in double quotes, because CASE is a
            ' reserved SQL keyword and a table of that name must be quoted. For example, SELECT
            ' MAX(x) FROM CASE ORDER BY x becomes SELECT MAX(x) FROM "CASE" ORDER BY x. Other
            ' spacing or letter case is left untouched.
            If queryString.Contains("FROM CASE ORDER BY".ToUpper) = True Then
                queryString = queryString.Replace("FROM CASE ORDER BY", "FROM " & Chr(34) & "CASE" & Chr(34) & " ORDER BY")
            End If

            Dim command As OleDbCommand
            command = New OleDbCommand(queryString, connection)
            connection.Open()
            result = command.ExecuteScalar()
            connection.Close()
            Return result
        Catch ex As Exception
            LogError.Write(ex, "SQLACT:GetHighestValue")
        Finally
            connection.Close()
        End Try
        Return String.Empty
    End Function
    ''' <summary>
    ''' Reads the second column (index 1) of every row returned by commandText over a SqlClient
    ''' connection and returns the values joined, each followed by Environment.NewLine. For example,
    ''' two rows holding A and B give A, NewLine, B, NewLine, and no rows give an empty string. Any
    ''' failure is rethrown as a new exception whose message lists the message of every exception in
    ''' the InnerException chain, each followed by two new lines; the caught exception is not
    ''' attached.
    ''' </summary>
    Public Shared Function GetHighestValueSQL(ByVal HostFramework As Act.Framework.ActFramework, ByVal commandText As String) As String
        Dim conn As SqlClient.SqlConnection = Nothing
        Dim reader As SqlClient.SqlDataReader = Nothing
        Dim result As String = String.Empty
        Try
            Try
                ' This method passes CurrentACTOLEDB to SqlClient, not the CurrentACTOLEDB2 the
                ' OLE DB methods use. A connection failure is replaced with a message carrying
                ' that string, which the outer Catch then folds into its own message.
                conn = GetConnection(HostFramework.CurrentACTOLEDB.ToString)
            Catch ex As Exception
                Throw New Exception("GetHighestValueSQL: The connection with the database can´t be established: " & HostFramework.CurrentACTOLEDB.ToString)
            End Try

            reader = SQLACTHelper.ExecuteReader(conn, CommandType.Text, commandText)
            Do While reader.Read()
                result = result & reader.GetValue(1) & System.Environment.NewLine
            Loop
        Catch ex As Exception
            Dim message As String = ""
            Dim currentException As System.Exception = ex
            Do While Not currentException Is Nothing
                message += currentException.Message & System.Environment.NewLine & System.Environment.NewLine
                currentException = currentException.InnerException
            Loop
            Dim errormessage As String = String.Format("There are some problems while trying to use the Data Access Application block, please check the following error messages: {0}" + System.Environment.NewLine + "This test requires some modifications to the Northwind database. Please make sure the database has been initialized using the SetUpDataBase.bat database script, or from the  Install Quickstart option on the Start menu.", message)
            Throw New Exception(errormessage)
        Finally
            ' The reader is disposed before the connection it reads from. Both are checked for
            ' Nothing because either may be unset when an earlier step failed.
            If Not reader Is Nothing Then CType(reader, IDisposable).Dispose()
            If Not conn Is Nothing Then CType(conn, IDisposable).Dispose()
        End Try
        Return result
    End Function
    ''' <summary>
    ''' Returns an already opened SqlConnection, which the caller owns and must dispose, as
    ''' GetHighestValueSQL does in its Finally. If opening fails, the exception leaves from here
    ''' with nothing to close.
    ''' </summary>
    Public Shared Function GetConnection(ByVal connectionString As String) As System.Data.SqlClient.SqlConnection
        Dim conn As New System.Data.SqlClient.SqlConnection(connectionString)
        conn.Open()
        Return conn
    End Function

    ''' <summary>
    ''' Maps a parent entity mode to its Act key column (CONTACTID, COMPANYID, GROUPID or
    ''' OPPORTUNITYID), keeping CONTACTID for any value not listed.
    ''' </summary>
    Public Shared Function GetKeyFieldNameACTEntity(ByVal ACTParentEntityMode As Gallanex.Common.Utilities.GallanexEnumorators.ACTParentEntityMode) As String
        Try
            Dim ACTParentEntityName As String = "CONTACTID"
            Select Case ACTParentEntityMode
                Case Gallanex.Common.Utilities.GallanexEnumorators.ACTParentEntityMode.CONTACT
                    ACTParentEntityName = "CONTACTID"
                Case Gallanex.Common.Utilities.GallanexEnumorators.ACTParentEntityMode.COMPANY
                    ACTParentEntityName = "COMPANYID"
                Case Gallanex.Common.Utilities.GallanexEnumorators.ACTParentEntityMode.GROUP
                    ACTParentEntityName = "GROUPID"
                Case Gallanex.Common.Utilities.GallanexEnumorators.ACTParentEntityMode.OPPORTUNITY
                    ACTParentEntityName = "OPPORTUNITYID"
            End Select

            Return ACTParentEntityName
        Catch ex As Exception
            LogError.Write(ex, "GetTableNameACTEntity")
        End Try
        Return String.Empty
    End Function
    ''' <summary>
    ''' Returns a custom table's key column: the managed entity name with spaces replaced by
    ''' underscores, plus ID. For example, "Order Items" gives Order_ItemsID, the name that
    ''' GetEntityDataSet's parent join expects. Errors, such as a manager with no entity, are logged
    ''' and give an empty string.
    ''' </summary>
    Public Shared Function GetKeyFieldNameCustomTable(ByVal cEntityManager As CustomSubEntityManager(Of Classes.CustomSubEntityGallanex)) As String
        Try
            Dim ParentEntityNameIDField As String = cEntityManager.ManagedEntity.Name.Replace(" ", "_") & "ID"
            Return ParentEntityNameIDField
        Catch ex As Exception
            LogError.Write(ex, "GetFieldNameCustomTable")
        End Try
        Return String.Empty
    End Function
    ''' <summary>
    ''' Maps a parent entity mode to its Act table name, with CONTACT for any value not listed; for
    ''' ACTOLEDB2, GetViewNameACTEntity returns the same four names.
    ''' </summary>
    Public Shared Function GetTableNameACTEntity(ByVal ACTParentEntityMode As Gallanex.Common.Utilities.GallanexEnumorators.ACTParentEntityMode) As String
        Try
            Dim ACTParentEntityName As String = "CONTACT"
            Select Case ACTParentEntityMode
                Case Gallanex.Common.Utilities.GallanexEnumorators.ACTParentEntityMode.CONTACT
                    ACTParentEntityName = "CONTACT"
                Case Gallanex.Common.Utilities.GallanexEnumorators.ACTParentEntityMode.COMPANY
                    ACTParentEntityName = "COMPANY"
                Case Gallanex.Common.Utilities.GallanexEnumorators.ACTParentEntityMode.GROUP
                    ACTParentEntityName = "GROUP"
                Case Gallanex.Common.Utilities.GallanexEnumorators.ACTParentEntityMode.OPPORTUNITY
                    ACTParentEntityName = "OPPORTUNITY"
            End Select

            Return ACTParentEntityName
        Catch ex As Exception
            LogError.Write(ex, "GetTableNameACTEntity")
        End Try
        Return String.Empty
    End Function
    ''' <summary>
    ''' Returns the base name used in custom-table aliases and key names: the managed entity name
    ''' with spaces replaced by underscores, so "Order Items" gives Order_Items.
    ''' </summary>
    Public Shared Function GetKeyTableNameCustomTable(ByVal cEntityManager As CustomSubEntityManager(Of Classes.CustomSubEntityGallanex)) As String
        Try
            Dim ParentEntityName As String = cEntityManager.ManagedEntity.Name.Replace(" ", "_")
            Return ParentEntityName
        Catch ex As Exception
            LogError.Write(ex, "GetTableNameCustomTable")
        End Try
        Return String.Empty
    End Function
    ''' <summary>
    ''' Returns the Act view name for a parent entity in ACTOLEDB2 mode (CONTACT, COMPANY, GROUP or
    ''' OPPORTUNITY). For the other listed modes, this method's own Catch logs the throw and turns
    ''' it into an empty string, so callers get no exception.
    ''' </summary>
    Public Shared Function GetViewNameACTEntity(ByVal ACTParentEntityMode As Gallanex.Common.Utilities.GallanexEnumorators.ACTParentEntityMode, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode) As String
        Try
            Dim ACTParentEntityName As String = "VRP_CONTACT"
            Select Case EntityDataMode
                Case GallanexEnumorators.EntityDataMode.ACTOLEDB1
                    Throw New Exception("GetViewNameACTEntity: ACTOLEDB1 -Not supported at this time.")
                Case GallanexEnumorators.EntityDataMode.ACTOLEDB2
                    Select Case ACTParentEntityMode
                        Case Gallanex.Common.Utilities.GallanexEnumorators.ACTParentEntityMode.CONTACT
                            ACTParentEntityName = "CONTACT"
                        Case Gallanex.Common.Utilities.GallanexEnumorators.ACTParentEntityMode.COMPANY
                            ACTParentEntityName = "COMPANY"
                        Case Gallanex.Common.Utilities.GallanexEnumorators.ACTParentEntityMode.GROUP
                            ACTParentEntityName = "GROUP"
                        Case Gallanex.Common.Utilities.GallanexEnumorators.ACTParentEntityMode.OPPORTUNITY
                            ACTParentEntityName = "OPPORTUNITY"
                    End Select
                Case GallanexEnumorators.EntityDataMode.ACTSDK
                    Throw New Exception("getSQLDataSet: ACTSDK -Not supported at this time.")
                Case GallanexEnumorators.EntityDataMode.SQLDataBase
                    ' Nothing here, data mode not support or implementated.
                    Throw New Exception("getSQLDataSet: SQLDataBase - Not supported at this time.")

                Case GallanexEnumorators.EntityDataMode.WebService
                    ' Nothing here, data mode not support or implementated.
                    Throw New Exception("getSQLDataSet: WebService - Not supported at this time.")
            End Select
            ACTParentEntityName = ACTParentEntityName.Replace(" ", "_").ToUpper
            Return ACTParentEntityName
        Catch ex As Exception
            LogError.Write(ex, "GetViewNameACTEntity")
        End Try
        Return String.Empty
    End Function
    ''' <summary>
    ''' Returns the custom table's name for ACTOLEDB2: the entity manager's ManagedEntity.Name, read
    ''' late-bound, with spaces turned into underscores. ACTOLEDB1 is logged and gives an empty
    ''' string, as does any failure, and other modes give an empty string without logging.
    ''' ACTParentEntityMode plays no part in the result.
    ''' </summary>
    Public Shared Function GetViewNameCustomTable(ByVal cEntityManager As Object, ByVal ACTParentEntityMode As Gallanex.Common.Utilities.GallanexEnumorators.ACTParentEntityMode, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode) As String
        Try
            Dim ReturnValue As String = String.Empty

            Select Case EntityDataMode
                Case GallanexEnumorators.EntityDataMode.ACTOLEDB1
                    Throw New Exception("GetViewNameCustomTable: ACTOLEDB1 -Not supported at this time.")
                Case GallanexEnumorators.EntityDataMode.ACTOLEDB2
                    ReturnValue = cEntityManager.ManagedEntity.Name.Replace(" ", "_")
            End Select
            Return ReturnValue
        Catch ex As Exception
            LogError.Write(ex, "GetViewNameCustomTable")
        End Try
        Return String.Empty
    End Function
    ''' <summary>
    ''' Builds the column list of the DISTINCT derived table that GetEntityDataSet joins as the
    ''' parent. The key is aliased [&lt;name&gt;ID] and each descriptor field is aliased by its bare
    ''' display name, with no table prefix. These are the names the parent alias exposes, so outer
    ''' references through that alias must use them. Large text and binary fields are replaced by
    ''' the ChildEntityName column under the field's display name.
    ''' </summary>
    Public Shared Function GetFieldsASfromCustomTableForDistinct(ByVal cEntityManager As CustomSubEntityManager(Of Classes.CustomSubEntityGallanex), ByVal ACTParentEntityMode As Gallanex.Common.Utilities.GallanexEnumorators.ACTParentEntityMode, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode) As String
        Try
            Dim ParentTableName As String = GetViewNameCustomTable(cEntityManager, ACTParentEntityMode, EntityDataMode)
            Dim ParentTableKeyName As String = GetKeyTableNameCustomTable(cEntityManager)


            Dim fields As String = String.Empty
            fields = " " & ParentTableName & ".[" & ParentTableKeyName & "ID] AS [" & ParentTableKeyName & "ID]"
            Dim fEntry As Act.Framework.ComponentModel.DBFieldDescriptor

            For Each fEntry In cEntityManager.GetFieldDescriptors
                If fEntry.ACTFieldType = Act.Framework.Database.FieldDataType.CLOB Or fEntry.ACTFieldType = Act.Framework.Database.FieldDataType.Binary Then
                    fields = fields & ", " & ParentTableName & ".[ChildEntityName] AS [" & fEntry.DisplayName & "]"
                Else
                    fields = fields & ", " & ParentTableName & ".[" & fEntry.DisplayName & "] AS [" & fEntry.DisplayName & "]"
                End If
            Next
            Return fields
        Catch ex As Exception
            LogError.Write(ex, "GetTableNameACTEntity")
        End Try
        Return String.Empty
    End Function
    ''' <summary>
    ''' Builds the select list for a custom table: the key aliased [&lt;name&gt; &lt;name&gt;ID],
    ''' then one entry per field descriptor aliased [&lt;name&gt; &lt;display name&gt;]. Large text
    ''' and binary fields read the ChildEntityName column instead of their own. In ACTOLEDB2 the
    ''' five system fields read CREATE_DATE, EDIT_DATE, RECORD_CREATOR, LAST_EDITED_BY and
    ''' RECORD_MANAGER. Example for Order_Items with a field displayed as Edit Date: "
    ''' Order_Items.[Order_ItemsID] AS [Order_Items Order_ItemsID], Order_Items.EDIT_DATE AS
    ''' [Order_Items Edit Date]".
    ''' </summary>
    Public Shared Function GetFieldsASfromCustomTable(ByVal cEntityManager As CustomSubEntityManager(Of Classes.CustomSubEntityGallanex), ByVal ACTParentEntityMode As Gallanex.Common.Utilities.GallanexEnumorators.ACTParentEntityMode, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode) As String
        Try
            Dim ParentTableName As String = GetViewNameCustomTable(cEntityManager, ACTParentEntityMode, EntityDataMode)
            Dim ParentTableKeyName As String = GetKeyTableNameCustomTable(cEntityManager)


            Dim fields As String = String.Empty
            fields = " " & ParentTableName & ".[" & ParentTableKeyName & "ID] AS [" & ParentTableKeyName & " " & ParentTableKeyName & "ID]"
            Dim fEntry As Act.Framework.ComponentModel.DBFieldDescriptor

            For Each fEntry In cEntityManager.GetFieldDescriptors
                If fEntry.ACTFieldType = Act.Framework.Database.FieldDataType.CLOB Or fEntry.ACTFieldType = Act.Framework.Database.FieldDataType.Binary Then
                    fields = fields & ", " & ParentTableName & ".[ChildEntityName] AS [" & ParentTableKeyName & " " & fEntry.DisplayName & "]"
                Else
                    Select Case EntityDataMode
                        Case GallanexEnumorators.EntityDataMode.ACTOLEDB1
                            fields = fields & ", " & ParentTableName & ".[" & fEntry.DisplayName & "] AS [" & ParentTableKeyName & " " & fEntry.DisplayName & "]"
                        Case GallanexEnumorators.EntityDataMode.ACTOLEDB2
                            Select Case fEntry.ColumnName
                                Case "CREATEDATE"
                                    fields = fields & ", " & ParentTableName & ".CREATE_DATE AS [" & ParentTableKeyName & " " & fEntry.DisplayName & "]"
                                Case "EDITDATE"
                                    fields = fields & ", " & ParentTableName & ".EDIT_DATE AS [" & ParentTableKeyName & " " & fEntry.DisplayName & "]"
                                Case "CREATEUSERNAME"
                                    fields = fields & ", " & ParentTableName & ".RECORD_CREATOR AS [" & ParentTableKeyName & " " & fEntry.DisplayName & "]"
                                Case "EDITUSERNAME"
                                    fields = fields & ", " & ParentTableName & ".LAST_EDITED_BY AS [" & ParentTableKeyName & " " & fEntry.DisplayName & "]"
                                Case "MANAGERUSERNAME"
                                    fields = fields & ", " & ParentTableName & ".RECORD_MANAGER AS [" & ParentTableKeyName & " " & fEntry.DisplayName & "]"
                                Case Else
                                    fields = fields & ", " & ParentTableName & ".[" & fEntry.DisplayName & "] AS [" & ParentTableKeyName & " " & fEntry.DisplayName & "]"

                            End Select

                        ' For these modes, non-large fields add nothing, so the list holds only
                        ' the key and any large-field entries.
                        Case GallanexEnumorators.EntityDataMode.ACTSDK
                            ' Nothing here, data mode not support or implementated.
                        Case GallanexEnumorators.EntityDataMode.SQLDataBase
                            ' Nothing here, data mode not support or implementated.
                        Case GallanexEnumorators.EntityDataMode.WebService
                            ' Nothing here, data mode not support or implementated.
                    End Select

                End If
            Next
            Return fields
        Catch ex As Exception
            LogError.Write(ex, "GetTableNameACTEntity")
        End Try
        Return String.Empty
    End Function
    ''' <summary>
    ''' Builds the Act contact select list that GetEntityDataSet appends, each entry aliased
    ''' [CONTACT &lt;display name&gt;]. Only descriptors from TBL_CONTACT are used, and the display
    ''' names Private and P_CLP70_ReferredBy are left out. Large text and binary fields read the
    ''' column named by the first string-type contact descriptor that has an Alias, or Company when
    ''' none has. COMPANY, GROUP and OPPORTUNITY produce an empty string.
    ''' </summary>
    Public Shared Function GetFieldsASfromACTTable(ByVal HostFramework As Act.Framework.ActFramework, ByVal ACTDatabasesTypes As Gallanex.Common.Classes.ACTData.ACTTableName, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode) As String
        Try
            Dim fields As String = String.Empty

            Select Case ACTDatabasesTypes
                Case Gallanex.Common.Classes.ACTData.ACTTableName.CONTACT
                    Dim ACTTableName As String = "Company"
                    Dim d As Act.Framework.Contacts.ContactFieldDescriptor
                    For Each d In HostFramework.Contacts.GetFieldDescriptors
                        If Not d.Alias Is Nothing Then
                            If d.ACTFieldType = Act.Framework.Database.FieldDataType.StringData Then
                                ACTTableName = d.Alias
                                Exit For
                            End If
                        End If
                    Next
                    Select Case EntityDataMode
                        Case GallanexEnumorators.EntityDataMode.ACTOLEDB1
                            fields = " VRP_CONTACT.[CONTACT CONTACTID] AS [CONTACT CONTACTID]"
                            Dim d2 As Act.Framework.Contacts.ContactFieldDescriptor
                            For Each d2 In HostFramework.Contacts.GetFieldDescriptors
                                Select Case d2.TableName
                                    Case "VWT_SECONDARY_CONTACT", "VWT_CONTACTACCESS"
                                    Case "TBL_CONTACT"
                                        If d2.ACTFieldType = Act.Framework.Database.FieldDataType.CLOB Or d2.ACTFieldType = Act.Framework.Database.FieldDataType.Binary Then
                                            fields = fields & ", VRP_CONTACT.[CONTACT " & ACTTableName & "] AS [CONTACT " & d2.DisplayName & "]"
                                        Else
                                            Select Case d2.DisplayName
                                                Case "Private"

                                                Case "P_CLP70_ReferredBy"
                                                    Dim temp As String = "D"

                                                Case Else
                                                    fields = fields & ", VRP_CONTACT.[CONTACT " & d2.DisplayName & "] AS [CONTACT " & d2.DisplayName & "]"
                                            End Select
                                        End If
                                    Case Else
                                End Select


                            Next
                        ' ACTOLEDB2 starts with the contact key and maps the five system fields to
                        ' their physical columns; for other fields it prefers the descriptor's
                        ' Alias over its display name as the column.
                        Case GallanexEnumorators.EntityDataMode.ACTOLEDB2
                            fields = " CONTACT.[CONTACTID] AS [CONTACT CONTACTID]"
                            Dim d2 As Act.Framework.Contacts.ContactFieldDescriptor
                            For Each d2 In HostFramework.Contacts.GetFieldDescriptors
                                Select Case d2.TableName
                                    Case "VWT_SECONDARY_CONTACT", "VWT_CONTACTACCESS"
                                    Case "TBL_CONTACT"
                                        If d2.ACTFieldType = Act.Framework.Database.FieldDataType.CLOB Or d2.ACTFieldType = Act.Framework.Database.FieldDataType.Binary Then
                                            fields = fields & ", CONTACT.[" & ACTTableName & "] AS [CONTACT " & d2.DisplayName & "]"
                                        Else
                                            Select Case d2.DisplayName
                                                Case "Private"

                                                Case "P_CLP70_ReferredBy"
                                                    Dim temp As String = "D"

                                                Case Else
                                                    Select Case d2.ColumnName
                                                        Case "CREATEDATE"
                                                            fields = fields & ", CONTACT.CREATE_DATE AS [CONTACT " & d2.DisplayName & "]"
                                                        Case "EDITDATE"
                                                            fields = fields & ", CONTACT.EDIT_DATE AS [CONTACT " & d2.DisplayName & "]"
                                                        Case "CREATEUSERNAME"
                                                            fields = fields & ", CONTACT.RECORD_CREATOR AS [CONTACT " & d2.DisplayName & "]"
                                                        Case "EDITUSERNAME"
                                                            fields = fields & ", CONTACT.LAST_EDITED_BY AS [CONTACT " & d2.DisplayName & "]"
                                                        Case "MANAGERUSERNAME"
                                                            fields = fields & ", CONTACT.RECORD_MANAGER AS [CONTACT " & d2.DisplayName & "]"
                                                        Case Else
                                                            ' In VB, comparing a String to Nothing with = is
                                                            ' also True for an empty string, so a blank Alias
                                                            ' falls back to the display name just like an absent
                                                            ' one.
                                                            If d2.Alias = Nothing = False Then
                                                                fields = fields & ", CONTACT.[" & d2.Alias & "] AS [CONTACT " & d2.DisplayName & "]"
                                                            Else
                                                                fields = fields & ", CONTACT.[" & d2.DisplayName & "] AS [CONTACT " & d2.DisplayName & "]"
                                                            End If
                                                    End Select
                                            End Select
                                        End If
                                    Case Else
                                End Select


                            Next

                        Case Else
                            Throw New Exception("GetFieldsASfromACTTable: EntityDataMode not supported")
                    End Select
                Case Gallanex.Common.Classes.ACTData.ACTTableName.COMPANY

                Case Gallanex.Common.Classes.ACTData.ACTTableName.GROUP

                Case Gallanex.Common.Classes.ACTData.ACTTableName.OPPORTUNITY

            End Select
            Return fields
        Catch ex As Exception
            LogError.Write(ex, "GetTableNameACTEntity")
        End Try
        Return String.Empty
    End Function
    ''' <summary>
    ''' Builds the join condition that links a custom table to its Act parent through the link table
    ''' &lt;parent&gt;_&lt;entity&gt;, the shape GetEntityDataSet's comma-joined FROM needs. Example
    ''' with parent CONTACT and entity Order_Items: " (Order_Items.Order_ItemsID =
    ''' CONTACT_Order_Items.Order_ItemsID) AND (CONTACT_Order_Items.CONTACTID = CONTACT.CONTACTID)".
    ''' ACTOLEDB1 is logged and gives an empty string, and other modes give an empty string. With no
    ''' declared return type, callers receive the String as Object.
    ''' </summary>
    Public Shared Function GetWhereStringforParent(ByVal EntityName As String, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode)
        Dim ReturnString As String = String.Empty
        Try
            Dim ParentEntityName As String
            Select Case EntityDataMode
                Case GallanexEnumorators.EntityDataMode.ACTOLEDB1
                    Throw New Exception("GetWhereStringforParent: ACTOLEDB1 -Not supported at this time.")
                Case GallanexEnumorators.EntityDataMode.ACTOLEDB2
                    ParentEntityName = "CONTACT"
                    Select Case EntityDataMode
                        Case GallanexEnumorators.ACTParentEntityMode.COMPANY
                            ParentEntityName = "COMPANY"
                        Case GallanexEnumorators.ACTParentEntityMode.CONTACT
                            ParentEntityName = "CONTACT"
                        Case GallanexEnumorators.ACTParentEntityMode.GROUP
                            ParentEntityName = "GROUP"
                        Case GallanexEnumorators.ACTParentEntityMode.OPPORTUNITY
                            ParentEntityName = "OPPORTUNITY"
                    End Select

                    ReturnString = " (" & EntityName & "." & EntityName & "ID = " & ParentEntityName & "_" & EntityName & "." & EntityName & "ID) AND (" & ParentEntityName & "_" & EntityName & "." & ParentEntityName & "ID = " & ParentEntityName & "." & ParentEntityName & "ID)"

            End Select


        Catch ex As Exception
            LogError.Write(ex, "GetWhereStringforParent")
        End Try
        Return ReturnString
    End Function
    ''' <summary>
    ''' Returns WHERE conditions joining an entity view to each contact spill-over table that holds
    ''' a contact field. It pairs with the table list and field list built by the next two
    ''' functions. Only CONTACT descriptors are scanned, skipping large fields and those from
    ''' TBL_CONTACT, VWT_SECONDARY_CONTACT and VWT_CONTACTACCESS. A table name starting with
    ''' CUST_ContactsTable1, 2 or 3 adds that table's condition. Example with EntityView CONTACT,
    ''' ACTOLEDB2 and fields in tables 1 and 3: " CONTACT.[CONTACTID] = CONTACTS_TABLE_1.[CONTACTS
    ''' TABLE 1 CONTACTID]  AND  CONTACT.[CONTACTID] = CONTACTS_TABLE_3.[CONTACTS TABLE 3 CONTACTID]
    ''' ".
    ''' </summary>
    Public Shared Function GetRelationsFromACTSpillOverTables(ByVal HostFramework As Act.Framework.ActFramework, ByVal ACTDatabasesTypes As Gallanex.Common.Classes.ACTData.ACTTableName, ByVal EntityView As String, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode) As String
        Try
            Dim components As New ArrayList
            Select Case ACTDatabasesTypes
                Case Gallanex.Common.Classes.ACTData.ACTTableName.CONTACT
                    Dim d As Act.Framework.Contacts.ContactFieldDescriptor
                    For Each d In HostFramework.Contacts.GetFieldDescriptors
                        If d.ACTFieldType = Act.Framework.Database.FieldDataType.CLOB Or d.ACTFieldType = Act.Framework.Database.FieldDataType.Binary Then

                        Else
                            Select Case d.TableName
                                Case "TBL_CONTACT", "VWT_SECONDARY_CONTACT"
                                Case "VWT_CONTACTACCESS"
                                Case Else
                                    Select Case EntityDataMode
                                        Case GallanexEnumorators.EntityDataMode.ACTOLEDB1
                                            If d.TableName.StartsWith("CUST_ContactsTable1") = True Then
                                                Dim NewComponent As String = " " & EntityView & ".[CONTACTID] = VRP_CONTACTS_TABLE_1.[CONTACTS TABLE 1 CONTACTID] "
                                                ' LastIndexOf finds an equal string already in the
                                                ' list, so each spill-over table contributes its
                                                ' condition once however many of its fields appear.
                                                ' The order follows the first field seen for each
                                                ' table.
                                                If components.LastIndexOf(NewComponent) = -1 Then
                                                    components.Add(NewComponent)
                                                End If
                                            ElseIf d.TableName.StartsWith("CUST_ContactsTable2") = True Then
                                                Dim NewComponent As String = " " & EntityView & ".[CONTACTID] = VRP_CONTACTS_TABLE_2.[CONTACTS TABLE 2 CONTACTID] "
                                                If components.LastIndexOf(NewComponent) = -1 Then
                                                    components.Add(NewComponent)
                                                End If
                                            ElseIf d.TableName.StartsWith("CUST_ContactsTable3") = True Then
                                                Dim NewComponent As String = " " & EntityView & ".[CONTACTID] = VRP_CONTACTS_TABLE_3.[CONTACTS TABLE 3 CONTACTID] "
                                                If components.LastIndexOf(NewComponent) = -1 Then
                                                    components.Add(NewComponent)
                                                End If
                                            End If
                                        Case GallanexEnumorators.EntityDataMode.ACTOLEDB2
                                            If d.TableName.StartsWith("CUST_ContactsTable1") = True Then
                                                Dim NewComponent As String = " " & EntityView & ".[CONTACTID] = CONTACTS_TABLE_1.[CONTACTS TABLE 1 CONTACTID] "
                                                If components.LastIndexOf(NewComponent) = -1 Then
                                                    components.Add(NewComponent)
                                                End If
                                            ElseIf d.TableName.StartsWith("CUST_ContactsTable2") = True Then
                                                Dim NewComponent As String = " " & EntityView & ".[CONTACTID] = CONTACTS_TABLE_2.[CONTACTS TABLE 2 CONTACTID] "
                                                If components.LastIndexOf(NewComponent) = -1 Then
                                                    components.Add(NewComponent)
                                                End If
                                            ElseIf d.TableName.StartsWith("CUST_ContactsTable3") = True Then
                                                Dim NewComponent As String = " " & EntityView & ".[CONTACTID] = CONTACTS_TABLE_3.[CONTACTS TABLE 3 CONTACTID] "
                                                If components.LastIndexOf(NewComponent) = -1 Then
                                                    components.Add(NewComponent)
                                                End If
                                            End If
                                        Case Else
                                            ' An unsupported mode throws only when a spill-over
                                            ' descriptor is reached, so a contact schema without
                                            ' such fields returns an empty string in any mode. The
                                            ' Catch below logs and rethrows the throw.
                                            Throw New Exception("GetRelationsFromACTSpillOverTables: EntityDataMode not supported")
                                    End Select
                            End Select

                        End If
                    Next

                Case Gallanex.Common.Classes.ACTData.ACTTableName.COMPANY

                Case Gallanex.Common.Classes.ACTData.ACTTableName.GROUP

                Case Gallanex.Common.Classes.ACTData.ACTTableName.OPPORTUNITY

            End Select
            Dim fields As String = String.Empty
            Dim I As Integer
            For I = 0 To components.Count - 1
                fields = fields & IIf(fields = String.Empty, "", " AND ") & components(I)


            Next
            Return fields
        Catch ex As Exception
            LogError.Write(ex, "GetRelationsFromACTSpillOverTables")
            Throw ex
        End Try
        Return String.Empty
    End Function
    ''' <summary>
    ''' Returns the comma-separated names of the spill-over views that hold contact fields, in
    ''' first-seen order and without duplicates. For example, ACTOLEDB2 gives
    ''' "CONTACTS_TABLE_1,CONTACTS_TABLE_3", and ACTOLEDB1 gives the VRP_ names. The scan and
    ''' skipping rules match GetRelationsFromACTSpillOverTables. Any exception, including the
    ''' unsupported-mode throw, is caught without logging and gives an empty string.
    ''' </summary>
    Public Shared Function GetTablesFromACTSpillOverTables(ByVal HostFramework As Act.Framework.ActFramework _
                            , ByVal ACTDatabasesTypes As Gallanex.Common.Classes.ACTData.ACTTableName _
                            , ByVal EntityDataMode As GallanexEnumorators.EntityDataMode) As String

        Try
            Dim components As New ArrayList
            Select Case ACTDatabasesTypes
                Case Gallanex.Common.Classes.ACTData.ACTTableName.CONTACT
                    Dim d As Act.Framework.Contacts.ContactFieldDescriptor
                    For Each d In HostFramework.Contacts.GetFieldDescriptors
                        If d.ACTFieldType = Act.Framework.Database.FieldDataType.CLOB Or d.ACTFieldType = Act.Framework.Database.FieldDataType.Binary Then

                        Else
                            Select Case d.TableName
                                Case "TBL_CONTACT", "VWT_SECONDARY_CONTACT"
                                Case "VWT_CONTACTACCESS"
                                Case Else
                                    Select Case EntityDataMode
                                        Case GallanexEnumorators.EntityDataMode.ACTOLEDB1
                                            If d.TableName.StartsWith("CUST_ContactsTable1") = True Then
                                                Dim NewComponent As String = "VRP_CONTACTS_TABLE_1"
                                                If components.LastIndexOf(NewComponent) = -1 Then
                                                    components.Add(NewComponent)
                                                End If
                                            ElseIf d.TableName.StartsWith("CUST_ContactsTable2") = True Then
                                                Dim NewComponent As String = "VRP_CONTACTS_TABLE_2"
                                                If components.LastIndexOf(NewComponent) = -1 Then
                                                    components.Add(NewComponent)
                                                End If
                                            ElseIf d.TableName.StartsWith("CUST_ContactsTable3") = True Then
                                                Dim NewComponent As String = "VRP_CONTACTS_TABLE_3"
                                                If components.LastIndexOf(NewComponent) = -1 Then
                                                    components.Add(NewComponent)
                                                End If
                                            End If
                                        Case GallanexEnumorators.EntityDataMode.ACTOLEDB2
                                            If d.TableName.StartsWith("CUST_ContactsTable1") = True Then
                                                Dim NewComponent As String = "CONTACTS_TABLE_1"
                                                If components.LastIndexOf(NewComponent) = -1 Then
                                                    components.Add(NewComponent)
                                                End If
                                            ElseIf d.TableName.StartsWith("CUST_ContactsTable2") = True Then
                                                Dim NewComponent As String = "CONTACTS_TABLE_2"
                                                If components.LastIndexOf(NewComponent) = -1 Then
                                                    components.Add(NewComponent)
                                                End If
                                            ElseIf d.TableName.StartsWith("CUST_ContactsTable3") = True Then
                                                Dim NewComponent As String = "CONTACTS_TABLE_3"
                                                If components.LastIndexOf(NewComponent) = -1 Then
                                                    components.Add(NewComponent)
                                                End If
                                            End If
                                        Case Else
                                            Throw New Exception("GetTablesFromACTSpillOverTables: EntityDataMode not supported")
                                    End Select
                            End Select

                        End If
                    Next

                Case Gallanex.Common.Classes.ACTData.ACTTableName.COMPANY

                Case Gallanex.Common.Classes.ACTData.ACTTableName.GROUP

                Case Gallanex.Common.Classes.ACTData.ACTTableName.OPPORTUNITY

            End Select
            Dim fields As String = String.Empty
            Dim I As Integer
            For I = 0 To components.Count - 1
                fields = fields & IIf(fields = String.Empty, "", ",") & components(I)
            Next
            Return fields
        Catch ex As Exception
        End Try
        Return String.Empty
    End Function
    ''' <summary>
    ''' Returns select-list entries for contact fields stored in spill-over tables, each aliased
    ''' [CONTACT &lt;display name&gt;]. The first matching field also seeds the list with its
    ''' table's ContactID aliased [CONTACT1 ContactID]. That seed is added once for the whole list,
    ''' from whichever spill-over table is met first. Unsupported modes add nothing, and any
    ''' exception gives an empty string.
    ''' </summary>
    Public Shared Function GetFieldsFromACTSpillOverTables(ByVal HostFramework As Act.Framework.ActFramework _
                            , ByVal ACTDatabasesTypes As Gallanex.Common.Classes.ACTData.ACTTableName _
                            , ByVal EntityDataMode As GallanexEnumorators.EntityDataMode) As String
        Try
            Dim myFields As String = String.Empty
            Select Case ACTDatabasesTypes
                Case Gallanex.Common.Classes.ACTData.ACTTableName.CONTACT
                    Dim d As Act.Framework.Contacts.ContactFieldDescriptor
                    For Each d In HostFramework.Contacts.GetFieldDescriptors
                        If d.ACTFieldType = Act.Framework.Database.FieldDataType.CLOB Or d.ACTFieldType = Act.Framework.Database.FieldDataType.Binary Then

                        Else
                            Select Case d.TableName
                                Case "TBL_CONTACT", "VWT_SECONDARY_CONTACT"
                                Case "VWT_CONTACTACCESS"
                                Case Else
                                    Select Case EntityDataMode
                                        Case GallanexEnumorators.EntityDataMode.ACTOLEDB1
                                            If d.TableName.StartsWith("CUST_ContactsTable1") = True Then
                                                If myFields = String.Empty Then
                                                    myFields = " VRP_CONTACTS_TABLE_1.[CONTACTS TABLE 1 ContactID] AS [CONTACT1 ContactID]"
                                                End If
                                                ' The IIf separator is always a comma here, because
                                                ' the seed above has made the list non-empty.
                                                ' Example for a table 1 field City: ",
                                                ' VRP_CONTACTS_TABLE_1.[CONTACTS TABLE 1 City] AS
                                                ' [CONTACT City]" is appended.
                                                myFields = myFields & IIf(myFields = String.Empty, "", ",") & " VRP_CONTACTS_TABLE_1.[CONTACTS TABLE 1 " & d.DisplayName & "] AS [CONTACT " & d.DisplayName & "]"

                                            ElseIf d.TableName.StartsWith("CUST_ContactsTable2") = True Then
                                                If myFields = String.Empty Then
                                                    myFields = " VRP_CONTACTS_TABLE_2.[CONTACTS TABLE 2 ContactID] AS [CONTACT1 ContactID]"
                                                End If
                                                myFields = myFields & IIf(myFields = String.Empty, "", ",") & " VRP_CONTACTS_TABLE_2.[CONTACTS TABLE 2 " & d.DisplayName & "] AS [CONTACT " & d.DisplayName & "]"

                                            ElseIf d.TableName.StartsWith("CUST_ContactsTable3") = True Then
                                                If myFields = String.Empty Then
                                                    myFields = " VRP_CONTACTS_TABLE_3.[CONTACTS TABLE 3 ContactID] AS [CONTACT1 ContactID]"
                                                End If
                                                myFields = myFields & IIf(myFields = String.Empty, "", ",") & " VRP_CONTACTS_TABLE_3.[CONTACTS TABLE 3 " & d.DisplayName & "] AS [CONTACT " & d.DisplayName & "]"

                                            End If
                                        Case GallanexEnumorators.EntityDataMode.ACTOLEDB2
                                            If d.TableName.StartsWith("CUST_ContactsTable1") = True Then
                                                If myFields = String.Empty Then
                                                    myFields = " CONTACTS_TABLE_1.[CONTACTS TABLE 1 ContactID] AS [CONTACT1 ContactID]"
                                                End If
                                                myFields = myFields & IIf(myFields = String.Empty, "", ",") & " CONTACTS_TABLE_1.[CONTACTS TABLE 1 " & d.DisplayName & "] AS [CONTACT " & d.DisplayName & "]"

                                            ElseIf d.TableName.StartsWith("CUST_ContactsTable2") = True Then
                                                If myFields = String.Empty Then
                                                    myFields = " CONTACTS_TABLE_2.[CONTACTS TABLE 2 ContactID] AS [CONTACT1 ContactID]"
                                                End If
                                                myFields = myFields & IIf(myFields = String.Empty, "", ",") & " CONTACTS_TABLE_2.[CONTACTS TABLE 2 " & d.DisplayName & "] AS [CONTACT " & d.DisplayName & "]"

                                            ElseIf d.TableName.StartsWith("CUST_ContactsTable3") = True Then
                                                If myFields = String.Empty Then
                                                    myFields = " CONTACTS_TABLE_3.[CONTACTS TABLE 3 ContactID] AS [CONTACT1 ContactID]"
                                                End If
                                                myFields = myFields & IIf(myFields = String.Empty, "", ",") & " CONTACTS_TABLE_3.[CONTACTS TABLE 3 " & d.DisplayName & "] AS [CONTACT " & d.DisplayName & "]"

                                            End If
                                        Case Else

                                    End Select
                            End Select

                        End If
                    Next

                Case Gallanex.Common.Classes.ACTData.ACTTableName.COMPANY

                Case Gallanex.Common.Classes.ACTData.ACTTableName.GROUP

                Case Gallanex.Common.Classes.ACTData.ACTTableName.OPPORTUNITY

            End Select

            Return myFields
        Catch
        End Try
        Return String.Empty
    End Function

    ''' <summary>
    ''' Returns the first row of a custom relation table filtered by whichever of parent id, parent
    ''' name, child id and child name are given, or Nothing when no row matches. A Guid equal to
    ''' Nothing, or a name that is Nothing, adds no filter, so passing none of them reads the whole
    ''' table. Names have their single quotes doubled. sOrder is appended verbatim and must carry
    ''' its own ORDER BY to decide which row comes first.
    ''' </summary>
    Public Shared Function GetRelationEntityDataRow(ByVal HostFramework As Act.Framework.ActFramework, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, ByVal cEntityManager As Object, ByVal ParentEntityID As System.Guid, ByVal ParentEntityName As String, ByVal ChildEntityID As System.Guid, ByVal ChildEntityName As String, ByVal sOrder As String) As DataRow
        Try
            Dim DS As DataSet
            Dim ACTParentEntityMode As GallanexEnumorators.ACTParentEntityMode = GallanexEnumorators.ACTParentEntityMode.CONTACT
            If ChildEntityID.ToString = "00000000-0000-0000-0000-000000000000" Then ChildEntityID = Nothing
            If ParentEntityID.ToString = "00000000-0000-0000-0000-000000000000" Then ParentEntityID = Nothing

            ACTParentEntityMode = GallanexEnumorators.ACTParentEntityMode.CONTACT

            ' The parent mode passed here has no effect, because GetViewNameCustomTable takes the
            ' name from the entity manager and the data mode only.
            Dim CustomTableName As String = GetViewNameCustomTable(cEntityManager, ACTParentEntityMode, EntityDataMode)
            Dim SelectClause As String = String.Empty
            Dim FromClause As String = String.Empty
            Dim WhereClause As String = String.Empty

            If sOrder Is Nothing = True Then sOrder = String.Empty

            SelectClause = "SELECT     " & CustomTableName & ".* "
            FromClause = "FROM       " & CustomTableName & " "
            If ParentEntityID <> Nothing Then
                ' Filters are joined with AND in a fixed order. Example: parent id g and child
                ' name O'Neil on Order_Items give "WHERE  Order_Items.[ParentEntityID] = 'g' AND
                ' Order_Items.[ChildEntityName] = 'O''Neil'". That text reaches the provider with
                ' its brackets rewritten to double quotes.
                WhereClause = WhereClause & IIf(WhereClause.Length = 0, "", " AND ") & CustomTableName & ".[ParentEntityID] = '" & ParentEntityID.ToString & "'"
            End If
            If ParentEntityName Is Nothing = False Then
                WhereClause = WhereClause & IIf(WhereClause.Length = 0, "", " AND ") & CustomTableName & ".[ParentEntityName] = '" & ParentEntityName.Replace("'", "''") & "'"
            End If
            If ChildEntityID <> Nothing Then
                WhereClause = WhereClause & IIf(WhereClause.Length = 0, "", " AND ") & CustomTableName & ".[ChildEntityID] = '" & ChildEntityID.ToString & "'"
            End If
            If ChildEntityName Is Nothing = False Then
                WhereClause = WhereClause & IIf(WhereClause.Length = 0, "", " AND ") & CustomTableName & ".[ChildEntityName] = '" & ChildEntityName.Replace("'", "''") & "'"
            End If
            If WhereClause.Length > 0 Then WhereClause = "WHERE  " & WhereClause
            DS = New DataSet
            DS = SQL.getSQLDataSet(HostFramework, EntityDataMode, SelectClause & " " & FromClause & " " & WhereClause & " " & sOrder)

            If DS Is Nothing = False Then
                If DS.Tables.Count = 0 Then
                    Return Nothing
                ElseIf DS.Tables(0).Rows.Count = 0 Then
                    Return Nothing
                Else
                    Return DS.Tables(0).Rows(0)
                End If

            End If

            Return Nothing
        Catch ex As Exception
            Throw ex
        End Try


    End Function
    ''' <summary>
    ''' Applies the same filters and query shape as GetRelationEntityDataRow but returns the whole
    ''' DataSet from getSQLDataSet, with the rows in its EntityItems table; an empty table, not
    ''' Nothing, means no match. The argument order differs, with sOrder coming before the ids and
    ''' names.
    ''' </summary>
    Public Shared Function GetRelationEntityDataSet(ByVal HostFramework As Act.Framework.ActFramework, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, ByVal cEntityManager As Object, ByVal sOrder As String, ByVal ParentEntityID As System.Guid, ByVal ParentEntityName As String, ByVal ChildEntityID As System.Guid, ByVal ChildEntityName As String) As DataSet
        Try
            Dim DS As DataSet
            Dim ACTParentEntityMode As GallanexEnumorators.ACTParentEntityMode = GallanexEnumorators.ACTParentEntityMode.CONTACT
            ACTParentEntityMode = GallanexEnumorators.ACTParentEntityMode.CONTACT

            Dim CustomTableName As String = GetViewNameCustomTable(cEntityManager, ACTParentEntityMode, EntityDataMode)
            Dim SelectClause As String = String.Empty
            Dim FromClause As String = String.Empty
            Dim WhereClause As String = String.Empty

            If sOrder Is Nothing = True Then sOrder = String.Empty

            SelectClause = "SELECT     " & CustomTableName & ".* "
            FromClause = "FROM       " & CustomTableName & " "
            If ParentEntityID <> Nothing Then
                WhereClause = WhereClause & IIf(WhereClause.Length = 0, "", " AND ") & CustomTableName & ".[ParentEntityID] = '" & ParentEntityID.ToString & "'"
            End If
            If ParentEntityName Is Nothing = False Then
                WhereClause = WhereClause & IIf(WhereClause.Length = 0, "", " AND ") & CustomTableName & ".[ParentEntityName] = '" & ParentEntityName.Replace("'", "''") & "'"
            End If
            If ChildEntityID <> Nothing Then
                WhereClause = WhereClause & IIf(WhereClause.Length = 0, "", " AND ") & CustomTableName & ".[ChildEntityID] = '" & ChildEntityID.ToString & "'"
            End If
            If ChildEntityName Is Nothing = False Then
                WhereClause = WhereClause & IIf(WhereClause.Length = 0, "", " AND ") & CustomTableName & ".[ChildEntityName] = '" & ChildEntityName.Replace("'", "''") & "'"
            End If
            If WhereClause.Length > 0 Then WhereClause = "WHERE  " & WhereClause
            DS = New DataSet
            DS = SQL.getSQLDataSet(HostFramework, EntityDataMode, SelectClause & " " & FromClause & " " & WhereClause & " " & sOrder)

            Return DS

        Catch ex As Exception
            Throw ex
        End Try


    End Function

    ''' <summary>
    ''' Rewrites SQL Server bracket quoting into double-quote quoting for the OLE DB runners,
    ''' scanning character by character with two flags. A single quote outside brackets toggles the
    ''' literal flag, so literal text is copied unchanged. Outside literals each [ or ] becomes a
    ''' double quote, and inBracket keeps an apostrophe inside an identifier from starting a
    ''' literal. Example: SELECT [O'Brien].[X] FROM T WHERE N='[a]' becomes SELECT "O'Brien"."X"
    ''' FROM T WHERE N='[a]'. A doubled '' inside a literal toggles twice, leaving the literal open.
    ''' </summary>
    Private Shared Function QuoteBracketIdentifiers(sql As String) As String
        Dim sb As New System.Text.StringBuilder(sql.Length)
        Dim inLiteral As Boolean = False
        Dim inBracket As Boolean = False
        For Each c As Char In sql
            If c = "'"c AndAlso Not inBracket Then
                inLiteral = Not inLiteral
                sb.Append(c)
            ElseIf Not inLiteral AndAlso (c = "["c OrElse c = "]"c) Then
                inBracket = (c = "["c)
                sb.Append(Chr(34))
            Else
                sb.Append(c)
            End If
        Next
        Return sb.ToString()
    End Function



End Class
