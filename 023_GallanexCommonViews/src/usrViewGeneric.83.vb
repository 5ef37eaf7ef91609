' Turns a Janus grid filter-condition tree into a text filter expression.
' ConvertFilterConditionToStringDataSet first renders one node's own field test from its operator,
' field type and values. It then walks the node's child conditions, hands each to
' ConvertFilterConditionToString and joins the results with each child's logical operator.
' XXConvertFilterConditionToStringDataSet takes the same path with no table-name handling and
' renders a few operators differently. Both write values as quoted literals with single quotes
' doubled, wrap any non-empty result in parentheses, and on an exception log it and return an
' empty string.
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports Gallanex.Common.WebService
Imports Act.Framework
Imports Act.Framework.Core
Imports Janus.Windows.UI
Imports Janus.Windows.GridEX
Imports Gallanex.Common.ImportEngine
Imports Janus.Data
Imports Gallanex.Common
Imports Gallanex.Common.Reporting
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.UI.Forms
Imports DevExpress.XtraCharts
Imports Gallanex.Common.Classes
Imports DevExpress.XtraCharts.Designer
Imports DevExpress.XtraCharts.Wizard
Imports System.Xml.XPath
Imports DevExpress.XtraReports
Imports Gallanex.Common.Classes.Local
Imports System.Data.OleDb


Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Builds the filter text for one condition node and its subtree. TableName decides how field
    ''' names are written: the exact string "ACTIVITY " (trailing space included) selects
    ''' DataColumn-expression forms such as CONVERT and #date# literals, while any other name
    ''' prefixes matching fields with the table and casts date-formatted columns. ConvertDataMember
    ''' is only forwarded to the child conversions. A Nothing condition gives an empty string, and
    ''' the node must be a GridEXFilterCondition, because otherwise the cast at the format check
    ''' throws and the method returns empty.
    ''' </summary>
    Private Function ConvertFilterConditionToStringDataSet(ByVal FilterCondition As Janus.Data.IJanusCondition, ByVal ConvertDataMember As Boolean, ByVal TableName As String) As String
        Try
            ' ConditionString collects this node's own test and then the joined child results;
            ' LogicalConditionString holds one child's text at a time.
            Dim ConditionString As String = ""
            Dim LogicalConditionString As String = ""
            If FilterCondition IsNot Nothing Then
                ' A condition with no Field has no test of its own, so it acts only as a group and
                ' only its children are rendered.
                If FilterCondition.Field IsNot Nothing Then
                    Dim Value1 As String = ""
                    Dim Value2 As String = ""
                    If FilterCondition.Value1 IsNot Nothing Then
                        ' Dates are written as yyyy-MM-dd with no time part, so 5 March 2024 at
                        ' 14:30 becomes "2024-03-05"; other values use their ToString text.
                        If TypeOf (FilterCondition.Value1) Is Date Then
                            Value1 = DirectCast(FilterCondition.Value1, Date).ToString("yyyy-MM-dd")
                        Else
                            Value1 = FilterCondition.Value1.ToString()
                        End If
                    End If
                    If FilterCondition.Value2 IsNot Nothing Then
                        If TypeOf (FilterCondition.Value2) Is Date Then
                            Value2 = DirectCast(FilterCondition.Value2, Date).ToString("yyyy-MM-dd")
                        Else
                            Value2 = FilterCondition.Value2.ToString()
                        End If
                    End If
                    ' Only the null and empty tests may have no value. For every other operator an
                    ' empty Value1 skips this node's own test, and only the child Conditions of
                    ' this node are converted.
                    If FilterCondition.ConditionOperator <> ConditionOperator.IsNull And FilterCondition.ConditionOperator <> ConditionOperator.IsEmpty And FilterCondition.ConditionOperator <> ConditionOperator.NotIsNull And FilterCondition.ConditionOperator <> ConditionOperator.NotIsEmpty Then
                        If Value1 = String.Empty Then
                            'filter not needed on this field.
                            GoTo ConvertChildren
                        End If
                    End If
                    ' Brackets let field names with spaces still parse, so a DataMember of "Last
                    ' Name" becomes "[Last Name]".
                    Dim FieldName As String = "[" & FilterCondition.Field.DataMember & "]"

                    ' For tables other than "ACTIVITY ", a DataMember that starts with the table
                    ' name has that name removed and the trimmed table name put in front, so
                    ' TableName "CONTACT" with DataMember "CONTACTCity" gives "CONTACT.[City]".
                    ' The test compares with the trailing space included, so "ACTIVITY" without it
                    ' takes this path.
                    If TableName <> "ACTIVITY " Then
                        If FilterCondition.Field.DataMember.ToString.StartsWith(TableName) Then
                            FieldName = TableName.Trim & ".[" & FilterCondition.Field.DataMember.ToString.Replace(TableName, "") & "]"
                        End If
                    End If


                    ' A column with FormatString "d" shows only a date, so the field is converted
                    ' before comparing: CONVERT to System.DateTime for ACTIVITY, and CAST AS DATE
                    ' elsewhere, which drops the time so a stored 2024-03-05 14:30 equals
                    ' '2024-03-05'.
                    If CType(FilterCondition, Janus.Windows.GridEX.GridEXFilterCondition).Column.FormatString = "d" Then
                        'Condition is Date Type
                        If TableName = "ACTIVITY " Then
                            FieldName = "CONVERT(" & FieldName & ", 'System.DateTime')"
                        Else
                            FieldName = "CAST(" & FieldName & " AS DATE)" 'to remove time part of date-time
                        End If
                    End If
                    ' FieldName opens ConditionString here; each operator below either appends its
                    ' comparison or, where the field must sit inside a function or appear twice,
                    ' rebuilds ConditionString from FieldName.
                    ConditionString = ConditionString & FieldName
                    If FilterCondition.Field.DataTypeCode = TypeCode.DateTime Then
                        Dim DateValue As Long = 0
                        If FilterCondition.Value1 IsNot Nothing Then
                            If CType(FilterCondition.Value1, Object).ToString <> "" Then
                            End If
                        End If
                        ' Doubling single quotes keeps a quote inside a value from ending the
                        ' literal, so O'Brien is written as 'O''Brien'; the non-date branch does
                        ' the same inline on each use.
                        Value1 = Value1.Replace("'", "''")
                        Value2 = Value2.Replace("'", "''")

                        ' For ACTIVITY an equal-date test becomes a one-day range, because the
                        ' converted field keeps its time: Value1 "2024-03-05" gives ">=
                        ' #2024-03-05# AND field < #2024-03-06#", matching any time on the 5th.
                        ' Convert.ToDateTime parses Value1 with the current culture, and Value2 is
                        ' overwritten with the next day. Other tables compare directly with the
                        ' quoted date and rely on the CAST above when the column has format "d".
                        If FilterCondition.ConditionOperator = ConditionOperator.Equal Then
                            If TableName = "ACTIVITY " Then
                                Dim TempDate As Date = Convert.ToDateTime(Value1)
                                TempDate = TempDate.AddDays(1)

                                Value2 = TempDate.ToString("yyyy-MM-dd")

                                ConditionString = ConditionString & " >= #" & Value1 & "#" & " AND " & FieldName & " < #" & Value2 & "#"
                            Else
                                ConditionString &= "= '" & Value1 & "'"
                            End If
                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.BeginsWith Or _
                               FilterCondition.ConditionOperator = ConditionOperator.EndsWith Or _
                            FilterCondition.ConditionOperator = ConditionOperator.Contains Then
                            ' A date field has no partial-text form, so BeginsWith, EndsWith and
                            ' Contains are treated as equality with Value1, and NotContains is
                            ' treated as NotEqual below.
                            ConditionString &= "= '" & Value1 & "'"

                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.NotContains Or _
                            FilterCondition.ConditionOperator = ConditionOperator.NotEqual Then
                            ConditionString &= "<> '" & Value1 & "'"

                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.GreaterThan Then
                            ConditionString &= "> '" & Value1 & "'"

                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.GreaterThanOrEqualTo Then
                            ConditionString &= ">= '" & Value1 & "'"

                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.LessThan Then
                            ConditionString &= "< '" & Value1 & "'"

                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.LessThanOrEqualTo Then
                            ConditionString &= "<= '" & Value1 & "'"

                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.Between Then
                            ' Between includes both end dates. For example, 2024-03-01 to
                            ' 2024-03-05 matches the 1st to the 5th.
                            ConditionString &= ">= '" & Value1 & "' AND " & FieldName & "<= '" & Value2 & "'"

                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.NotBetween Then
                            ' NotBetween rebuilds ConditionString as a parenthesised OR so the two
                            ' outer sides stay together when joined with siblings: 2024-03-01 to
                            ' 2024-03-05 gives "(field< '2024-03-01' OR field > '2024-03-05')",
                            ' excluding both end dates.
                            ConditionString = "(" & ConditionString & "< '" & Value1 & "' OR  " & FieldName & " > '" & Value2 & "')"

                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.IsNull Then
                            ' The null tests carry no value, which is why the empty-value check
                            ' earlier lets them through.
                            ConditionString &= " Is Null "

                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.NotIsNull Then
                            ConditionString &= " Is not Null "
                        End If
                    Else
                        'non date datatyps like texts
                        If FilterCondition.ConditionOperator = ConditionOperator.BeginsWith Then
                            ' Non-date fields choose their text by the field's TypeCode. Boolean
                            ' fields have no pattern or range form, so BeginsWith, EndsWith,
                            ' Contains, GreaterThan, Between and NotBetween all become equality
                            ' with Value1, and NotContains becomes inequality. BeginsWith appends
                            ' a trailing % wildcard, so "Sm" gives "[Name] like 'Sm%'". LIKE works
                            ' on text, so for Decimal fields ConditionString is rebuilt with the
                            ' field converted first, e.g. " convert([Amount], 'System.String')
                            ' like '12%'".
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    ConditionString &= " = '" & Value1.Replace("'", "''") & "'"
                                Case TypeCode.Decimal
                                    ConditionString = " convert(" & FieldName & ", 'System.String') like '" & Value1.Replace("'", "''") & "%'"
                                Case Else
                                    ConditionString &= " like '" & Value1.Replace("'", "''") & "%'"
                            End Select
                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.EndsWith Then
                            ' EndsWith puts the % in front, so "son" matches any value ending in
                            ' "son", with the same decimal conversion.
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    ConditionString &= " = '" & Value1.Replace("'", "''") & "'"
                                Case TypeCode.Decimal
                                    ConditionString = " convert(" & FieldName & ", 'System.String') like '%" & Value1.Replace("'", "''") & "'"
                                Case Else
                                    ConditionString &= " like '%" & Value1.Replace("'", "''") & "'"
                            End Select
                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.Contains Then
                            ' Contains wraps the value in % on both sides; NotContains below uses
                            ' NOT LIKE with the same pattern.
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    ConditionString &= " = '" & Value1.Replace("'", "''") & "'"
                                Case TypeCode.Decimal
                                    ConditionString = " convert(" & FieldName & ", 'System.String') like '%" & Value1.Replace("'", "''") & "%'"
                                Case Else
                                    ConditionString &= " like '%" & Value1.Replace("'", "''") & "%'"
                            End Select
                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.NotContains Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    ConditionString &= " <> '" & Value1.Replace("'", "''") & "'"
                                Case TypeCode.Decimal
                                    ConditionString = " convert(" & FieldName & ", 'System.String') not like '%" & Value1.Replace("'", "''") & "%'"
                                Case Else
                                    ConditionString &= " not like '%" & Value1.Replace("'", "''") & "%'"
                            End Select
                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.Equal Then
                            ' Equal and NotEqual quote every value as text, whatever the field
                            ' type, e.g. "[Qty]='5'".
                            ConditionString &= "='" & Value1.Replace("'", "''") & "'"
                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.NotEqual Then
                            ConditionString &= "<> '" & Value1.Replace("'", "''") & "'"
                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.GreaterThan Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    ConditionString &= " = '" & Value1.Replace("'", "''") & "'"
                                Case Else
                                    ConditionString &= " > '" & Value1.Replace("'", "''") & "'"
                            End Select
                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.GreaterThanOrEqualTo Then
                            ConditionString &= " >= '" & Value1.Replace("'", "''") & "'"
                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.LessThan Then
                            ConditionString &= " < '" & Value1.Replace("'", "''") & "'"
                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.LessThanOrEqualTo Then
                            ConditionString &= " <= '" & Value1.Replace("'", "''") & "'"
                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.IsNull Or FilterCondition.ConditionOperator = ConditionOperator.IsEmpty Then
                            ' IsNull and IsEmpty are handled alike. For decimals a value of zero
                            ' or below counts as empty. For other types isnull(field,'') maps a
                            ' null to the empty string, so the single test "isnull([Name],'')=''"
                            ' matches both null and empty values. ConditionString is rebuilt
                            ' because the field sits inside the function.
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Decimal
                                    'indicates no records
                                    ConditionString &= " <= '0'"
                                Case Else
                                    ConditionString = " isnull(" & FieldName & ",'')=''"
                            End Select
                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.NotIsNull Then
                            ' NotIsNull and NotIsEmpty mirror the case above: decimals above zero,
                            ' other types with non-null, non-empty text.
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Decimal
                                    'indicates no records
                                    ConditionString &= " > '0'"
                                Case Else
                                    ConditionString = " isnull(" & FieldName & ",'')<>''"
                            End Select
                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.NotIsEmpty Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Decimal
                                    'indicates no records
                                    ConditionString &= " > '0'"
                                Case Else
                                    ConditionString = " isnull(" & FieldName & ",'')<>''"
                            End Select
                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.Between Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    ConditionString &= " = '" & Value1.Replace("'", "''") & "'"
                                Case Else
                                    ' Between on non-date fields includes both ends, as the
                                    ' date branch does.
                                    ConditionString &= " >= '" & Value1.Replace("'", "''") & "' AND  " & FieldName & " <= '" & Value2.Replace("'", "''") & "'"
                            End Select
                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.NotBetween Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    ConditionString &= " = '" & Value1.Replace("'", "''") & "'"
                                Case Else
                                    ' NotBetween is written as a parenthesised OR of the two outer
                                    ' sides, and neither bound matches.
                                    ConditionString = "(" & ConditionString & " < '" & Value1.Replace("'", "''") & "' OR  " & FieldName & " > '" & Value2.Replace("'", "''") & "')"
                            End Select
                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.[In] Then
                            ' In turns the list in Value1 into one equality per item joined by OR,
                            ' reusing the field text built so far as the left side: for [Status]
                            ' with items A and B it gives " ( [Status] = 'A' OR [Status] = 'B' )
                            ' ". Value1 is enumerated late-bound, so it must be enumerable or the
                            ' loop throws into the handler below; a Nothing list leaves the text
                            ' empty.
                            Dim ORCondition As String = ConditionString
                            ConditionString = String.Empty
                            If Not FilterCondition.Value1 Is Nothing Then
                                For Each lValue In FilterCondition.Value1
                                    ConditionString &= IIf(ConditionString = String.Empty, "", " OR ") & ORCondition & " = '" & lValue.ToString.Replace("'", "''") & "'"
                                Next
                            End If
                            If ConditionString IsNot String.Empty Then
                                ConditionString = " ( " & ConditionString & " ) "
                            End If
                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.NotIn Then
                            ' NotIn writes one inequality per item and joins them with AND, so a
                            ' row passes only when it differs from every item.
                            Dim ORCondition As String = ConditionString
                            ConditionString = String.Empty
                            If Not FilterCondition.Value1 Is Nothing Then
                                For Each lValue In FilterCondition.Value1
                                    ConditionString &= IIf(ConditionString = String.Empty, "", " AND ") & ORCondition & " <> '" & lValue.ToString.Replace("'", "''") & "'"
                                Next
                            End If
                            If ConditionString IsNot String.Empty Then
                                ConditionString = " ( " & ConditionString & " ) "
                            End If
                        End If
                    End If
                End If
' Reached after the node's own test, or by GoTo when that test was skipped; FilterCondition is
' non-null here, but Field may be Nothing.
ConvertChildren:
                If FilterCondition.Conditions.Count > 0 Then
                    ' Each child is rendered by ConvertFilterConditionToString with
                    ' ConvertDataMember, and TableName is not passed to it.
                    For Each OneCondition As Janus.Data.IJanusCondition In FilterCondition.Conditions
                        ' A child with no logical operator is set to And, which changes the
                        ' caller's condition tree in place, so the operator word written below is
                        ' never "NONE" and later uses of the same tree see And.
                        If OneCondition.LogicalOperator = LogicalOperator.None Then
                            OneCondition.LogicalOperator = LogicalOperator.And
                        End If
                        ' A child that has its own children is wrapped in parentheses so its group
                        ' binds together against the siblings around it.
                        If OneCondition.Conditions.Count > 0 Then
                            LogicalConditionString = "("
                        Else
                            LogicalConditionString = ""
                        End If
                        LogicalConditionString = LogicalConditionString & ConvertFilterConditionToString(OneCondition, ConvertDataMember)
                        If OneCondition.Conditions.Count > 0 Then
                            LogicalConditionString = LogicalConditionString & ")"
                        End If
                        ' A child that renders empty adds nothing, and the operator word is
                        ' written only between two non-empty parts, so the text never starts with
                        ' AND or OR. With own test "[A]='1'", child B marked And and child C
                        ' marked Or, the result is "[A]='1' AND <B> OR <C>" before the outer
                        ' parentheses.
                        If LogicalConditionString <> "" Then
                            If ConditionString <> "" Then
                                ConditionString = ConditionString & " " & OneCondition.LogicalOperator.ToString.ToUpper & " "
                            End If
                            ConditionString = ConditionString & LogicalConditionString
                        End If
                    Next
                End If
            End If
            ' A non-empty result gets one more pair of parentheses so its operators do not mix
            ' with the caller's when it is joined to other conditions; an empty result means no
            ' filter.
            If ConditionString = String.Empty Then
                Return ConditionString
            Else
                Return "(" & ConditionString & ")"
            End If
        Catch ex As Exception
            ' Any failure, such as the GridEXFilterCondition cast or parsing an ACTIVITY date, is
            ' logged under "ConvertFilterToString" and falls through to an empty string, which the
            ' caller cannot tell apart from no filter.
            LogError.Write(ex, "ConvertFilterToString")
        End Try
        Return String.Empty
    End Function

    ''' <summary>
    ''' Renders a condition node like ConvertFilterConditionToStringDataSet but takes no table name.
    ''' It returns an empty string at once when a valued operator has an empty Value1, so that
    ''' node's children are not rendered. It has no table prefix, no ACTIVITY range and no date
    ''' cast, and date Between excludes both ends. IsEmpty has no branch of its own, and non-date
    ''' NotBetween counts both bounds as outside. Exception handling and child joining follow the
    ''' same steps.
    ''' </summary>
    Private Function XXConvertFilterConditionToStringDataSet(ByVal FilterCondition As Janus.Data.IJanusCondition, ByVal ConvertDataMember As Boolean) As String
        Try
            Dim ConditionString As String = ""
            Dim LogicalConditionString As String = ""
            If FilterCondition IsNot Nothing Then
                If FilterCondition.Field IsNot Nothing Then
                    Dim Value1 As String = ""
                    Dim Value2 As String = ""
                    If FilterCondition.Value1 IsNot Nothing Then
                        If TypeOf (FilterCondition.Value1) Is Date Then
                            Value1 = DirectCast(FilterCondition.Value1, Date).ToString("yyyy-MM-dd")
                        Else
                            Value1 = FilterCondition.Value1.ToString()
                        End If
                    End If
                    If FilterCondition.Value2 IsNot Nothing Then
                        If TypeOf (FilterCondition.Value2) Is Date Then
                            Value2 = DirectCast(FilterCondition.Value2, Date).ToString("yyyy-MM-dd")
                        Else
                            Value2 = FilterCondition.Value2.ToString()
                        End If
                    End If
                    If FilterCondition.ConditionOperator <> ConditionOperator.IsNull And FilterCondition.ConditionOperator <> ConditionOperator.IsEmpty And FilterCondition.ConditionOperator <> ConditionOperator.NotIsNull And FilterCondition.ConditionOperator <> ConditionOperator.NotIsEmpty Then
                        If Value1 = String.Empty Then
                            'filter not needed on this field.
                            Return String.Empty
                        End If
                    End If
                    Dim FieldName As String = "[" & FilterCondition.Field.DataMember & "]"
                    FieldName = "CONTACT.[Lawsuit Filed]"
                    If CType(FilterCondition, Janus.Windows.GridEX.GridEXFilterCondition).Column.FormatString = "d" Then
                        'Condition is Date Type
                    End If
                    ConditionString = ConditionString & FieldName
                    If FilterCondition.Field.DataTypeCode = TypeCode.DateTime Then
                        Dim DateValue As Long = 0
                        If FilterCondition.Value1 IsNot Nothing Then
                            If CType(FilterCondition.Value1, Object).ToString <> "" Then
                            End If
                        End If
                        Value1 = Value1.Replace("'", "''")
                        Value2 = Value2.Replace("'", "''")
                        ' On a date field the partial-text operators and Equal all become equality
                        ' with Value1.
                        If FilterCondition.ConditionOperator = ConditionOperator.BeginsWith Or _
                           FilterCondition.ConditionOperator = ConditionOperator.EndsWith Or _
                        FilterCondition.ConditionOperator = ConditionOperator.Contains Or _
                        FilterCondition.ConditionOperator = ConditionOperator.Equal Then
                            ConditionString &= "= '" & Value1 & "'"
                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.NotContains Or _
                            FilterCondition.ConditionOperator = ConditionOperator.NotEqual Then
                            ConditionString &= "<> '" & Value1 & "'"

                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.GreaterThan Then
                            ConditionString &= "> '" & Value1 & "'"

                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.GreaterThanOrEqualTo Then
                            ConditionString &= ">= '" & Value1 & "'"

                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.LessThan Then
                            ConditionString &= "< '" & Value1 & "'"

                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.LessThanOrEqualTo Then
                            ConditionString &= "<= '" & Value1 & "'"

                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.Between Then
                            ' Between on dates uses strict > and <, so both end values are
                            ' excluded, unlike the non-date Between below.
                            ConditionString &= "> '" & Value1 & "' AND " & FieldName & "< '" & Value2 & "'"

                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.NotBetween Then
                            ' NotBetween is rebuilt as a parenthesised OR of the two outer sides
                            ' so it stays grouped when joined with siblings.
                            ConditionString = "(" & ConditionString & "< '" & Value1 & "' OR  " & FieldName & " > '" & Value2 & "')"

                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.IsNull Then
                            ConditionString &= " Is Null "

                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.NotIsNull Then
                            ConditionString &= " Is not Null "
                        End If
                    Else
                        'non date datatyps like texts
                        If FilterCondition.ConditionOperator = ConditionOperator.BeginsWith Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    ConditionString &= " = '" & Value1.Replace("'", "''") & "'"
                                Case TypeCode.Decimal
                                    ConditionString = " convert(" & FieldName & ", 'System.String') like '" & Value1.Replace("'", "''") & "%'"
                                Case Else
                                    ConditionString &= " like '" & Value1.Replace("'", "''") & "%'"
                            End Select
                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.EndsWith Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    ConditionString &= " = '" & Value1.Replace("'", "''") & "'"
                                Case TypeCode.Decimal
                                    ConditionString = " convert(" & FieldName & ", 'System.String') like '%" & Value1.Replace("'", "''") & "'"
                                Case Else
                                    ConditionString &= " like '%" & Value1.Replace("'", "''") & "'"
                            End Select
                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.Contains Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    ConditionString &= " = '" & Value1.Replace("'", "''") & "'"
                                Case TypeCode.Decimal
                                    ConditionString = " convert(" & FieldName & ", 'System.String') like '%" & Value1.Replace("'", "''") & "%'"
                                Case Else
                                    ConditionString &= " like '%" & Value1.Replace("'", "''") & "%'"
                            End Select
                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.NotContains Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    ConditionString &= " <> '" & Value1.Replace("'", "''") & "'"
                                Case TypeCode.Decimal
                                    ConditionString = " convert(" & FieldName & ", 'System.String') not like '%" & Value1.Replace("'", "''") & "%'"
                                Case Else
                                    ConditionString &= " not like '%" & Value1.Replace("'", "''") & "%'"
                            End Select
                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.Equal Then
                            ConditionString &= "='" & Value1.Replace("'", "''") & "'"
                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.NotEqual Then
                            ConditionString &= "<> '" & Value1.Replace("'", "''") & "'"
                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.GreaterThan Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    ConditionString &= " = '" & Value1.Replace("'", "''") & "'"
                                Case Else
                                    ConditionString &= " > '" & Value1.Replace("'", "''") & "'"
                            End Select
                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.GreaterThanOrEqualTo Then
                            ConditionString &= " >= '" & Value1.Replace("'", "''") & "'"
                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.LessThan Then
                            ConditionString &= " < '" & Value1.Replace("'", "''") & "'"
                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.LessThanOrEqualTo Then
                            ConditionString &= " <= '" & Value1.Replace("'", "''") & "'"
                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.IsNull Then
                            ' Only IsNull is matched here; decimals at or below zero count as
                            ' null, and other types use isnull(field,'') so null and empty text
                            ' both match.
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Decimal
                                    'indicates no records
                                    ConditionString &= " <= '0'"
                                Case Else
                                    ConditionString = " isnull(" & FieldName & ",'')=''"
                            End Select
                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.NotIsNull Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Decimal
                                    'indicates no records
                                    ConditionString &= " > '0'"
                                Case Else
                                    ConditionString = " isnull(" & FieldName & ",'')<>''"
                            End Select
                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.NotIsEmpty Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Decimal
                                    'indicates no records
                                    ConditionString &= " > '0'"
                                Case Else
                                    ConditionString = " isnull(" & FieldName & ",'')<>''"
                            End Select
                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.Between Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    ConditionString &= " = '" & Value1.Replace("'", "''") & "'"
                                Case Else
                                    ' Between on non-date fields includes both ends: 10 to 20
                                    ' matches '10', '15' and '20'.
                                    ConditionString &= " >= '" & Value1.Replace("'", "''") & "' AND  " & FieldName & " <= '" & Value2.Replace("'", "''") & "'"
                            End Select
                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.NotBetween Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    ConditionString &= " = '" & Value1.Replace("'", "''") & "'"
                                Case Else
                                    ' NotBetween appends "<= v1 OR >= v2", so each bound itself
                                    ' counts as outside the range; with 10 to 20, both '10' and
                                    ' '20' match.
                                    ConditionString &= " <= '" & Value1.Replace("'", "''") & "' OR  " & FieldName & " >= '" & Value2.Replace("'", "''") & "'"
                            End Select
                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.[In] Then
                            ' In and NotIn build an OR list of equalities and an AND list of
                            ' inequalities, one per item in Value1, as in the method above.
                            Dim ORCondition As String = ConditionString
                            ConditionString = String.Empty
                            If Not FilterCondition.Value1 Is Nothing Then
                                For Each lValue In FilterCondition.Value1
                                    ConditionString &= IIf(ConditionString = String.Empty, "", " OR ") & ORCondition & " = '" & lValue.ToString.Replace("'", "''") & "'"
                                Next
                            End If
                            If ConditionString IsNot String.Empty Then
                                ConditionString = " ( " & ConditionString & " ) "
                            End If
                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.NotIn Then
                            Dim ORCondition As String = ConditionString
                            ConditionString = String.Empty
                            If Not FilterCondition.Value1 Is Nothing Then
                                For Each lValue In FilterCondition.Value1
                                    ConditionString &= IIf(ConditionString = String.Empty, "", " AND ") & ORCondition & " <> '" & lValue.ToString.Replace("'", "''") & "'"
                                Next
                            End If
                            If ConditionString IsNot String.Empty Then
                                ConditionString = " ( " & ConditionString & " ) "
                            End If
                        End If
                    End If
                End If
                ' Children are handled as in ConvertFilterConditionToStringDataSet: set to And in
                ' place when they have no operator, grouped in parentheses when they have
                ' children, and joined with uppercase operator words.
                If FilterCondition.Conditions.Count > 0 Then
                    For Each OneCondition As Janus.Data.IJanusCondition In FilterCondition.Conditions
                        If OneCondition.LogicalOperator = LogicalOperator.None Then
                            OneCondition.LogicalOperator = LogicalOperator.And
                        End If
                        If OneCondition.Conditions.Count > 0 Then
                            LogicalConditionString = "("
                        Else
                            LogicalConditionString = ""
                        End If
                        LogicalConditionString = LogicalConditionString & ConvertFilterConditionToString(OneCondition, ConvertDataMember)
                        If OneCondition.Conditions.Count > 0 Then
                            LogicalConditionString = LogicalConditionString & ")"
                        End If
                        If LogicalConditionString <> "" Then
                            If ConditionString <> "" Then
                                ConditionString = ConditionString & " " & OneCondition.LogicalOperator.ToString.ToUpper & " "
                            End If
                            ConditionString = ConditionString & LogicalConditionString
                        End If
                    Next
                End If
            End If
            ' The same outer parentheses are added to any non-empty result, and empty still means
            ' no filter.
            If ConditionString = String.Empty Then
                Return ConditionString
            Else
                Return "(" & ConditionString & ")"
            End If
        Catch ex As Exception
            ' Errors are logged under the same name as in the other method, so a log entry does
            ' not show which of the two failed.
            LogError.Write(ex, "ConvertFilterToString")
        End Try
        Return String.Empty
    End Function

End Class
