' Converts an array of ACT lookup criteria into SQL-style WHERE text for the view's host table.
' For each criterion, it resolves the column to a bracketed [Entity].[Alias] name using the field
' descriptors of the current HostTableName. It then applies date or non-date rules according to
' the field's ACT data type, wraps the piece in the criterion's own parentheses and appends its
' And/Or joiner. Pieces are joined in array order, so grouping depends on the parenthesis counts
' the criteria carry. Option Strict Off lets Object values such as ctr.Value feed arithmetic and
' AddDays without explicit casts.
Option Strict Off
Imports System.Windows
Imports Janus.Windows
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI.Tab

Imports System.Data.SqlClient

Imports System.ComponentModel
Imports System.Math

Imports ACT.Framework.Contacts
Imports ACT.Framework.Companies
Imports ACT.Framework.Groups

Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Promotions
Imports Gallanex.Common.Events
Imports Gallanex.Common.Data
Imports Gallanex.Common.EmailUtility
Imports Gallanex.Common.Dashboards
Imports Gallanex.Common.Reports
Imports Gallanex.Common.VLiEntityModel
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTData

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region " Member Variables "
#End Region

    ''' <summary>
    ''' Returns the condition text without the WHERE keyword. An empty array gives an empty string.
    ''' So do a blank value and any exception, which is logged and not rethrown, so callers can't
    ''' tell these cases apart from the return value alone.
    ''' </summary>
    Private Function ConvertACTCriteriatoSQLWhereString( _
    ByVal criteria As ACT.Framework.Lookups.Criteria()) As String
        Try
            ' strCriteria collects the joined result across passes. stroneCriteria holds only the
            ' current criterion and is cleared each pass, so an operator that no branch handles
            ' leaves it empty, while its parentheses and joiner are still appended.
            Dim strCriteria As String = String.Empty
            Dim stroneCriteria As String = String.Empty
            For Each ctr As ACT.Framework.Lookups.Criteria In criteria
                Dim valueString As String = ""
                Dim valueString2 As String = ""
                stroneCriteria = String.Empty

                ' Trimmed text copies are used for the blank check and the non-date branch; the
                ' date branch parses ctr.Value itself. valueString2 stays "" when Value2 is
                ' Nothing, so a non-date Between with no second value compares against ''.
                If ctr.Value IsNot Nothing Then
                    valueString = ctr.Value.ToString.Trim
                End If
                If ctr.Value2 IsNot Nothing Then
                    valueString2 = ctr.Value2.ToString.Trim
                End If
                ' A blank or whitespace Value on any one criterion makes the whole result empty,
                ' and criteria already built are dropped. IsNull and IsNotNull, which never read
                ' the value, pass this check.
                If valueString = String.Empty AndAlso ctr.Operator <> ACT.Framework.Lookups.OperatorEnum.IsNull AndAlso ctr.Operator <> ACT.Framework.Lookups.OperatorEnum.IsNotNull Then Return String.Empty

                'Added to support all tables/entities 
                Dim strField As String = Nothing
                ' If no descriptor matches, strField stays Nothing and DBFieldType keeps the
                ' enum's zero value, because assigning Nothing to an enum gives its default.
                Dim DBFieldType As ACT.Framework.Database.FieldDataType = Nothing
                ' Each listed host table has its own descriptor lookup keyed by the column's
                ' display name; any other table leaves both values unset.
                Select Case Me.HostTableName
                    Case ACTTableName.Contact_UserTable
                        Dim t As ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(ctr.Column.DisplayName, HostFramework)
                        If t IsNot Nothing Then
                            strField = t.Alias
                            DBFieldType = t.ACTFieldType
                        End If
                    Case ACTTableName.Company_UserTable
                        Dim t As CompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY(ctr.Column.DisplayName, HostFramework)
                        If t IsNot Nothing Then
                            strField = t.Alias
                            DBFieldType = t.ACTFieldType
                        End If
                    Case ACTTableName.Group_UserTable
                        Dim t As GroupFieldDescriptor = Groups.GetGroupFieldDescriptorByANY(ctr.Column.DisplayName, HostFramework)
                        If t IsNot Nothing Then
                            strField = t.Alias
                            DBFieldType = t.ACTFieldType
                        End If
                    Case ACTTableName.Opportunity_UserTable
                        Dim t As ACT.Framework.MutableEntities.MutableEntityFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, ctr.Column.DisplayName)
                        If t IsNot Nothing Then
                            strField = t.Alias
                            DBFieldType = t.ACTFieldType
                        End If
                End Select
                Dim strName As String
                ' Fallback column name built through the shared SQL helper. It is overwritten
                ' below whenever a descriptor was found, so it only reaches the output for columns
                ' the descriptors don't resolve.
                strName = Gallanex.Common.Data.SQL.ConvertDataMemberForOLEDB2(HostTableName, EntityName, ctr.Column.Entity.Name & " " & ctr.Column.DisplayName, CType(1, ACT.Framework.Database.FieldDataType), False, EntityManager)
                If strField IsNot Nothing Then
                    ' Brackets keep names with spaces intact, e.g. entity E with alias "Home
                    ' Phone" gives [E].[Home Phone].
                    strName = "[" & ctr.Column.Entity.Name + "].[" + strField + "]"
                End If


                ' The four date-family types compare against day boundaries; every other type goes
                ' to Case Else.
                Select Case DBFieldType
                    Case ACT.Framework.Database.FieldDataType.Date, _
                    ACT.Framework.Database.FieldDataType.DateAndTime, _
                    ACT.Framework.Database.FieldDataType.DateWEnd, _
                    ACT.Framework.Database.FieldDataType.EndDate
                        Dim portion As Long = 0
                        ' For dates, Equal, Starting_with, EndingWith and Containing_the_text all
                        ' mean "on that day": a half-open range from the day's midnight to the
                        ' next midnight. For day D this gives (field >= 'D' AND field < 'D+1'), so
                        ' any time on D matches. "TODAY" in any letter case uses the current date.
                        If ctr.Operator = ACT.Framework.Lookups.OperatorEnum.Starting_with OrElse _
                           ctr.Operator = ACT.Framework.Lookups.OperatorEnum.EndingWith OrElse _
                           ctr.Operator = ACT.Framework.Lookups.OperatorEnum.Equal OrElse _
                           ctr.Operator = ACT.Framework.Lookups.OperatorEnum.Containing_the_text Then
                            Select Case valueString.ToUpper
                                Case "TODAY"
                                    stroneCriteria = "(" & strName & "  >= '" & Now.Date.ToShortDateString & "' AND " & _
                                    strName & " < '" & Now.Date.AddDays(1).ToShortDateString & "') "
                                Case Else
                                    ' Date.Parse uses the current culture and throws on text that
                                    ' isn't a date, which ends the whole conversion through the
                                    ' Catch. ToShortDateString also follows the machine's culture,
                                    ' so the day/month order of every literal depends on it.
                                    stroneCriteria = "(" & strName & "  >= '" & Date.Parse(ctr.Value.ToString).ToShortDateString & "' AND " & _
                                    strName & "<'" & Date.Parse(ctr.Value.ToString).AddDays(1).ToShortDateString & "')"
                            End Select

                        ElseIf ctr.Operator = ACT.Framework.Lookups.OperatorEnum.DoNotEqual OrElse _
                              ctr.Operator = ACT.Framework.Lookups.OperatorEnum.DoesNotContainTheText Then
                            Select Case valueString.ToUpper
                                Case "TODAY"
                                    stroneCriteria = "(" & strName & "  < '" & Now.Date.ToShortDateString & "' OR " & _
                                    strName & " >= '" & Now.Date.AddDays(1).ToShortDateString & "') "
                                Case Else
                                    stroneCriteria = "(" & strName & "  < '" & Date.Parse(ctr.Value.ToString).ToShortDateString & "' OR " & _
                                    strName & ">='" & Date.Parse(ctr.Value.ToString).AddDays(1).ToShortDateString & "')"
                            End Select

                        ElseIf ctr.Operator = ACT.Framework.Lookups.OperatorEnum.After Then
                            Select Case valueString.ToUpper
                                Case "TODAY"
                                    stroneCriteria = strName & " >= '" & Now.Date.AddDays(1).ToShortDateString & "'"
                                Case Else
                                    stroneCriteria = strName & " >= '" & Date.Parse(ctr.Value.ToString).AddDays(1).ToShortDateString & "'"
                            End Select
                        ElseIf ctr.Operator = ACT.Framework.Lookups.OperatorEnum.GreaterThanOrEqual Then
                            Select Case valueString.ToUpper
                                Case "TODAY"
                                    stroneCriteria = strName & ">= '" & Now.Date.ToShortDateString & "'"
                                Case Else
                                    stroneCriteria = strName & ">= '" & Date.Parse(ctr.Value.ToString).ToShortDateString & "'"
                            End Select
                        ElseIf ctr.Operator = ACT.Framework.Lookups.OperatorEnum.OnOrAfter Then
                            Select Case valueString.ToUpper
                                Case "TODAY"
                                    stroneCriteria = strName & " >= '" & Now.Date.ToShortDateString & "'"
                                Case Else
                                    stroneCriteria = strName & " >= '" & Date.Parse(ctr.Value.ToString).ToShortDateString & "'"
                            End Select
                        ElseIf ctr.Operator = ACT.Framework.Lookups.OperatorEnum.LessThanOrEqual Then
                            Select Case valueString.ToUpper
                                Case "TODAY"
                                    stroneCriteria = strName & " < '" & Now.Date.AddDays(1).ToShortDateString & "'"
                                Case Else
                                    stroneCriteria = strName & " < '" & Date.Parse(ctr.Value.ToString).AddDays(1).ToShortDateString & "'"
                            End Select
                        ElseIf ctr.Operator = ACT.Framework.Lookups.OperatorEnum.Before Then
                            Select Case valueString.ToUpper
                                Case "TODAY"
                                    stroneCriteria = strName & "< '" & Now.Date.ToShortDateString & "'"
                                Case Else
                                    stroneCriteria = strName & "< '" & Date.Parse(ctr.Value.ToString).ToShortDateString & "'"
                            End Select
                        ElseIf ctr.Operator = ACT.Framework.Lookups.OperatorEnum.OnOrBefore Then
                            Select Case valueString.ToUpper
                                Case "TODAY"
                                    stroneCriteria = strName & " < '" & Now.Date.AddDays(1).ToShortDateString & "'"
                                Case Else
                                    stroneCriteria = strName & " < '" & Date.Parse(ctr.Value.ToString).AddDays(1).ToShortDateString & "'"
                            End Select
                        ElseIf ctr.Operator = ACT.Framework.Lookups.OperatorEnum.Between Then
                            Select Case ctr.Value.ToString.ToUpper
                                Case Else
                                    stroneCriteria = strName & ">= '" & Date.Parse(ctr.Value.ToString).ToShortDateString & "' AND " & _
                                    strName & "< '" & Date.Parse(ctr.Value2.ToString).AddDays(1).ToShortDateString & "'"
                            End Select
                        ElseIf ctr.Operator = ACT.Framework.Lookups.OperatorEnum.IsNull Then
                            stroneCriteria = strName & " Is Null "
                        ElseIf ctr.Operator = ACT.Framework.Lookups.OperatorEnum.IsNotNull Then
                            stroneCriteria = strName & " Is not Null "
                        Else
                            ' OnDay, OnMonth and OnYear compare one date part with a bare number.
                            ' Val reads the leading number and gives 0 when there is none: "15"
                            ' gives =15, "abc" gives =0.
                            If ctr.Operator = ACT.Framework.Lookups.OperatorEnum.OnDay Then
                                stroneCriteria = " DATEPART(DAY, " + strName + ") =" & Val(ctr.Value.ToString)
                            ElseIf ctr.Operator = ACT.Framework.Lookups.OperatorEnum.OnMonth Then
                                stroneCriteria = " DATEPART(MONTH, " + strName + ") =" & Val(ctr.Value.ToString)
                            ElseIf ctr.Operator = ACT.Framework.Lookups.OperatorEnum.OnYear Then
                                stroneCriteria = " DATEPART(YEAR, " + strName + ") =" & Val(ctr.Value.ToString)

                            ElseIf ctr.Operator = ACT.Framework.Lookups.OperatorEnum.daysInTheLast Then
                                Select Case valueString.ToUpper
                                    Case "TODAY"
                                        stroneCriteria = strName & "< '" & Now.Date.ToShortDateString & "'"
                                    Case Else
                                        If IsDate(ctr.Value.ToString) Then
                                            stroneCriteria = strName & "< '" & Date.Parse(ctr.Value.ToString).ToShortDateString & "'"
                                        Else
                                            stroneCriteria = strName & "< '" & Now.Date.AddDays(-ctr.Value.ToString).ToShortDateString & "'"
                                        End If
                                End Select

                            ElseIf ctr.Operator = ACT.Framework.Lookups.OperatorEnum.DaysLastWeek Then
                                stroneCriteria = strName & ">= '" & Now.Date.AddDays(-ctr.Value).ToShortDateString & "' AND " & _
                                    strName & "< '" & Now.Date.AddDays(1).ToShortDateString & "'"
                            ElseIf ctr.Operator = ACT.Framework.Lookups.OperatorEnum.InTheLastWeek Then
                                stroneCriteria = strName & ">= '" & Now.Date.ToShortDateString & "' AND " & _
                                    strName & "< '" & Now.Date.AddDays(ctr.Value + 1).ToShortDateString & "'"
                            End If
                        End If
                    ' Non-date fields compare the trimmed value as a quoted literal. Each single
                    ' quote is doubled so the literal stays closed, e.g. it's becomes 'it''s'.
                    Case Else
                        ' Numeric columns are turned into text with the ADO.NET expression form
                        ' convert(x, 'System.String') so LIKE can match digits. Starting_with 12
                        ' matches 12, 120 and 1234.
                        If ctr.Operator = ACT.Framework.Lookups.OperatorEnum.Starting_with Then
                            Select Case DBFieldType
                                Case ACT.Framework.Database.FieldDataType.NumberInteger,
                                    ACT.Framework.Database.FieldDataType.NumberCurrency,
                                    ACT.Framework.Database.FieldDataType.NumberDecimal
                                    stroneCriteria = " convert(" + strName + ", 'System.String') like '" + valueString.Replace("'", "''") + "%'"
                                Case Else
                                    stroneCriteria = strName + " like '" + valueString.Replace("'", "''") + "%'"
                            End Select
                        ElseIf ctr.Operator = ACT.Framework.Lookups.OperatorEnum.EndingWith Then
                            Select Case DBFieldType
                                Case ACT.Framework.Database.FieldDataType.Text
                                    stroneCriteria = strName + " like '%" + valueString.Replace("'", "''") + "'"
                                Case ACT.Framework.Database.FieldDataType.NumberInteger,
                                    ACT.Framework.Database.FieldDataType.NumberCurrency,
                                    ACT.Framework.Database.FieldDataType.NumberDecimal
                                    stroneCriteria = " convert(" + strName + ", 'System.String') like '%" + valueString.Replace("'", "''") + "'"
                                Case Else
                                    stroneCriteria = strName + " like '%" + valueString.Replace("'", "''") + "'"
                            End Select
                        ElseIf ctr.Operator = ACT.Framework.Lookups.OperatorEnum.Equal Then
                            Select Case DBFieldType
                                Case ACT.Framework.Database.FieldDataType.Text
                                    stroneCriteria = strName + " = '" + valueString.Replace("'", "''") + "'"
                                Case ACT.Framework.Database.FieldDataType.NumberInteger,
                                    ACT.Framework.Database.FieldDataType.NumberCurrency,
                                    ACT.Framework.Database.FieldDataType.NumberDecimal
                                    stroneCriteria = " convert(" + strName + ", 'System.String') like '%" + valueString.Replace("'", "''") + "%'"
                                Case Else
                                    stroneCriteria = strName + " like '%" + valueString.Replace("'", "''") + "%'"
                            End Select
                        ElseIf ctr.Operator = ACT.Framework.Lookups.OperatorEnum.DoNotEqual Then
                            Select Case DBFieldType
                                Case ACT.Framework.Database.FieldDataType.Text
                                    stroneCriteria = strName + " <> '" + valueString.Replace("'", "''") + "'"
                                Case ACT.Framework.Database.FieldDataType.NumberInteger,
                                    ACT.Framework.Database.FieldDataType.NumberCurrency,
                                    ACT.Framework.Database.FieldDataType.NumberDecimal
                                    stroneCriteria = " convert(" + strName + ", 'System.String') not like '%" + valueString.Replace("'", "''") + "%'"
                                Case Else
                                    stroneCriteria = strName + " not like '%" + valueString.Replace("'", "''") + "%'"
                            End Select
                        ElseIf ctr.Operator = ACT.Framework.Lookups.OperatorEnum.Containing_the_text Then
                            stroneCriteria = strName & " like '%" & valueString.Replace("'", "''") & "%'"
                        ElseIf ctr.Operator = ACT.Framework.Lookups.OperatorEnum.DoesNotContainTheText Then
                            stroneCriteria = strName & " <> '" & valueString.Replace("'", "''") & "' "
                        ElseIf ctr.Operator = ACT.Framework.Lookups.OperatorEnum.After Then
                            stroneCriteria = strName + " > '" + valueString.Replace("'", "''") + "'"
                        ElseIf ctr.Operator = ACT.Framework.Lookups.OperatorEnum.OnOrAfter Then
                            stroneCriteria = strName + " >= '" + valueString.Replace("'", "''") + "'"
                        ElseIf ctr.Operator = ACT.Framework.Lookups.OperatorEnum.Before Then
                            stroneCriteria = strName + " < '" + valueString.Replace("'", "''") + "'"
                        ElseIf ctr.Operator = ACT.Framework.Lookups.OperatorEnum.OnOrBefore Then
                            stroneCriteria = stroneCriteria + strName + " <= '" + valueString.Replace("'", "''") + "'"
                        ElseIf ctr.Operator = ACT.Framework.Lookups.OperatorEnum.IsNull Then
                            Select Case DBFieldType
                                Case ACT.Framework.Database.FieldDataType.NumberCurrency,
                                ACT.Framework.Database.FieldDataType.NumberDecimal,
                                ACT.Framework.Database.FieldDataType.NumberInteger
                                    stroneCriteria = strName + " <= '0'"
                                Case Else
                                    stroneCriteria = strName & " IS NULL "
                            End Select
                        ElseIf ctr.Operator = ACT.Framework.Lookups.OperatorEnum.IsNotNull Then
                            Select Case DBFieldType
                                Case ACT.Framework.Database.FieldDataType.NumberCurrency,
                                ACT.Framework.Database.FieldDataType.NumberDecimal,
                                ACT.Framework.Database.FieldDataType.NumberInteger
                                    stroneCriteria = strName + " > '0'"
                                Case Else
                                    stroneCriteria = strName & " IS NOT NULL "
                            End Select
                        ElseIf ctr.Operator = ACT.Framework.Lookups.OperatorEnum.Between Then
                            stroneCriteria = strName + " >= '" + valueString.Replace("'", "''") + "' AND  " + strName + " <= '" + valueString2.Replace("'", "''") + "'"
                        End If
                End Select
                ' Each criterion carries its own counts of opening and closing parentheses, added
                ' around its piece; LeftParentheses 2 puts " (  ( " before the text. The counts
                ' across the whole array have to match for the result to balance.
                If ctr.LeftParentheses > 0 Then
                    Dim tmp1 As String = String.Empty
                    For i As Integer = 0 To ctr.LeftParentheses - 1
                        tmp1 &= " ( "
                    Next
                    stroneCriteria = tmp1 + stroneCriteria
                End If
                If ctr.RightParentheses > 0 Then
                    Dim tmp1 As String = String.Empty
                    For i As Integer = 0 To ctr.RightParentheses - 1
                        tmp1 &= " ) "
                    Next
                    stroneCriteria = stroneCriteria + tmp1
                End If

                ' The joiner is appended after its own criterion and links it to the next one, so
                ' the last criterion needs Blank for the text to end without a trailing AND or OR.
                ' Any other value adds neither the piece nor a joiner.
                Select Case ctr.LogicalOperator
                    Case ACT.Framework.Lookups.LogicalOperator.And_
                        strCriteria = strCriteria + stroneCriteria + " AND "
                    Case ACT.Framework.Lookups.LogicalOperator.Or_
                        strCriteria = strCriteria + stroneCriteria + " OR "
                    Case ACT.Framework.Lookups.LogicalOperator.Blank
                        strCriteria += stroneCriteria
                End Select
            Next
            Return strCriteria
        Catch ex As Exception
            ' Any failure, including a Nothing array or an unparsable date, is logged here and the
            ' method returns an empty string instead of partial text.
            LogError.Write(ex, "ConvertACTCriteriatoSQLWhereString")
        End Try
        Return String.Empty
    End Function
End Class
