' Turns a view's saved criteria into one filter expression for the usrViewGeneric control. It
' reads the control's HostTableName and HostFramework to resolve each criterion's column to a
' bracketed table and alias through the matching field descriptor lookup. The field's type then
' chooses between date conditions, built from day boundaries, and text conditions, built from
' quoted and escaped values. Each condition is wrapped in the criterion's parenthesis counts and
' joined to the next with AND or OR. A blank value or any exception gives an empty string, and
' exceptions are logged first.
Imports Act.Framework.Lookups
Imports Act.Framework
Imports Act.Framework.Database
Imports Act.Framework.Interface
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.MutableEntities
Imports Act.Shared.Collections

Imports Act.UI

Imports Janus.Windows.GridEX
Imports Janus.Windows.UI.Dock
Imports Janus.Windows.Calendar
Imports Janus.Windows.CalendarCombo
Imports Janus.Windows.TimeLine
Imports Janus.Windows.Schedule
Imports Janus.Windows.EditControls

Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.WebService
Imports Gallanex.Common.Data
Imports Gallanex.Common.Classes.Constants
Imports Gallanex.Common.Classes


Imports System.Data.Common

Imports DevExpress.XtraPivotGrid
Imports DevExpress.Utils
Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Builds one filter expression from the saved criteria, in list order. An empty string means
    ''' no filter. It is returned when any criterion other than a null test has a blank value or
    ''' when any step throws, so one bad criterion drops the whole filter rather than just that
    ''' criterion.
    ''' </summary>
    Private Function ConvertACTCriteriatoSQLWhereString(ByVal criteria() As Criteria) As String
        ' Grows criterion by criterion. The joining word of each criterion is appended after it,
        ' so the text ends cleanly only when the last criterion's LogicalOperator is 0.
        Dim sWhere As String = String.Empty
        Dim sCriteria As String = String.Empty
        Try
            For Each crit As Criteria In criteria
                Dim sValue As String = ""
                Dim sValue2 As String = ""
                ' Reset on each pass. Operator 8 on the text path appends with &=, and an operator
                ' matched by no branch leaves this untouched, so without the reset the previous
                ' criterion's text would be carried into this one.
                sCriteria = String.Empty

                ' Values are trimmed here. The date branches below use the trimmed value for the
                ' TODAY test and pass crit.Value to DateTime.Parse, which accepts surrounding
                ' spaces.
                If Not crit.Value Is Nothing Then sValue = crit.Value.ToString.Trim
                If Not crit.Value2 Is Nothing Then sValue2 = crit.Value2.ToString.Trim

                ' The null tests (101 and 100) never use the value and pass this check; any other
                ' criterion with a blank Value loses the whole expression.
                If sValue = String.Empty AndAlso crit.Operator <> CType(100, OperatorEnum) AndAlso crit.Operator <> CType(101, OperatorEnum) Then
                    ' This early exit skips the Catch, so nothing is logged for a blank value.
                    Return String.Empty
                End If

                Dim sAlias As String = Nothing
                ' Nothing gives the enum's zero value. For a HostTableName outside the four cases
                ' below, fieldType stays 0 and sAlias stays Nothing.
                Dim fieldType As FieldDataType = Nothing

                ' Each table's descriptor supplies the alias and fieldType. A field of type 0 takes
                ' the type 0 path below. On that path, operators 1, 2, 0, 5 and 9 all become
                ' exact equality.
                Select Case HostTableName
                    Case ACTData.ACTTableName.Contact
                        Dim contactField As ContactFieldDescriptor = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY(crit.Column.DisplayName, HostFramework)
                        sAlias = contactField.Alias
                        fieldType = contactField.ACTFieldType
                    Case ACTData.ACTTableName.Company
                        Dim companyField As CompanyFieldDescriptor = Gallanex.Common.Classes.Companies.GetCompanyFieldDescriptorByANY(crit.Column.DisplayName, HostFramework)
                        sAlias = companyField.Alias
                        fieldType = companyField.ACTFieldType
                    Case ACTData.ACTTableName.Group
                        Dim groupField As GroupFieldDescriptor = Gallanex.Common.Classes.Groups.GetGroupFieldDescriptorByANY(crit.Column.DisplayName, HostFramework)
                        sAlias = groupField.Alias
                        fieldType = groupField.ACTFieldType
                    Case ACTData.ACTTableName.Opportunity
                        Dim opportunityField As MutableEntityFieldDescriptor = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, crit.Column.DisplayName)
                        sAlias = opportunityField.Alias
                        fieldType = opportunityField.ACTFieldType
                End Select

                ' Fallback name from the entity and display name, passed with type 1. It is kept
                ' only when no descriptor supplied an alias.
                Dim sField As String = ConvertDataMemberForOLEDB2(crit.Column.Entity.Name & " " & crit.Column.DisplayName, CType(1, FieldDataType), False)
                If Not sAlias Is Nothing Then
                    ' With an alias, the column is written as [Entity].[Alias], for example
                    ' [Contact].[SomeAlias].
                    sField = "[" & crit.Column.Entity.Name & "].[" & sAlias & "]"
                End If

                ' Types 10 through 13 take the date path. Every other type, including 0, takes the
                ' text path under Case Else.
                Select Case fieldType
                    Case CType(10, FieldDataType), CType(11, FieldDataType), CType(12, FieldDataType), CType(13, FieldDataType)
                        ' Operators 1, 2, 0 and 3 all mean "on that day" for dates. They become a
                        ' half-open range from midnight of the day to midnight of the next day, so
                        ' a stored time such as 15:30 on that day still matches.
                        If crit.Operator = CType(1, OperatorEnum) OrElse crit.Operator = CType(2, OperatorEnum) OrElse crit.Operator = CType(0, OperatorEnum) OrElse crit.Operator = CType(3, OperatorEnum) Then
                            Select Case sValue.ToUpper
                                Case "TODAY"
                                    ' TODAY is matched without regard to case because sValue was
                                    ' upper-cased. The range runs from today's date to tomorrow's.
                                    sCriteria = "(" & sField & "  >= '" & Now.Date.ToShortDateString & "' AND " & sField & " < '" & Now.Date.AddDays(1).ToShortDateString & "') "
                                Case Else
                                    ' ToShortDateString drops any time part of the value and
                                    ' formats the date in the current culture's short date
                                    ' pattern, so the literal's text depends on that culture. A
                                    ' value that DateTime.Parse cannot read throws, and the whole
                                    ' filter comes back empty.
                                    sCriteria = "(" & sField & "  >= '" & DateTime.Parse(crit.Value.ToString).ToShortDateString & "' AND " & sField & "<'" & DateTime.Parse(crit.Value.ToString).AddDays(1).ToShortDateString & "')"
                            End Select
                        ElseIf crit.Operator = CType(14, OperatorEnum) OrElse crit.Operator = CType(4, OperatorEnum) Then
                            Select Case sValue.ToUpper
                                Case "TODAY"
                                    ' The complement of the single-day range: before that day's
                                    ' midnight or from the next midnight on.
                                    sCriteria = "(" & sField & "  < '" & Now.Date.ToShortDateString & "' OR " & sField & " >= '" & Now.Date.AddDays(1).ToShortDateString & "') "
                                Case Else
                                    sCriteria = "(" & sField & "  < '" & DateTime.Parse(crit.Value.ToString).ToShortDateString & "' OR " & sField & ">='" & DateTime.Parse(crit.Value.ToString).AddDays(1).ToShortDateString & "')"
                            End Select
                        ElseIf crit.Operator = CType(5, OperatorEnum) Then
                            ' Operator 5 means after the day. It starts at the next midnight, so
                            ' any time on the day itself is excluded.
                            Select Case sValue.ToUpper
                                Case "TODAY"
                                    sCriteria = sField & " >= '" & Now.Date.AddDays(1).ToShortDateString & "'"
                                Case Else
                                    sCriteria = sField & " >= '" & DateTime.Parse(crit.Value.ToString).AddDays(1).ToShortDateString & "'"
                            End Select
                        ElseIf crit.Operator = CType(10, OperatorEnum) Then
                            ' Operator 10 produces the same condition as operator 6 below, on or
                            ' after midnight of the day.
                            Select Case sValue.ToUpper
                                Case "TODAY"
                                    sCriteria = sField & ">= '" & Now.Date.ToShortDateString & "'"
                                Case Else
                                    sCriteria = sField & ">= '" & DateTime.Parse(crit.Value.ToString).ToShortDateString & "'"
                            End Select
                        ElseIf crit.Operator = CType(6, OperatorEnum) Then
                            Select Case sValue.ToUpper
                                Case "TODAY"
                                    sCriteria = sField & " >= '" & Now.Date.ToShortDateString & "'"
                                Case Else
                                    sCriteria = sField & " >= '" & DateTime.Parse(crit.Value.ToString).ToShortDateString & "'"
                            End Select
                        ElseIf crit.Operator = CType(11, OperatorEnum) Then
                            ' Operators 11 and 8 both mean on or before the day. They compare
                            ' against the next midnight, so the whole of the day is included.
                            Select Case sValue.ToUpper
                                Case "TODAY"
                                    sCriteria = sField & " < '" & Now.Date.AddDays(1).ToShortDateString & "'"
                                Case Else
                                    sCriteria = sField & " < '" & DateTime.Parse(crit.Value.ToString).AddDays(1).ToShortDateString & "'"
                            End Select
                        ElseIf crit.Operator = CType(7, OperatorEnum) Then
                            ' Operator 7 means strictly before the day, so the day's own midnight
                            ' is the bound.
                            Select Case sValue.ToUpper
                                Case "TODAY"
                                    sCriteria = sField & "< '" & Now.Date.ToShortDateString & "'"
                                Case Else
                                    sCriteria = sField & "< '" & DateTime.Parse(crit.Value.ToString).ToShortDateString & "'"
                            End Select
                        ElseIf crit.Operator = CType(8, OperatorEnum) Then
                            Select Case sValue.ToUpper
                                Case "TODAY"
                                    sCriteria = sField & " < '" & Now.Date.AddDays(1).ToShortDateString & "'"
                                Case Else
                                    sCriteria = sField & " < '" & DateTime.Parse(crit.Value.ToString).AddDays(1).ToShortDateString & "'"
                            End Select
                        ElseIf crit.Operator = CType(9, OperatorEnum) Then
                            ' Range from the start of Value's day through the end of Value2's day.
                            ' For days D and E this gives field >= D AND field < E+1. Value2 must
                            ' be set and parseable; otherwise this throws and the whole filter is
                            ' empty. Unlike the single-day ranges, this is not wrapped in its own
                            ' parentheses.
                            sCriteria = sField & ">= '" & DateTime.Parse(crit.Value.ToString).ToShortDateString & "' AND " & sField & "< '" & DateTime.Parse(crit.Value2.ToString).AddDays(1).ToShortDateString & "'"
                        ElseIf crit.Operator = CType(101, OperatorEnum) Then
                            ' Operators 101 and 100 never read the value, which is why the blank
                            ' check above lets them through.
                            sCriteria = sField & " Is Null "
                        ElseIf crit.Operator = CType(100, OperatorEnum) Then
                            sCriteria = sField & " Is not Null "
                        ElseIf crit.Operator = CType(18, OperatorEnum) Then
                            ' Val reads only the leading number, so "12abc" gives 12 and text with
                            ' no leading digits gives 0. CLng rounds to a whole number, so a Value
                            ' of "3" yields DATEPART(DAY, field) =3.
                            sCriteria = " DATEPART(DAY, " & sField & ") =" & CLng(Val(crit.Value.ToString)).ToString
                        ElseIf crit.Operator = CType(17, OperatorEnum) Then
                            ' Same conversion as the day test. For example, a Value of 12 matches
                            ' December of any year.
                            sCriteria = " DATEPART(MONTH, " & sField & ") =" & CLng(Val(crit.Value.ToString)).ToString
                        ElseIf crit.Operator = CType(19, OperatorEnum) Then
                            sCriteria = " DATEPART(YEAR, " & sField & ") =" & CLng(Val(crit.Value.ToString)).ToString
                        ElseIf crit.Operator = CType(15, OperatorEnum) Then
                            Select Case sValue.ToUpper
                                Case "TODAY"
                                    sCriteria = sField & "< '" & Now.Date.ToShortDateString & "'"
                                Case Else
                                    If IsDate(crit.Value.ToString) Then
                                        sCriteria = sField & "< '" & DateTime.Parse(crit.Value.ToString).ToShortDateString & "'"
                                    Else
                                        ' A Value that is not a date is read as a day count. With
                                        ' 30, the bound is today minus 30 days, so only values
                                        ' older than that pass. A Value that is neither a date nor
                                        ' a number makes CDbl throw, and the whole filter comes
                                        ' back empty.
                                        sCriteria = sField & "< '" & Now.Date.AddDays(-CDbl(crit.Value.ToString)).ToShortDateString & "'"
                                    End If
                            End Select
                        ElseIf crit.Operator = CType(12, OperatorEnum) Then
                            ' Value is a day count N reaching back from today through the end of
                            ' today. With N = 7, values before today minus 7 days or from tomorrow's
                            ' midnight on are kept.
                            sCriteria = "(" & sField & "< '" & Now.Date.AddDays(CDbl(-crit.Value)).ToShortDateString & "' OR " & sField & ">= '" & Now.Date.AddDays(1).ToShortDateString & "')"
                        ElseIf crit.Operator = CType(13, OperatorEnum) Then
                            ' Value is a day count N reaching forward. With N = 3, the range runs
                            ' from today's midnight to the midnight four days later, covering
                            ' today and the next three days.
                            sCriteria = sField & ">= '" & Now.Date.ToShortDateString & "' AND " & sField & "< '" & Now.Date.AddDays(CDbl(crit.Value + 1)).ToShortDateString & "'"
                        End If

                    Case Else
                        ' On the text path, single quotes in the value are doubled so they cannot
                        ' end the quoted literal. Operators 1, 2 and 0 become starts-with,
                        ' ends-with and contains patterns.
                        If crit.Operator = CType(1, OperatorEnum) Then
                            Select Case fieldType
                                Case CType(0, FieldDataType)
                                    sCriteria = sField & " = '" & sValue.Replace("'", "''") & "'"
                                Case CType(7, FieldDataType), CType(8, FieldDataType), CType(9, FieldDataType)
                                    ' Types 7, 8 and 9 are converted to text first so that a like
                                    ' pattern can be applied to them.
                                    sCriteria = " convert(" & sField & ", 'System.String') like '" & sValue.Replace("'", "''") & "%'"
                                Case Else
                                    sCriteria = sField & " like '" & sValue.Replace("'", "''") & "%'"
                            End Select
                        ElseIf crit.Operator = CType(2, OperatorEnum) Then
                            Select Case fieldType
                                Case CType(0, FieldDataType)
                                    sCriteria = sField & " = '" & sValue.Replace("'", "''") & "'"
                                Case CType(7, FieldDataType), CType(8, FieldDataType), CType(9, FieldDataType)
                                    sCriteria = " convert(" & sField & ", 'System.String') like '%" & sValue.Replace("'", "''") & "'"
                                Case Else
                                    sCriteria = sField & " like '%" & sValue.Replace("'", "''") & "'"
                            End Select
                        ElseIf crit.Operator = CType(0, OperatorEnum) Then
                            Select Case fieldType
                                Case CType(0, FieldDataType)
                                    sCriteria = sField & " = '" & sValue.Replace("'", "''") & "'"
                                Case CType(7, FieldDataType), CType(8, FieldDataType), CType(9, FieldDataType)
                                    sCriteria = " convert(" & sField & ", 'System.String') like '%" & sValue.Replace("'", "''") & "%'"
                                Case Else
                                    sCriteria = sField & " like '%" & sValue.Replace("'", "''") & "%'"
                            End Select
                        ElseIf crit.Operator = CType(14, OperatorEnum) Then
                            ' Operator 14 is the negation of contains. On type 0 it becomes plain
                            ' inequality.
                            Select Case fieldType
                                Case CType(0, FieldDataType)
                                    sCriteria = sField & " <> '" & sValue.Replace("'", "''") & "'"
                                Case CType(7, FieldDataType), CType(8, FieldDataType), CType(9, FieldDataType)
                                    sCriteria = " convert(" & sField & ", 'System.String') not like '%" & sValue.Replace("'", "''") & "%'"
                                Case Else
                                    sCriteria = sField & " not like '%" & sValue.Replace("'", "''") & "%'"
                            End Select
                        ElseIf crit.Operator = CType(3, OperatorEnum) Then
                            ' Exact match for every non-date type, without any conversion.
                            sCriteria = sField & "='" & sValue.Replace("'", "''") & "'"
                        ElseIf crit.Operator = CType(4, OperatorEnum) Then
                            sCriteria = sField & " <> '" & sValue.Replace("'", "''") & "' "
                        ElseIf crit.Operator = CType(5, OperatorEnum) Then
                            Select Case fieldType
                                Case CType(0, FieldDataType)
                                    sCriteria = sField & " = '" & sValue.Replace("'", "''") & "'"
                                Case Else
                                    ' The value is compared as a quoted literal rather than a
                                    ' number, so the result follows how the evaluator compares the
                                    ' field with text.
                                    sCriteria = sField & " > '" & sValue.Replace("'", "''") & "'"
                            End Select
                        ElseIf crit.Operator = CType(6, OperatorEnum) Then
                            sCriteria = sField & " >= '" & sValue.Replace("'", "''") & "'"
                        ElseIf crit.Operator = CType(7, OperatorEnum) Then
                            sCriteria = sField & " < '" & sValue.Replace("'", "''") & "'"
                        ElseIf crit.Operator = CType(8, OperatorEnum) Then
                            ' Has the same effect as assignment, because sCriteria was emptied at
                            ' the top of the loop.
                            sCriteria &= sField & " <= '" & sValue.Replace("'", "''") & "'"
                        ElseIf crit.Operator = CType(101, OperatorEnum) Then
                            Select Case fieldType
                                Case CType(7, FieldDataType), CType(8, FieldDataType), CType(9, FieldDataType)
                                    ' For types 7, 8 and 9, "empty" means zero or below rather
                                    ' than null, and "not empty" below means above zero.
                                    sCriteria = sField & " <= '0'"
                                Case Else
                                    sCriteria = sField & " IS NULL "
                            End Select
                        ElseIf crit.Operator = CType(100, OperatorEnum) Then
                            Select Case fieldType
                                Case CType(7, FieldDataType), CType(8, FieldDataType), CType(9, FieldDataType)
                                    sCriteria = sField & " > '0'"
                                Case Else
                                    sCriteria = sField & " IS NOT NULL "
                            End Select
                        ElseIf crit.Operator = CType(9, OperatorEnum) Then
                            Select Case fieldType
                                Case CType(0, FieldDataType)
                                    sCriteria = sField & " = '" & sValue.Replace("'", "''") & "'"
                                Case Else
                                    ' Inclusive range from Value to Value2, both quoted. A blank
                                    ' Value2 gives an upper bound of ''. Type 0 ignores Value2 and
                                    ' tests equality with Value.
                                    sCriteria = sField & " >= '" & sValue.Replace("'", "''") & "' AND  " & sField & " <= '" & sValue2.Replace("'", "''") & "'"
                            End Select
                        End If
                End Select

                ' Each count adds one spaced parenthesis. With LeftParentheses = 2, the criterion
                ' becomes " (  ( " followed by its condition, letting a group span several
                ' criteria whose right counts close it.
                If crit.LeftParentheses > 0 Then
                    Dim sLeft As String = String.Empty
                    For i As Integer = 0 To crit.LeftParentheses - 1
                        sLeft &= " ( "
                    Next
                    sCriteria = sLeft & sCriteria
                End If

                If crit.RightParentheses > 0 Then
                    Dim sRight As String = String.Empty
                    For j As Integer = 0 To crit.RightParentheses - 1
                        sRight &= " ) "
                    Next
                    sCriteria &= sRight
                End If

                ' The connector follows the criterion that carries it, so criterion A with AND and
                ' B with 0 gives "A AND B". A LogicalOperator outside 0, 1 and 2 matches no case,
                ' and that criterion's text is not added at all.
                Select Case crit.LogicalOperator
                    Case CType(1, LogicalOperator)
                        sWhere = sWhere & sCriteria & " AND "
                    Case CType(2, LogicalOperator)
                        sWhere = sWhere & sCriteria & " OR "
                    Case CType(0, LogicalOperator)
                        sWhere &= sCriteria
                End Select
            Next

            ' Returned as built, including a trailing connector if the last criterion carries AND
            ' or OR.
            Return sWhere
        Catch ex As Exception
            ' Logged under the method's name. Control then falls to the final return, so any
            ' failure yields no filter at all.
            Gallanex.Common.Utilities.LogError.Write(ex, "ConvertACTCriteriatoSQLWhereString")
        End Try
        Return String.Empty
    End Function

End Class
