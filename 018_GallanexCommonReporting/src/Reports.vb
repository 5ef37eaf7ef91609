' Shared helpers on the Report class prepare alert reports: one turns stored color-rule rows into
' report formatting rules, and the others collect a report's detail and group footer bands. For
' each rule row, the column's data type is looked up through Data.GetACTDataFieldByFunctionColumn;
' that type decides how the values are quoted or turned into date expressions before they go into
' a DevExpress criteria string. Each finished FormattingRule is added to the report's
' FormattingRuleSheet. The band functions walk the report's Bands collection in order, and
' GetBandsRecursive descends into nested DetailReportBand containers so detail bands at any depth
' are found.
Imports Gallanex.Common.ActMisc
Imports Gallanex.Common.Classes
Imports Gallanex.Common.CommonLib
Imports Gallanex.Common.ComputerHardware
Imports Gallanex.Common.Data
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Email
Imports Gallanex.Common.ExcelEngine
Imports Gallanex.Common.FileFolder
Imports Gallanex.Common.NumericMisc
Imports Gallanex.Common.ReportMisc
Imports Gallanex.Common.Reporting.Gallanex.ReportDesigner
Imports Gallanex.Common.Reporting.Gallanex.ReportViewer
Imports Gallanex.Common.StringMisc
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.Encryption
Imports ActiveQueryBuilder.View
Imports ActiveQueryBuilder.View.WinForms
Imports DevExpress.CodeParser
Imports DevExpress.DataAccess.Sql
Imports DevExpress.Drawing
Imports DevExpress.Office.Utils
Imports DevExpress.Pdf
Imports DevExpress.Utils
Imports DevExpress.Utils.Svg
Imports DevExpress.Utils.Menu
Imports DevExpress.Utils.Platform
Imports DevExpress.Utils.Skins
Imports DevExpress.Utils.Zip
Imports DevExpress.XtraReports
Imports DevExpress.XtraReports.Parameters
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraRichEdit.Commands
Imports Janus.Data
Imports Janus.Windows.GridEX
Imports Microsoft.Win32.TaskScheduler
Imports System.Data.SqlClient
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Net.NetworkInformation
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports System.Windows.Forms
Imports System.Xml
Imports DevExpress.XtraBars.Alerter
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraCharts.Native
Imports Act.Shared.Collections
'Alerter
Partial Public Class Report


    ''' <summary>
    ''' Rebuilds the alert report's formatting rule sheet from dtColorRules, one FormattingRule per
    ''' row. Each row needs the columns ConditionOperator, Column2, Value1, Value2, Key and the
    ''' FormatStyle_ colors and font fields. A row that throws anywhere is logged and skipped, and
    ''' the remaining rows are still processed.
    ''' </summary>
    Public Shared Function AlertPopulateColorRules(Report As XtraReportAlert, dtColorRules As DataTable, ConnectionString As String, TableName As String, CurrentDatabase As String)
        Dim ReturnType As String = ""
        Try
            ' Clearing first means a repeated call replaces the rules instead of adding
            ' duplicates; a Nothing table therefore leaves the sheet empty.
            Report.FormattingRuleSheet.Clear()
            If dtColorRules Is Nothing Then Return True
            For Each drC In dtColorRules.Rows
                Try
                    Dim frRule As New FormattingRule
                    ' A DBNull or non-numeric operator makes Convert.ToInt32 throw, which sends
                    ' this row to the inner Catch so no rule is added for it.
                    Dim ConditionOperator As Integer = Convert.ToInt32(drC("ConditionOperator"))
                    Dim ColumnName As Object = drC("Column2")
                    Dim Value1 As Object = drC("Value1")
                    Dim Value2 As Object = drC("Value2")
                    Dim NewString As String = String.Empty
                    Dim DataTypeField As String = String.Empty
                    If Not ColumnName Is DBNull.Value Then
                        ' Strips a leading "TABLENAME " prefix so the type lookup gets the bare
                        ' field name. With TableName "Contact", "CONTACT CITY" becomes "CITY". The
                        ' match is case-sensitive against the upper-cased table name, so "Contact
                        ' City" is passed through unchanged. A DBNull column leaves the field name
                        ' empty.
                        DataTypeField = IIf(ColumnName.StartsWith(TableName.ToUpper & " "), ColumnName.ToString.Replace(TableName.ToUpper & " ", ""), ColumnName)
                    End If
                    ' Called once per rule row; only ACTDATATYPE from the first returned row is
                    ' used.
                    Dim dt As DataTable = Data.GetACTDataFieldByFunctionColumn(ConnectionString, TableName, DataTypeField, CurrentDatabase)
                    ' ReturnType is reset for every row, so an unknown field gets no quoting and
                    ' no date handling rather than inheriting the previous row's type.
                    If dt.Rows.Count > 0 Then
                        ReturnType = dt.Rows(0)("ACTDATATYPE").ToString.ToUpper
                    Else
                        ReturnType = ""
                    End If

                    ' Without a first value only the two null tests can be expressed; every other
                    ' operator leaves NewString empty here.
                    If IsNothing(Value1) Or IsDBNull(Value1) Then
                        Select Case ConditionOperator
                            Case ActConditionOperators.IsNull
                                NewString = "IsNull([" + ColumnName + "])"
                            Case ActConditionOperators.IsNullOrEmpty
                                NewString = "IsNullOrEmpty([" + ColumnName + "])"
                        End Select
                    Else
                        ' Any apostrophe in a CHARACTER rule's values is doubled before the
                        ' branches below wrap them in single quotes.
                        If ReturnType = "CHARACTER" Then Value1 = Value1.ToString.Replace("'", "''") : Value2 = Value2.ToString.Replace("'", "''")

                        ' Each branch builds a DevExpress criteria string with the column in
                        ' square brackets. Only CHARACTER values are wrapped in single quotes;
                        ' other types are inserted as written, so a numeric 5 gives "[Col] > 5".
                        Select Case ConditionOperator
                            Case ActConditionOperators.Equals
                                If ReturnType = "CHARACTER" Then
                                    Value1 = "'" + Value1 + "'"
                                    Value2 = "'" + Value2 + "'"
                                End If
                                ' A DATE rule whose value is a real date sets NewString here,
                                ' which makes the fallback two lines below skip. Any other DATE
                                ' value falls through to a plain equality test.
                                If ReturnType = "DATE" Then
                                    ' A stored date is compared by calendar day, as a whole-day
                                    ' offset from today. A Value1 that is not a date is compared
                                    ' against the current date and time.
                                    If IsDate(Value1) Then
                                        ' Both sides are whole dates, so the offset is an exact
                                        ' day count. A stored date three days before today gives "
                                        ' AddDays(Today(), -3)", and GetDate on the column drops
                                        ' its time part before comparing.
                                        Value1 = " AddDays(Today(), " + (Convert.ToDateTime(Value1).Date - Today).Days.ToString + ")"
                                        NewString = " GetDate([" + ColumnName + "]) == " + Value1
                                    Else
                                        ' The non-date value is replaced by the expression text,
                                        ' giving "[Col] ==  Now()".
                                        Value1 = " Now()"
                                    End If
                                End If
                                ' Covers CHARACTER, untyped and non-date DATE values, for example
                                ' "[Col] == 'Smith'".
                                If NewString = String.Empty Then NewString = " [" + ColumnName + "] == " + Value1
                            Case ActConditionOperators.NotEquals
                                If ReturnType = "CHARACTER" Then
                                    Value1 = "'" + Value1 + "'"
                                    Value2 = "'" + Value2 + "'"
                                End If
                                If ReturnType = "DATE" Then
                                    If IsDate(Value1) Then
                                        ' The offset is the whole days elapsed between the stored
                                        ' date and the current moment, rounded toward zero. A
                                        ' value 2 days 6 hours ago gives " AddDays(Now(), -2)", so
                                        ' the comparison keeps the current time of day rather than
                                        ' the stored one. The same conversion is repeated in the
                                        ' GreaterThan, LessThan, GreaterOrEqualsThan and
                                        ' LessOrEqualsThan branches.
                                        Value1 = " AddDays(Now(), -" + (Now - Convert.ToDateTime(Value1)).Days.ToString + ")"
                                    End If
                                End If

                                NewString = " [" + ColumnName + "] != " + Value1
                            Case ActConditionOperators.GreaterThan
                                If ReturnType = "CHARACTER" Then
                                    Value1 = "'" + Value1 + "'"
                                    Value2 = "'" + Value2 + "'"
                                End If
                                If ReturnType = "DATE" Then
                                    If IsDate(Value1) Then
                                        Value1 = " AddDays(Now(), -" + (Now - Convert.ToDateTime(Value1)).Days.ToString + ")"
                                    End If
                                End If
                                NewString = " [" + ColumnName + "] > " + Value1
                            Case ActConditionOperators.LessThan
                                If ReturnType = "CHARACTER" Then
                                    Value1 = "'" + Value1 + "'"
                                    Value2 = "'" + Value2 + "'"
                                End If
                                If ReturnType = "DATE" Then
                                    If IsDate(Value1) Then
                                        Value1 = " AddDays(Now(), -" + (Now - Convert.ToDateTime(Value1)).Days.ToString + ")"
                                    End If
                                End If
                                NewString = " [" + ColumnName + "] < " + Value1
                            Case ActConditionOperators.GreaterOrEqualsThan
                                If ReturnType = "CHARACTER" Then
                                    Value1 = "'" + Value1 + "'"
                                    Value2 = "'" + Value2 + "'"
                                End If
                                If ReturnType = "DATE" Then
                                    If IsDate(Value1) Then
                                        Value1 = " AddDays(Now(), -" + (Now - Convert.ToDateTime(Value1)).Days.ToString + ")"
                                    End If
                                End If
                                NewString = "[" + ColumnName + "] >= " + Value1
                            Case ActConditionOperators.LessOrEqualsThan
                                If ReturnType = "CHARACTER" Then
                                    Value1 = "'" + Value1 + "'"
                                    Value2 = "'" + Value2 + "'"
                                End If
                                If ReturnType = "DATE" Then
                                    If IsDate(Value1) Then
                                        Value1 = " AddDays(Now(), -" + (Now - Convert.ToDateTime(Value1)).Days.ToString + ")"
                                    End If
                                End If
                                NewString = "[" + ColumnName + "] <= " + Value1
                            Case ActConditionOperators.Between
                                If ReturnType = "CHARACTER" Then
                                    Value1 = "'" + Value1 + "'"
                                    Value2 = "'" + Value2 + "'"
                                End If
                                ' Both ends are inclusive. Value1 10 and Value2 20 give "[Col]
                                ' >= 10 and [Col] <= 20", so 10 and 20 themselves match.
                                NewString = "[" + ColumnName + "] >= " + Value1 + " and [" + ColumnName + "] <= " + Value2
                            Case ActConditionOperators.NotBetween
                                If ReturnType = "CHARACTER" Then
                                    Value1 = "'" + Value1 + "'"
                                    Value2 = "'" + Value2 + "'"
                                End If
                                ' This is the complement of the inclusive Between: the values
                                ' 10 and 20 match Between and not NotBetween.
                                NewString = "[" + ColumnName + "] < " + Value1 + " or [" + ColumnName + "] > " + Value2
                            Case ActConditionOperators.Contains
                                If ReturnType = "CHARACTER" Then
                                    Value1 = "'" + Value1 + "'"
                                    Value2 = "'" + Value2 + "'"
                                End If
                                ' Contains, StartsWith and EndsWith only use Value1; Value2 is
                                ' quoted but not used.
                                NewString = "Contains([" + ColumnName + "], " + Value1 + ")"
                            Case ActConditionOperators.BeginsWith
                                If ReturnType = "CHARACTER" Then
                                    Value1 = "'" + Value1 + "'"
                                    Value2 = "'" + Value2 + "'"
                                End If
                                NewString = "StartsWith([" + ColumnName + "], " + Value1 + ")"
                            Case ActConditionOperators.EndsWith
                                If ReturnType = "CHARACTER" Then
                                    Value1 = "'" + Value1 + "'"
                                    Value2 = "'" + Value2 + "'"
                                End If
                                NewString = "EndsWith([" + ColumnName + "], " + Value1 + ")"
                            ' When a value is present, the null tests still ignore it and test
                            ' only the column.
                            Case ActConditionOperators.IsNull
                                NewString = "IsNull([" + ColumnName + "])"
                            Case ActConditionOperators.IsNotNull
                                NewString = "!IsNull([" + ColumnName + "])"
                            Case ActConditionOperators.IsNullOrEmpty
                                NewString = "IsNullOrEmpty([" + ColumnName + "])"
                            Case ActConditionOperators.IsNotNullAndEmpty
                                NewString = "!IsNullOrEmpty([" + ColumnName + "])"
                        End Select
                    End If
                    ' An operator with no matching Case, or a value-based operator with a null
                    ' Value1, leaves the condition as an empty string.
                    frRule.Condition = NewString
                    ' Colors are stored as ARGB integers. A DBNull here throws and skips the row,
                    ' because the rule is added only at the end.
                    frRule.Formatting.BackColor = Color.FromArgb(CInt(drC("FormatStyle_BackColor")))
                    frRule.Formatting.ForeColor = Color.FromArgb(CInt(drC("FormatStyle_ForeColor")))
                    Dim f As System.Drawing.Font = Nothing
                    ' Only one style is applied, in the order Bold, Italic, Underline, Strikeout.
                    ' A row marked both bold and italic gets a bold font only.
                    If CBool(drC("FormatStyle_FontBold")) Then
                        f = New System.Drawing.Font(drC("FormatStyle_Font").ToString, CSng(drC("FormatStyle_FontSize")), FontStyle.Bold)
                    ElseIf CBool(drC("FormatStyle_FontItalic")) Then
                        f = New System.Drawing.Font(drC("FormatStyle_Font").ToString, CSng(drC("FormatStyle_FontSize")), FontStyle.Italic)
                    ElseIf CBool(drC("FormatStyle_FontUnderline")) Then
                        f = New System.Drawing.Font(drC("FormatStyle_Font").ToString, CSng(drC("FormatStyle_FontSize")), FontStyle.Underline)
                    ElseIf CBool(drC("FormatStyle_FontStrikeout")) Then
                        f = New System.Drawing.Font(drC("FormatStyle_Font").ToString, CSng(drC("FormatStyle_FontSize")), FontStyle.Strikeout)
                    Else
                        f = New System.Drawing.Font(drC("FormatStyle_Font").ToString, CSng(drC("FormatStyle_FontSize")))
                    End If
                    frRule.Formatting.Font = f
                    ' Adding is the last step, so a failure in any earlier step leaves no
                    ' half-built rule on the sheet.
                    frRule.Name = drC("Key")
                    Report.FormattingRuleSheet.Add(frRule)

                Catch ex As Exception
                    LogError.Write(ex, "AlertPopulateColorRules")
                End Try
            Next
            ' Returns True even when some rows were skipped, so callers cannot tell from the
            ' result that a row failed. The function has no declared return type, so the value is
            ' returned as Object.
            Return True
        Catch ex As Exception
            ' Only failures outside the per-row Try reach here, such as a Nothing report, and they
            ' are passed on to the caller.
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Returns True for every ScriptLanguage value and leaves the report unchanged.
    ''' </summary>
    Public Shared Function AlertPopulateScript(Report As XtraReportAlert)
        Try
            Select Case Report.ScriptLanguage
                Case ScriptLanguage.VisualBasic
                Case ScriptLanguage.CSharp
                Case ScriptLanguage.JScript
            End Select

            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Collects every DetailBand of the report in band order, depth-first. Top-level detail bands
    ''' are added directly, and each DetailReportBand is expanded through GetBandsRecursive so its
    ''' nested detail bands appear at that point in the list.
    ''' </summary>
    Public Shared Function DetailBandList(Report As XtraReportACT) As List(Of DetailBand)
        Dim bands As New List(Of DetailBand)
        Try
            ' A band is either added or expanded, never both, since one band cannot be both a
            ' DetailBand and a DetailReportBand.
            For i = 0 To Report.Bands.Count - 1
                If TypeOf (Report.Bands(i)) Is DetailBand Then
                    bands.Add(Report.Bands(i))
                End If
                If TypeOf (Report.Bands(i)) Is DetailReportBand Then
                    GetBandsRecursive(TryCast(Report.Bands(i), DetailReportBand), bands)
                End If
            Next
            Return bands
        Catch ex As Exception
            ' On failure the bands gathered so far are still returned, so the result can be
            ' partial but is never Nothing.
            LogError.Write(ex, "GetBands")
        End Try
        Return bands
    End Function

    ''' <summary>
    ''' Does the same walk as DetailBandList for an XtraReportAlert, with the same depth-first order
    ''' and the same partial result on error.
    ''' </summary>
    Public Shared Function AlertDetailBandList(Report As XtraReportAlert) As List(Of DetailBand)
        Dim bands As New List(Of DetailBand)
        Try
            For i = 0 To Report.Bands.Count - 1
                If TypeOf (Report.Bands(i)) Is DetailBand Then
                    bands.Add(Report.Bands(i))
                End If
                If TypeOf (Report.Bands(i)) Is DetailReportBand Then
                    GetBandsRecursive(TryCast(Report.Bands(i), DetailReportBand), bands)
                End If
            Next
            Return bands
        Catch ex As Exception
            LogError.Write(ex, "GetBands")
        End Try
        Return bands
    End Function

    ''' <summary>
    ''' Only top-level group footers are collected. Footers inside a DetailReportBand are not
    ''' searched, unlike in the detail band lists.
    ''' </summary>
    Public Shared Function AlertGroupFooterBandList(Report As XtraReportAlert) As List(Of GroupFooterBand)
        Dim bands As New List(Of GroupFooterBand)
        Try
            ' A report with no group footers gives an empty list, not Nothing.
            For i = 0 To Report.Bands.Count - 1
                If TypeOf (Report.Bands(i)) Is GroupFooterBand Then
                    bands.Add(Report.Bands(i))
                End If
            Next
            Return bands
        Catch ex As Exception
            LogError.Write(ex, "AlertGroupFooterBandList")
        End Try
        Return bands
    End Function

    ''' <summary>
    ''' Appends the detail bands of one DetailReportBand to bandsList, recursing into nested
    ''' DetailReportBands in band order. The list is changed in place, so the caller's list receives
    ''' the results.
    ''' </summary>
    Public Shared Sub GetBandsRecursive(ByVal db As DetailReportBand, ByRef bandsList As List(Of DetailBand))
        Try
            For i = 0 To db.Bands.Count - 1
                If TypeOf (db.Bands(i)) Is DetailBand Then
                    bandsList.Add(db.Bands(i))
                ElseIf TypeOf (db.Bands(i)) Is DetailReportBand Then
                    ' Each nested call has its own Try, so an error at a deeper level ends only
                    ' that level; the outer loop continues with its remaining bands.
                    GetBandsRecursive(TryCast(db.Bands(i), DetailReportBand), bandsList)
                End If
            Next
        Catch ex As Exception
            ' Bands already appended before the error stay in the list.
            LogError.Write(ex, "GetBands")
        End Try
    End Sub

End Class
