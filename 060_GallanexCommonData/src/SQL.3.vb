' Supplies the SQL helpers of the shared SQL class: a filter that decides whether a table's field
' may appear in a generated SELECT list, and a family of query runners that return a DataSet or
' DataTable over OleDb. The overloads that take separate clause fragments prepend missing SELECT,
' FROM, WHERE, GROUP BY and ORDER BY keywords, join the fragments in that order and hand the
' finished text to a three-argument getSQLDataSet. The runners check the data mode, turn
' square-bracket identifiers into double-quoted ones through QuoteBracketIdentifiers, and fill the
' result from a connection built on either a supplied connection string or
' HostFramework.CurrentACTOLEDB2. Failures are either logged and rethrown or wrapped in a new
' exception whose inner message carries the SQL text.
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.Contacts
Imports Act.Framework.Entities
Imports Act.Framework.Opportunities
Imports Act.Framework.CStructs
Imports Act.Invoices
Imports Gallanex.Common.Utilities

Imports System.Data.SqlClient


Partial Public Class SQL


    ''' <summary>
    ''' Returns True unless the field is recognised as one to keep out of a SELECT for that table,
    ''' so any table or field not named below is accepted. For example, ("activity", "Details")
    ''' gives True and ("Activity", "is_deleted") gives False.
    ''' </summary>
    Public Shared Function AddFieldinSQLSelect(HostFramework As ActFramework, TableName As String, Fieldname As String) As Boolean

        Try


            ' Upper-casing both inputs makes matching against the upper-case Case labels
            ' case-insensitive; the upper-cased field name is also what the contact lookup
            ' receives.
            TableName = TableName.ToUpper
            Fieldname = Fieldname.ToUpper

            Dim bReturn As Boolean = True
            Select Case TableName
                Case Is = "CONTACT"
                    Dim tmpfd As ContactFieldDescriptor
                    ' With no HostFramework the contact lookup is skipped and the field is
                    ' accepted.
                    If Not HostFramework Is Nothing Then
                        tmpfd = Nothing
                        ' For contacts, a field is accepted only when a descriptor is found for
                        ' it; a Nothing result rejects it.
                        tmpfd = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY(Fieldname, HostFramework)
                        If tmpfd Is Nothing Then
                            bReturn = False
                        End If
                    End If
                ' For opportunities, only ASSOCIATED_WITH is rejected and every other field
                ' passes.
                Case Is = "OPPORTUNITY"
                    Select Case Fieldname
                        Case Is = "ASSOCIATED_WITH"
                            bReturn = False
                    End Select

                Case Is = "ACTIVITY"
                    ' Activity fields are listed one by one; labels with no statement under them,
                    ' such as ALARMED or DETAILS, leave bReturn True, because VB Select Case never
                    ' falls through to the next Case.
                    Select Case Fieldname
                        Case Is = "ACCESSOR_ACTIVITYID"
                            bReturn = False
                        Case Is = "ACCESSORID"
                            bReturn = False
                        Case Is = "ACKNOWLEDGED"
                            bReturn = False
                        Case Is = "ACTIVITYID"
                            bReturn = False
                        Case Is = "ACTIVITYPRIORITYID"
                            bReturn = False
                        Case Is = "ACTIVITYSERIESAPPLIEDID"
                            bReturn = False
                        Case Is = "ACTIVITYTYPEID"
                            bReturn = False
                        Case Is = "ALARMCLEARED_DATES"
                            bReturn = False
                        Case Is = "ALARMED"
                        Case Is = "ALL_DAY_BANNER"
                            bReturn = False
                        Case Is = "BANNER_COLOR"
                            bReturn = False
                        Case Is = "BASE_RECORD"
                            bReturn = False
                        Case Is = "CLEARED"
                        Case Is = "CLEARED_DATES"
                        Case Is = "CREATE_DATE"
                        Case Is = "DELETED"
                            bReturn = False
                        Case Is = "DELETED_DATES"
                            bReturn = False
                        Case Is = "DETAILS"
                        Case Is = "DURATION"
                        Case Is = "EDIT_DATE"
                        Case Is = "END_DATE_TIME"
                        Case Is = "EVENT"
                            bReturn = False
                        Case Is = "EXTERNAL_ID"
                            bReturn = False
                        Case Is = "INVITATION_SENT"
                            bReturn = False
                        Case Is = "IS_ACKNOWLEDGED"
                            bReturn = False
                        Case Is = "IS_ALARMED"
                            bReturn = False
                        Case Is = "IS_ALL_DAY_BANNER"
                            bReturn = False
                        Case Is = "IS_BASE_RECORD"
                            bReturn = False
                        Case Is = "IS_CLEARED"
                        Case Is = "IS_DELETED"
                            bReturn = False
                        Case Is = "IS_EVENT"
                            bReturn = False
                        Case Is = "IS_INVITATION_SENT"
                            bReturn = False
                        Case Is = "IS_PRIVATE"
                        Case Is = "IS_RECURENDLESS"
                            bReturn = False
                        Case Is = "IS_TIMELESS"
                            bReturn = False
                        Case Is = "LAST_EDITED_BY"
                        Case Is = "LEAD_MINUTES"
                            bReturn = False
                        Case Is = "LOCATION"
                        Case Is = "PRIORITY"
                        Case Is = "PRIVATE"
                        Case Is = "RECORD_CREATOR"
                        Case Is = "RECURENDLESS"
                            bReturn = False
                        Case Is = "RECURRING_END_DATE"
                            bReturn = False
                        Case Is = "REGARDING"
                        Case Is = "START_DATE_TIME"
                        Case Is = "STATUSEXCEPTION_DATES"
                            bReturn = False
                        Case Is = "TIMELESS"
                        Case Is = "TZ_BIAS"
                            bReturn = False
                        Case Is = "TZ_DAYLIGHT_BIAS"
                            bReturn = False
                        Case Is = "TZ_STANDARD_BIAS"
                            bReturn = False
                        Case Is = "WF_CONTEXTID"
                            bReturn = False
                        Case Is = "WF_INSTANCEID"
                            bReturn = False
                    End Select
                ' Every table other than contacts, opportunities and activities rejects these six
                ' parent/child and list-layout columns.
                Case Else
                    Select Case Fieldname
                        Case Is = "CHILDENTITYID"
                            bReturn = False
                        Case Is = "CHILDENTITYNAME"
                            bReturn = False
                        Case Is = "COLORINLIST"
                            bReturn = False
                        Case Is = "PARENTENTITYID"
                            bReturn = False
                        Case Is = "PARENTENTITYNAME"
                            bReturn = False
                        Case Is = "POSITIONINLIST"
                            bReturn = False
                    End Select
            End Select
            Return bReturn

        Catch ex As Exception

            Throw ex

        End Try

    End Function

    ''' <summary>
    ''' Behaves like the HostFramework three-argument getSQLDataSet, but allows a much longer
    ''' command timeout and logs failures before wrapping them.
    ''' </summary>
    Public Shared Function getSQLDataSetWeb(HostFramework As ActFramework,
                                            EntityDataMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityDataMode,
                                           sSelectCommand As String) As DataSet

        Dim resultDataSet As New DataSet()
        Dim oConnection As System.Data.OleDb.OleDbConnection = Nothing

        Try

            ' Of the listed modes, only ACTOLEDB2 gets past this check; each of the others throws
            ' at once, and that exception is then caught and wrapped below.
            Select Case EntityDataMode
                Case Is = GallanexEnumorators.EntityDataMode.ACTOLEDB1
                    Throw New Exception("getSQLDataSet: ACTOLEDB1 -Not supported at this time.")
                Case Is = GallanexEnumorators.EntityDataMode.ACTOLEDB2
                    oConnection = New System.Data.OleDb.OleDbConnection(HostFramework.CurrentACTOLEDB2)
                Case Is = GallanexEnumorators.EntityDataMode.ACTSDK
                    Throw New Exception("getSQLDataSet: ACTSDK -Not supported at this time.")
                Case Is = GallanexEnumorators.EntityDataMode.SQLDataBase
                    Throw New Exception("getSQLDataSet: SQLDataBase - Not supported at this time.")
                Case Is = GallanexEnumorators.EntityDataMode.WebService
                    Throw New Exception("getSQLDataSet: WebService - Not supported at this time.")

            End Select


            ' The rewrite happens before the catch block reads sSelectCommand, so a failure after
            ' this point reports the double-quoted form of the SQL.
            sSelectCommand = QuoteBracketIdentifiers(sSelectCommand)
            Dim command As New System.Data.OleDb.OleDbCommand(sSelectCommand, New System.Data.OleDb.OleDbConnection(HostFramework.CurrentACTOLEDB2))
            ' CommandTimeout is in seconds, so 6000 allows 100 minutes, against 600 (10 minutes)
            ' in the other runners.
            command.CommandTimeout = 6000
            Using adapter As New System.Data.OleDb.OleDbDataAdapter(command)
                Dim resultDataTable As New DataTable("EntityItems")
                ' DbDataAdapter.Fill opens a closed connection for the call and closes it again,
                ' so no explicit Open is needed; the rows land in a table named "EntityItems".
                adapter.Fill(resultDataSet, "EntityItems")
                Return resultDataSet

            End Using

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "getSQLDataSet")
            ' The new exception's message is just "getSQLDataSet" and its inner exception's
            ' message is the SQL text. The original exception is only logged, not chained.
            Throw New Exception("getSQLDataSet", New Exception(sSelectCommand))

        Finally


        End Try

    End Function


    ''' <summary>
    ''' Builds one statement from separate clause fragments and runs it on the supplied connection
    ''' string. For example, ("Name", "CONTACT", "", "Name") becomes "SELECT Name FROM CONTACT
    ''' ORDER BY Name"; the empty WHERE leaves a double space, which SQL ignores.
    ''' </summary>
    Public Shared Function getSQLDataSet(ConnectString As String,
                                       EntityDataMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityDataMode,
                                 SelectString As String, FromString As String, WhereString As String, OrderString As String) As DataSet


        Dim sCommand As String = String.Empty

        ' The prefix test needs the keyword followed by a space, so a fragment must either omit
        ' the keyword or include it with that space. SelectString and FromString must not be
        ' Nothing, because ToUpper would throw.
        If SelectString.ToUpper.StartsWith("SELECT ") = False Then SelectString = "SELECT " + SelectString
        If FromString.ToUpper.StartsWith("FROM ") = False Then FromString = "FROM " + FromString
        ' In VB a Nothing string equals String.Empty, so a Nothing WHERE or ORDER fragment is
        ' skipped here and adds nothing when concatenated.
        If WhereString <> String.Empty Then
            If WhereString.ToUpper.StartsWith("WHERE ") = False Then WhereString = "WHERE " + WhereString
        End If
        If OrderString <> String.Empty Then
            ' An order fragment already starting with GROUP BY is kept as it is, so grouping can
            ' be passed through the order slot.
            If OrderString.ToUpper.StartsWith("ORDER BY ") = False And OrderString.ToUpper.StartsWith("GROUP BY ") = False Then OrderString = "ORDER BY " + OrderString
        End If

        sCommand = SelectString + " " + FromString + " " + WhereString + " " + OrderString

        Return getSQLDataSet(ConnectString, EntityDataMode, sCommand)

    End Function

    ''' <summary>
    ''' Runs a complete statement on the supplied connection string. The ACTOLEDB2 case is empty so
    ''' that mode proceeds, as does any mode value not listed, while each listed alternative throws.
    ''' </summary>
    Public Shared Function getSQLDataSet(ConnectString As String, EntityDataMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityDataMode,
                                        sSelectCommand As String) As DataSet

        Dim resultDataSet As New DataSet()

        Try

            Select Case EntityDataMode
                Case Is = GallanexEnumorators.EntityDataMode.ACTOLEDB1
                    Throw New Exception("getSQLDataSet: ACTOLEDB1 -Not supported at this time.")
                Case Is = GallanexEnumorators.EntityDataMode.ACTOLEDB2
                Case Is = GallanexEnumorators.EntityDataMode.ACTSDK
                    Throw New Exception("getSQLDataSet: ACTSDK -Not supported at this time.")
                Case Is = GallanexEnumorators.EntityDataMode.SQLDataBase
                    Throw New Exception("getSQLDataSet: SQLDataBase - Not supported at this time.")
                Case Is = GallanexEnumorators.EntityDataMode.WebService
                    Throw New Exception("getSQLDataSet: WebService - Not supported at this time.")

            End Select


            sSelectCommand = QuoteBracketIdentifiers(sSelectCommand)
            ' The command gets its own connection built from ConnectString; Fill below opens and
            ' closes it.
            Dim command As New System.Data.OleDb.OleDbCommand(sSelectCommand, New System.Data.OleDb.OleDbConnection(ConnectString))
            command.CommandTimeout = 600
            Using adapter As New System.Data.OleDb.OleDbDataAdapter(command)
                Dim resultDataTable As New DataTable("EntityItems")
                adapter.Fill(resultDataSet, "EntityItems")
                Return resultDataSet

            End Using

        Catch ex As Exception

            ' Logging comes before wrapping, so the log keeps the original error while callers see
            ' only the method name and the SQL text.
            Gallanex.Common.Utilities.LogError.Write(ex, "getSQLDataSet")
            Throw New Exception("getSQLDataSet", New Exception(sSelectCommand))


        Finally


        End Try

    End Function

    ''' <summary>
    ''' Same assembly as the four-fragment form, plus a GROUP BY slot placed between WHERE and ORDER
    ''' BY. For example, GroupBYString "Company" becomes "GROUP BY Company".
    ''' </summary>
    Public Shared Function getSQLDataSet(HostFramework As ActFramework,
                                       EntityDataMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityDataMode,
                                 SelectString As String, FromString As String, WhereString As String, GroupBYString As String, OrderString As String) As DataSet


        Dim sCommand As String = String.Empty

        If SelectString.ToUpper.StartsWith("SELECT ") = False Then SelectString = "SELECT " + SelectString
        If FromString.ToUpper.StartsWith("FROM ") = False Then FromString = "FROM " + FromString
        If WhereString <> String.Empty Then
            If WhereString.ToUpper.StartsWith("WHERE ") = False Then WhereString = "WHERE " + WhereString
        End If
        If GroupBYString <> String.Empty Then
            If GroupBYString.ToUpper.StartsWith("GROUP BY ") = False Then GroupBYString = "GROUP BY " + GroupBYString
        End If
        If OrderString <> String.Empty Then
            If OrderString.ToUpper.StartsWith("ORDER BY ") = False And OrderString.ToUpper.StartsWith("GROUP BY ") = False Then OrderString = "ORDER BY " + OrderString
        End If

        ' The clause order is fixed as SELECT, FROM, WHERE, GROUP BY, ORDER BY, whatever order the
        ' caller thinks of them in.
        sCommand = SelectString + " " + FromString + " " + WhereString + " " + GroupBYString + " " + OrderString

        ' Delegates to the HostFramework three-argument overload, so the connection string comes
        ' from HostFramework.CurrentACTOLEDB2.
        Return getSQLDataSet(HostFramework, EntityDataMode, sCommand)


    End Function

    ''' <summary>
    ''' Identical to the ConnectString four-fragment overload except that the statement runs against
    ''' HostFramework.CurrentACTOLEDB2.
    ''' </summary>
    Public Shared Function getSQLDataSet(HostFramework As ActFramework,
                                       EntityDataMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityDataMode,
                                 SelectString As String, FromString As String, WhereString As String, OrderString As String) As DataSet


        Dim sCommand As String = String.Empty

        If SelectString.ToUpper.StartsWith("SELECT ") = False Then SelectString = "SELECT " + SelectString
        If FromString.ToUpper.StartsWith("FROM ") = False Then FromString = "FROM " + FromString
        If WhereString <> String.Empty Then
            If WhereString.ToUpper.StartsWith("WHERE ") = False Then WhereString = "WHERE " + WhereString
        End If

        If OrderString <> String.Empty Then
            If OrderString.ToUpper.StartsWith("ORDER BY ") = False And OrderString.ToUpper.StartsWith("GROUP BY ") = False Then OrderString = "ORDER BY " + OrderString
        End If

        sCommand = SelectString + " " + FromString + " " + WhereString + " " + OrderString

        Return getSQLDataSet(HostFramework, EntityDataMode, sCommand)


    End Function

    ''' <summary>
    ''' The runner behind both HostFramework fragment overloads; HostFramework must be set, since
    ''' its CurrentACTOLEDB2 supplies the connection string.
    ''' </summary>
    Public Shared Function getSQLDataSet(HostFramework As ActFramework, EntityDataMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityDataMode,
                                        sSelectCommand As String) As DataSet

        Dim resultDataSet As New DataSet()
        Dim oConnection As System.Data.OleDb.OleDbConnection = Nothing

        Try

            Select Case EntityDataMode
                Case Is = GallanexEnumorators.EntityDataMode.ACTOLEDB1
                    Throw New Exception("getSQLDataSet: ACTOLEDB1 -Not supported at this time.")
                Case Is = GallanexEnumorators.EntityDataMode.ACTOLEDB2
                    oConnection = New System.Data.OleDb.OleDbConnection(HostFramework.CurrentACTOLEDB2)
                Case Is = GallanexEnumorators.EntityDataMode.ACTSDK
                    Throw New Exception("getSQLDataSet: ACTSDK -Not supported at this time.")
                Case Is = GallanexEnumorators.EntityDataMode.SQLDataBase
                    Throw New Exception("getSQLDataSet: SQLDataBase - Not supported at this time.")
                Case Is = GallanexEnumorators.EntityDataMode.WebService
                    Throw New Exception("getSQLDataSet: WebService - Not supported at this time.")

            End Select


            sSelectCommand = QuoteBracketIdentifiers(sSelectCommand)
            Dim command As New System.Data.OleDb.OleDbCommand(sSelectCommand, New System.Data.OleDb.OleDbConnection(HostFramework.CurrentACTOLEDB2))
            command.CommandTimeout = 600
            Using adapter As New System.Data.OleDb.OleDbDataAdapter(command)
                Dim resultDataTable As New DataTable("EntityItems")
                adapter.Fill(resultDataSet, "EntityItems")
                Return resultDataSet

            End Using

        Catch ex As Exception

            ' Unlike the other runners this one writes no log. It keeps the original error text as
            ' the message and puts the SQL text in the inner exception.
            Throw New Exception(ex.Message, New Exception(sSelectCommand))


        Finally


        End Try

    End Function


    ''' <summary>
    ''' The EntityDataMode argument is never inspected here, so every mode runs the query against
    ''' ConnectString; the rows fill a table named after TableName.
    ''' </summary>
    Public Shared Function getSQLDataTable(ConnectString As String, EntityDataMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityDataMode,
                                           SelectCommand As String, TableName As String) As DataTable

        Dim resultDataTable As New DataTable(TableName)
        Dim oConnection As System.Data.OleDb.OleDbConnection = Nothing

        Try

            oConnection = New System.Data.OleDb.OleDbConnection(ConnectString)


            SelectCommand = QuoteBracketIdentifiers(SelectCommand)
            Dim command As New System.Data.OleDb.OleDbCommand(SelectCommand, New System.Data.OleDb.OleDbConnection(ConnectString))
            command.CommandTimeout = 600
            Using adapter As New System.Data.OleDb.OleDbDataAdapter(command)

                adapter.Fill(resultDataTable)
                Return resultDataTable

            End Using

        Catch ex As Exception
            ' The original exception is logged and rethrown unchanged, so callers get the
            ' provider's own error rather than a wrapper carrying the SQL.
            Gallanex.Common.Utilities.LogError.Write(ex, "getSQLDataTable")
            Throw ex

        Finally

        End Try

    End Function

    ''' <summary>
    ''' DataTable counterpart of the HostFramework runner, with the same mode check and 600-second
    ''' timeout and the same log-then-rethrow handling as the ConnectString table overload.
    ''' </summary>
    Public Shared Function getSQLDataTable(HostFramework As ActFramework, EntityDataMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityDataMode,
                                           sSelectCommand As String, TableName As String) As DataTable

        Dim resultDataTable As New DataTable(TableName)
        Dim oConnection As System.Data.OleDb.OleDbConnection = Nothing

        Try

            Select Case EntityDataMode
                Case Is = GallanexEnumorators.EntityDataMode.ACTOLEDB1
                    ' These messages use the getSQLDataSet prefix even though they come from
                    ' getSQLDataTable, so log text alone does not tell the two apart.
                    Throw New Exception("getSQLDataSet: ACTOLEDB1 -Not supported at this time.")
                Case Is = GallanexEnumorators.EntityDataMode.ACTOLEDB2
                    oConnection = New System.Data.OleDb.OleDbConnection(HostFramework.CurrentACTOLEDB2)
                Case Is = GallanexEnumorators.EntityDataMode.ACTSDK
                    Throw New Exception("getSQLDataSet: ACTSDK -Not supported at this time.")
                Case Is = GallanexEnumorators.EntityDataMode.SQLDataBase
                    Throw New Exception("getSQLDataSet: SQLDataBase - Not supported at this time.")
                Case Is = GallanexEnumorators.EntityDataMode.WebService
                    Throw New Exception("getSQLDataSet: WebService - Not supported at this time.")

            End Select


            sSelectCommand = QuoteBracketIdentifiers(sSelectCommand)
            Dim command As New System.Data.OleDb.OleDbCommand(sSelectCommand, New System.Data.OleDb.OleDbConnection(HostFramework.CurrentACTOLEDB2))
            command.CommandTimeout = 600
            Using adapter As New System.Data.OleDb.OleDbDataAdapter(command)

                adapter.Fill(resultDataTable)
                Return resultDataTable

            End Using

        Catch ex As Exception

            Gallanex.Common.Utilities.LogError.Write(ex, "getSQLDataTable")
            Throw ex

        Finally

        End Try

    End Function

    ''' <summary>
    ''' Single pass that replaces every square bracket outside a single-quoted literal with a double
    ''' quote and copies all other characters. For example, SELECT [First Name] FROM T WHERE X =
    ''' 'a[b]' becomes SELECT "First Name" FROM T WHERE X = 'a[b]'. An empty input returns empty,
    ''' and Nothing throws at sql.Length.
    ''' </summary>
    Public Shared Function QuoteBracketIdentifiers(sql As String) As String
        Dim sb As New System.Text.StringBuilder(sql.Length)
        Dim inLiteral As Boolean = False
        Dim inBracket As Boolean = False
        For Each c As Char In sql
            ' Apostrophes inside a bracketed name do not start a literal, so [O'Brien] becomes
            ' "O'Brien". A doubled '' inside a literal toggles twice and leaves the scan still
            ' inside it.
            If c = "'"c AndAlso Not inBracket Then
                inLiteral = Not inLiteral
                sb.Append(c)
            ElseIf Not inLiteral AndAlso (c = "["c OrElse c = "]"c) Then
                ' inBracket follows the last bracket seen: '[' sets it and ']' clears it, so an
                ' unmatched ']' also ends bracket mode.
                inBracket = (c = "["c)
                sb.Append(""""c)
            Else
                sb.Append(c)
            End If
        Next
        Return sb.ToString()
    End Function


End Class
