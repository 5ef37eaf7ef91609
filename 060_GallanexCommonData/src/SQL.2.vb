' Turns dashboard filter choices into SQL text and shapes empty result tables for dashboard
' queries. GetDateFromRangeString maps a named date range to a WHERE fragment on a given field,
' using FirstDayInQuarter and LastDayInQuarter for the current quarter. GetDashboardSQLFields
' builds a SELECT column list from the ACT_COLUMNS metadata rows for one view.
' GetDashboardTableSchemaOnly runs a query for its schema alone and builds a row-less DataTable
' from it. GetDashboardSQLFields and GetDashboardTableSchemaOnly both also ask AddFieldinSQLSelect
' whether each column is kept.
Imports Act.Framework
Imports System.Data.OleDb
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports System.Text.RegularExpressions
Imports System.Globalization

Partial Public Class SQL
  ''' <summary>
  ''' Returns a parenthesised condition on DateRangeField, either a single &gt;= or &lt;= bound or a
  ''' BETWEEN, or an empty string when the range has no limit on either side. Bounds are computed
  ''' from the local clock at call time.
  ''' </summary>
  Public Shared Function GetDateFromRangeString(ByVal HostFramework As ActFramework,
                                                ByVal TableName As String,
                                                ByVal DateRangeText As String,
                                                ByVal DateRangeField As String,
                                                ByVal CurrentDateRangeStart As String,
                                                ByVal CurrentDateRangeEnd As String
                                                ) As String
    Try
      Dim DateRangeStart As Date = Date.Now
      Dim DateRangeEnd As Date = Date.Now
      ' These two values are the open-ended sentinels; the checks at the end of the method compare
      ' against the same 1753 and 9999 instants to decide whether a side is unbounded.
      Dim PastDateEnd As String = "1/1/1753 12:00:00 AM"
      Dim FutureDateEnd As String = New Date(9999, 12, 31, 23, 59, 59).ToString
      ' For ACTIVITY the open ends become one year back and one year ahead, so the sentinel checks
      ' below never match and a bounded BETWEEN is produced instead.
      If TableName.ToUpper = "ACTIVITY" Then
        PastDateEnd = Now.AddYears(-1).ToString
        FutureDateEnd = Now.AddYears(1).ToString
      End If
      ' Text that matches no case leaves both bounds at Date.Now, which yields a BETWEEN on that
      ' one instant.
      Select Case DateRangeText
        Case "All Dates", ""
          Return String.Empty
        ' Ending one tick before the next midnight covers the whole day; the fraction is dropped
        ' when formatted, so the SQL shows 11:59:59 PM.
        Case "Today" : DateRangeStart = System.DateTime.Today : DateRangeEnd = System.DateTime.Today.AddDays(1).Subtract(New TimeSpan(1))
        Case "Tomorrow" : DateRangeStart = System.DateTime.Today.AddDays(1) : DateRangeEnd = System.DateTime.Today.AddDays(2).Subtract(New TimeSpan(1))
        Case "Yesterday" : DateRangeStart = System.DateTime.Today.AddDays(-1) : DateRangeEnd = System.DateTime.Today.Subtract(New TimeSpan(1))
        Case "Past" : DateRangeStart = Date.Parse(PastDateEnd) : DateRangeEnd = System.DateTime.Today.Subtract(New TimeSpan(1))
        Case "Future" : DateRangeStart = System.DateTime.Today.AddDays(1) : DateRangeEnd = Date.Parse(FutureDateEnd)
        Case "Today and Future" : DateRangeStart = System.DateTime.Today : DateRangeEnd = Date.Parse(FutureDateEnd)
        Case "Today and Past" : DateRangeStart = Date.Parse(PastDateEnd) : DateRangeEnd = System.DateTime.Today.AddDays(1).Subtract(New TimeSpan(1))
        Case "Today and Next 7 days" : DateRangeStart = System.DateTime.Today : DateRangeEnd = System.DateTime.Today.AddDays(8).Subtract(New TimeSpan(1))
        Case "Today and Next 30 days" : DateRangeStart = System.DateTime.Today : DateRangeEnd = System.DateTime.Today.AddDays(31).Subtract(New TimeSpan(1))
        Case "Today and Next 90 days" : DateRangeStart = System.DateTime.Today : DateRangeEnd = System.DateTime.Today.AddDays(91).Subtract(New TimeSpan(1))
        Case "Today and Next 180 days" : DateRangeStart = System.DateTime.Today : DateRangeEnd = System.DateTime.Today.AddDays(181).Subtract(New TimeSpan(1))
        ' The start is one tick before midnight N days ago, so it prints as 11:59:59 PM of day N+1
        ' back, e.g. 8 days back for the 7-day range.
        Case "Today and Last 7 days" : DateRangeStart = System.DateTime.Today.AddDays(-7).Subtract(New TimeSpan(1)) : DateRangeEnd = System.DateTime.Today.AddDays(1).Subtract(New TimeSpan(1))
        Case "Today and Last 30 days" : DateRangeStart = System.DateTime.Today.AddDays(-30).Subtract(New TimeSpan(1)) : DateRangeEnd = System.DateTime.Today.AddDays(1).Subtract(New TimeSpan(1))
        Case "Today and Last 90 days" : DateRangeStart = System.DateTime.Today.AddDays(-90).Subtract(New TimeSpan(1)) : DateRangeEnd = System.DateTime.Today.AddDays(1).Subtract(New TimeSpan(1))
        Case "Today and Last 180 days" : DateRangeStart = System.DateTime.Today.AddDays(-180).Subtract(New TimeSpan(1)) : DateRangeEnd = System.DateTime.Today.AddDays(1).Subtract(New TimeSpan(1))
        ' Today.AddDays(-DayOfWeek) is this week's Sunday, since Sunday is 0; on a Wednesday (3)
        ' it steps back 3 days, then 7 more for last Sunday, ending the second before this Sunday.
        Case "Last Week" : DateRangeStart = Today.AddDays(-Today.DayOfWeek).AddDays(-7) : DateRangeEnd = Today.AddDays(-Today.DayOfWeek).AddSeconds(-1)
        Case "Last Month"
          Dim FirstDayPreviousMonth As Date = New DateTime(Now.Year, Now.Month, 1).AddMonths(-1)
          Dim FirstDayCurrentMonth As Date = New DateTime(Now.Year, Now.Month, 1)
          DateRangeStart = FirstDayPreviousMonth
          DateRangeEnd = FirstDayCurrentMonth.AddSeconds(-1)
        Case "Last Quarter"
          ' This is the current quarter's index from 0 to 3; month 5 gives 1, so the range is
          ' January through the end of March. In January the index is 0, AddMonths(-3) reaches
          ' October of the prior year and the end is the last second of that year.
          Dim LastQuarter As Integer = (Now.Month - 1) \ 3
          DateRangeStart = New Date(Now.Year, 1, 1).AddMonths((3 * LastQuarter) - 3)
          DateRangeEnd = New Date(Now.Year, 1, 1).AddMonths(3 * LastQuarter).AddSeconds(-1)
        Case "Last Year" : DateRangeStart = New Date(Now.Year - 1, 1, 1) : DateRangeEnd = New Date(Now.Year, 1, 1).AddSeconds(-1)
        Case "Current Week" : DateRangeStart = Today.AddDays(-Today.DayOfWeek) : DateRangeEnd = Today.AddDays(-Today.DayOfWeek).AddDays(7).AddSeconds(-1)
        Case "Current Month"
          DateRangeStart = New Date(Now.Year, Now.Month, 1) : DateRangeEnd = New Date(Now.Year, Now.Month, 1).AddMonths(1).AddSeconds(-1)
        Case "Current Quarter"
          ' LastDayInQuarter returns midnight of the last day, so one day is added and one second
          ' removed to cover that whole day.
          DateRangeStart = FirstDayInQuarter(Now.Date) : DateRangeEnd = LastDayInQuarter(Now.Date).AddDays(1).AddSeconds(-1)
        Case "Current Year" : DateRangeStart = New Date(Now.Year, 1, 1) : DateRangeEnd = New Date(Now.Year + 1, 1, 1).AddSeconds(-1)
        Case "Next Week" : DateRangeStart = Today.AddDays(-Today.DayOfWeek).AddDays(7) : DateRangeEnd = Today.AddDays(-Today.DayOfWeek).AddDays(14).AddSeconds(-1)
        Case "Next Month" : DateRangeStart = New Date(Now.Year, Now.Month, 1).AddMonths(1) : DateRangeEnd = New Date(Now.Year, Now.Month, 1).AddMonths(2).Subtract(New TimeSpan(1))
        Case "Next Quarter"
          ' Month 11 gives index 4, so the start is January 1 plus 12 months, the first day of
          ' next year, and the end is 15 months on less one second.
          Dim NextQuarter As Integer = (Now.Month - 1) \ 3 + 1
          DateRangeStart = New Date(Now.Year, 1, 1).AddMonths(3 * NextQuarter) : DateRangeEnd = New Date(Now.Year, 1, 1).AddMonths((3 * NextQuarter) + 3).AddSeconds(-1)
        Case "Next Year" : DateRangeStart = New Date(Now.Year + 1, 1, 1) : DateRangeEnd = New Date(Now.Year + 2, 1, 1).AddSeconds(-1)
        Case "Custom..."
          Try
            ' Either value empty, or either failing to parse, falls back to the full sentinel
            ' range, which gives no filter for tables other than ACTIVITY.
            If CurrentDateRangeStart <> String.Empty And CurrentDateRangeEnd <> String.Empty Then
              DateRangeStart = Date.Parse(CurrentDateRangeStart) : DateRangeEnd = Date.Parse(CurrentDateRangeEnd)
            Else
              DateRangeStart = Date.Parse(PastDateEnd) : DateRangeEnd = Date.Parse(FutureDateEnd)
            End If
          Catch ex As Exception
            DateRangeStart = Date.Parse(PastDateEnd) : DateRangeEnd = Date.Parse(FutureDateEnd)
          End Try
      End Select
      ' Both sides at the sentinels means no restriction, so no condition is returned; a single
      ' sentinel side drops that bound from the condition.
      If DateRangeStart = New Date(1753, 1, 1) And DateRangeEnd = New Date(9999, 12, 31, 23, 59, 59) Then Return String.Empty
      ' The invariant-culture pattern writes a 12-hour clock with AM or PM, so 2:05 in the
      ' afternoon is written 02:05:00 PM.
      If DateRangeEnd = New Date(9999, 12, 31, 23, 59, 59) Then Return "( " & DateRangeField & " >= '" & DateRangeStart.ToString("yyyy/MM/dd hh:mm:ss tt", CultureInfo.InvariantCulture) & "' )"
      If DateRangeStart = New Date(1753, 1, 1) Then Return "( " & DateRangeField & " <= '" & DateRangeEnd.ToString("yyyy/MM/dd hh:mm:ss tt", CultureInfo.InvariantCulture) & "' )"
      Return "( " & DateRangeField & " BETWEEN '" & DateRangeStart.ToString("yyyy/MM/dd hh:mm:ss tt", CultureInfo.InvariantCulture) & "' AND '" & DateRangeEnd.ToString("yyyy/MM/dd hh:mm:ss tt", CultureInfo.InvariantCulture) & "' )"
    Catch ex As Exception
      Throw ex
    End Try
  End Function
  ''' <summary>
  ''' Month 5 gives Int(4/3) = 1, so the month is 1*3+1 = 4 and the result is the first of April of
  ''' the same year.
  ''' </summary>
  Public Shared Function FirstDayInQuarter(ByVal dtmDate As Date) As Date
    ' returns first day in the Quarter of the dtmDate argument
    Dim intMonth As Integer, intyear As Integer
    ' An unset Date equals Nothing, so a default argument stands for today.
    If dtmDate = Nothing Then dtmDate = Now.Date
    intMonth = Month(dtmDate)
    intyear = Year(dtmDate)
    FirstDayInQuarter = DateSerial(intyear, CInt(Int((intMonth - 1) / 3) * 3 + 1), 1)
  End Function

  Public Shared Function LastDayInQuarter(dtmDate As Date) As Date
    ' Returns the last day in the Quarter of the dtmDate argument.

    Dim intMonth As Integer, intyear As Integer

    If dtmDate = Nothing Then dtmDate = Now.Date
    intMonth = Month(dtmDate)
    intyear = Year(dtmDate)
    ' Day 0 in DateSerial means the last day of the month before; month 5 asks for month 7, day 0,
    ' giving June 30. Month 11 asks for month 13, which rolls into January of the next year, so
    ' day 0 becomes December 31.
    LastDayInQuarter = DateSerial(intyear, CInt(Int((intMonth - 1) / 3) * 3 + 4), 0)
  End Function
  ''' <summary>
  ''' Returns only the select list with a leading SELECT keyword; no FROM clause is added. Column
  ''' aliases take the form "[TABLE COLUMN]", e.g. [CONTACT].[EDIT_DATE] as [CONTACT EDIT_DATE].
  ''' </summary>
  Public Shared Function GetDashboardSQLFields(ByVal HostFramework As ActFramework, ByVal TableName As String) As String
    Try
      ' OPPORTUNITYEX reads its columns and keys from the OPPORTUNITY view.
      If TableName = "OPPORTUNITYEX" Then TableName = "OPPORTUNITY"
      Dim sSQLSelect As String = "[" & TableName & "].[" & TableName & "ID] as [" & TableName & " " & TableName & "ID]"
      Dim ActColumns As DataTable = New DataTable("ACT_COLUMNS")
      Dim SQLCommand As String = String.Empty
      ' The view name is upper-cased and single quotes are doubled before being embedded in the
      ' literal.
      SQLCommand = "SELECT " &
                    " ACTDATATYPE, DISPLAYNAME, FUNCTIONCOLUMN, PHYDATATYPE, PROVIDER_VIEWNAME " &
                    "FROM      ACT_COLUMNS " &
                    "WHERE     (PROVIDER_VIEWNAME = '" & TableName.ToUpper.Replace("'", "''") & "') " &
                    "ORDER BY DISPLAYNAME "
      ActColumns = getSQLDataTable(HostFramework, GallanexEnumorators.EntityDataMode.Search, SQLCommand, "ACT_COLUMNS")
      ' An empty metadata result is treated as an unknown table and raised as an error.
      If ActColumns.Rows.Count = 0 Then Throw New Exception(TableName & " table does not exist or has no fields.")
      For Each ActColRow As DataRow In ActColumns.Rows
        Dim AddFieldToSelect As Boolean = True
        ' Key columns are kept only when their display name equals the column name, ignoring case.
        If ActColRow("ACTDATATYPE").ToString.ToUpper = "KEYID" Then
          If ActColRow("DISPLAYNAME").ToString.ToUpper <> ActColRow("FUNCTIONCOLUMN").ToString.ToUpper Then AddFieldToSelect = False
        End If
        ' AndAlso means AddFieldinSQLSelect is not called for a key column already excluded.
        AddFieldToSelect = AddFieldToSelect AndAlso AddFieldinSQLSelect(HostFramework, TableName, ActColRow("FUNCTIONCOLUMN").ToString)
        If AddFieldToSelect Then
          Dim FuncColumn As String = ActColRow("FUNCTIONCOLUMN").ToString
          ' The ID, EDIT_DATE and default branches emit identical text; only ParentEntityID
          ' differs.
          If ActColRow("FUNCTIONCOLUMN").ToString.ToUpper = TableName.ToUpper & "ID" Then
            sSQLSelect = sSQLSelect & ", [" & TableName & "].[" & FuncColumn & "] as [" & TableName & " " & FuncColumn & "]"
          Else
            If ActColRow("FUNCTIONCOLUMN").ToString.ToUpper = "EDIT_DATE" Then
              sSQLSelect = sSQLSelect & ", [" & TableName & "].[" & FuncColumn & "] as [" & TableName & " " & FuncColumn & "]"
            Else
              If ActColRow("FUNCTIONCOLUMN").ToString.ToUpper = "ParentEntityID".ToUpper Then
                ' ParentEntityID is cast to a GUID and aliased without the table prefix.
                sSQLSelect = sSQLSelect & ", CAST([" & TableName & "].[" & FuncColumn & "]  as uniqueidentifier) as ParentEntityID "
              Else
                sSQLSelect = sSQLSelect & ", [" & TableName & "].[" & FuncColumn & "] as [" & TableName & " " & FuncColumn & "]"
              End If
            End If
          End If
        End If
      Next

      ' RECORD_MANAGER is appended only if the metadata loop has not already produced the same
      ' expression, compared without regard to case.
      Dim RecordManager = "[" & TableName.ToUpper & "].[RECORD_MANAGER] as [" & TableName.ToUpper & " RECORD_MANAGER]"
      If Not sSQLSelect.ToUpper.Contains(RecordManager.ToUpper) Then sSQLSelect = sSQLSelect & ", " & RecordManager


      Return " SELECT " & sSQLSelect
    Catch ex As Exception
      Throw ex
    End Try
  End Function
  ''' <summary>
  ''' True for eight fixed table names, compared in upper case; a null name throws on ToUpper and
  ''' the exception is rethrown.
  ''' </summary>
  Public Shared Function isParentACTEntity(ByVal TableName As String) As Boolean
    Try
      Select Case TableName.ToUpper
        Case "HISTORY" : Return True
        Case "NOTE" : Return True
        Case "COMPANY" : Return True
        Case "CONTACT" : Return True
        Case "GROUP" : Return True
        Case "MY_RECORD" : Return True
        Case "OPPORTUNITY" : Return True
        Case "PRODUCT_SERVICE" : Return True
        Case Else : Return False
      End Select
    Catch ex As Exception
      Throw ex
    End Try
  End Function
  ''' <summary>
  ''' Runs sSelectCommand with SchemaOnly, so no rows are read, and returns an empty DataTable named
  ''' TableName with one column per kept result column.
  ''' </summary>
  Public Shared Function GetDashboardTableSchemaOnly(ByVal HostFramework As ActFramework, ByVal CurrentConnectionString As String, ByVal sSelectCommand As String, ByVal TableName As String, ByVal PrefixedTableName As String) As DataTable
    Dim ProviderConnection As OleDbConnection
    '** Open a connection with OLEDB connection and create a command object.
    Dim ProviderCommand As OleDbCommand
    'Get the table schema of the results
    Dim SchemaTable As DataTable
    Dim ProviderReader As OleDbDataReader
    Dim NewDashBoardTable As DataTable
    Try
      ProviderConnection = New OleDbConnection()
      ProviderCommand = New OleDbCommand()
      ProviderConnection.ConnectionString = CurrentConnectionString
      '** Open the connection.
      ProviderConnection.Open()
      ProviderCommand.Connection = ProviderConnection
      ProviderCommand.CommandText = sSelectCommand
      ProviderReader = ProviderCommand.ExecuteReader(CommandBehavior.SchemaOnly)
      SchemaTable = ProviderReader.GetSchemaTable
      NewDashBoardTable = New DataTable(TableName)
      If Not SchemaTable Is Nothing Then
        For Each dr As DataRow In SchemaTable.Rows
          Dim AddFieldToSelect As Boolean = True
          ' Each result column still goes through AddFieldinSQLSelect, so columns it rejects are
          ' left out of the table.
          AddFieldToSelect = AddFieldinSQLSelect(HostFramework, TableName, Convert.ToString(dr("ColumnName")))
          If AddFieldToSelect Then
            ' Column names are passed through Strings.ProperCase before use, and type, uniqueness,
            ' null rule and auto-increment are copied from the schema row.
            Dim FieldName As String = Strings.ProperCase(Convert.ToString(dr("ColumnName")))
            Dim newdc As New DataColumn(FieldName, CType(dr("DataType"), Type))
            newdc.Unique = CBool(dr("IsUnique"))
            newdc.AllowDBNull = CBool(dr("AllowDBNull"))
            newdc.AutoIncrement = CBool(dr("IsAutoIncrement"))
            ' When two result columns map to the same name, only the first is added.
            If Not NewDashBoardTable.Columns.Contains(FieldName) Then NewDashBoardTable.Columns.Add(newdc)
          End If
        Next
      End If
      ProviderReader.Close()
      ProviderConnection.Close()
      Return NewDashBoardTable
    Catch ex As Exception
      Throw ex
    Finally
      ' The Finally block closes the reader and connection when an exception skips the Close calls
      ' above; calling Close again on objects already closed does not raise an error.
      If ProviderReader IsNot Nothing Then ProviderReader.Close()
      If ProviderConnection IsNot Nothing Then ProviderConnection.Close()
    End Try
  End Function
End Class
