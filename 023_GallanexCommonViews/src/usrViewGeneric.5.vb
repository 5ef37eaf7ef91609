' Turns one grid filter condition into Lookups Criteria objects and appends them to a list that
' the caller supplies; the condition is a field tag, a GridEX condition operator and one or two
' typed values. The field tag is first resolved to a criteria column. If that fails, the tag's
' table name picks the contact, company, group or opportunity entity manager for a second lookup.
' The operator and the column's data type then decide which criteria are built. Date columns
' accept keywords, abbreviations, day offsets, period prefixes and comma-separated ranges, all
' measured from the current date. Failures are written to the error log under "FilterCriteriaACT"
' instead of being raised, and the Boolean result tells the caller whether the condition was
' dispatched.
Imports System.ComponentModel
Imports Windows = System.Windows
Imports System.ComponentModel.Design
Imports Janus.Windows
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Reporting
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.UI.Controls

Partial Public Class usrViewGeneric
    Inherits UserControl

#Region " Fields "
#Region " Filter & Key Dialogs "


    ''' <summary>
    ''' Appends zero, one or two criteria for a single condition to cListLookupCriteria, which
    ''' belongs to the caller and is changed in place. Returns True once the operator has been
    ''' dispatched, even when nothing was added because a value was blank, a keyword was not
    ''' recognised or an operator has no branch. Returns False when the field cannot be resolved or
    ''' any exception occurs. iLeft and iRight are added to the left and right counts of the Between
    ''' pairs only; every other branch uses fixed counts.
    ''' </summary>
    Private Function AddCriteriaToArray(ByVal cListLookupCriteria As List(Of Act.Framework.Lookups.Criteria), ByVal actfieldTag As Object, ByVal ConditionOperator As Janus.Windows.GridEX.ConditionOperator, ByVal value1 As Object, ByVal value2 As Object, ByVal iLeft As Byte, ByVal iRight As Byte) As Boolean
        ' Every Throw below is caught by the Catch at the end of this same Try, so no exception
        ' leaves the method. The caller sees only False and an entry in the error log.
        Try

            ' Stays Nothing when neither the direct lookup nor the table-name fallback finds a
            ' column, and that ends the method early.
            Dim itemCriteriaColumn As Act.Framework.Lookups.CriteriaColumn


            ' A missing tag counts as an error only when the user actually typed a value. With a
            ' blank or absent value the condition is skipped by returning False. A non-empty value
            ' throws, the outer handler logs it, and the result is also False.
            If actfieldTag Is Nothing Then
                If value1 IsNot Nothing Then
                    If value1 <> String.Empty Then
                        Throw New Exception("actfield can not be blank.")
                    End If
                End If
                Return False
            Else
                ' First attempt: hand the tag to the lookups service exactly as received.
                itemCriteriaColumn = HostFramework.Lookups.GetCriteriaColumn(actfieldTag)
            End If



            ' Fallback when the direct lookup fails. The tag is cast to a mutable-entity field
            ' descriptor, its table name picks the matching entity manager, and that manager's
            ' descriptor for the same field name is looked up again. A tag of any other type
            ' throws InvalidCastException here, which is caught below. A table name outside the
            ' four cases leaves the column Nothing.
            If itemCriteriaColumn Is Nothing Then

                Select Case CType(actfieldTag, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).TableName
                    Case "TBL_CONTACT"
                        ' Name comes from the MemberDescriptor base type, so this second lookup
                        ' matches on the field name alone.
                        itemCriteriaColumn = HostFramework.Lookups.GetCriteriaColumn(CType(HostFramework.Contacts, Act.Framework.MutableEntities.MutableEntityManager).GetFieldDescriptor(CType(actfieldTag, System.ComponentModel.MemberDescriptor).Name, True))
                    Case "TBL_COMPANY"
                        itemCriteriaColumn = HostFramework.Lookups.GetCriteriaColumn(CType(HostFramework.Companies, Act.Framework.MutableEntities.MutableEntityManager).GetFieldDescriptor(CType(actfieldTag, System.ComponentModel.MemberDescriptor).Name, True))
                    Case "TBL_GROUP"
                        itemCriteriaColumn = HostFramework.Lookups.GetCriteriaColumn(CType(HostFramework.Groups, Act.Framework.MutableEntities.MutableEntityManager).GetFieldDescriptor(CType(actfieldTag, System.ComponentModel.MemberDescriptor).Name, True))
                    Case "TBL_OPPORTUNITY"
                        itemCriteriaColumn = HostFramework.Lookups.GetCriteriaColumn(CType(HostFramework.Opportunities, Act.Framework.MutableEntities.MutableEntityManager).GetFieldDescriptor(CType(actfieldTag, System.ComponentModel.MemberDescriptor).Name, True))
                End Select
            End If

            ' Same rule as for a missing tag: an unresolved column is reported only when a value
            ' was typed, and the log message includes the tag's ToString text.
            If itemCriteriaColumn Is Nothing Then
                If value1 IsNot Nothing Then
                    If value1 <> String.Empty Then
                        Throw New Exception("ActFramework.Lookups.GetCriteriaColumn : error CriteriaColumn '" & actfieldTag.ToString & "' was not found")
                    End If
                End If
                Return False
            End If

            ' Convert.ToString turns Nothing into an empty string and any other value into its
            ' text. From here on both values hold strings, so the empty-string tests below decide
            ' whether a value was entered. Both stay declared As Object, so ToUpper, Contains,
            ' StartsWith and the <> comparisons are bound late at run time.
            value1 = Convert.ToString(value1)
            value2 = Convert.ToString(value2)

            ' Each GridEX operator maps onto Lookups operators. Most branches then switch on the
            ' column's data type: date columns get calendar handling, while other types pass the
            ' text through as a constant. Criteria are joined with AND everywhere except the
            ' NotEqual date pair.
            Select Case ConditionOperator
                Case Janus.Windows.GridEX.ConditionOperator.Contains
                    If value1 IsNot Nothing Then
                        If value1 <> String.Empty Then
                            ' Substring match, passed through for any data type with both counts
                            ' zero.
                            cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 0, 0, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.Contains, value1, Act.Framework.Lookups.ValueEnum.Constant))
                        End If
                    End If

                Case Janus.Windows.GridEX.ConditionOperator.Between
                    ' Both ends must be non-empty. If either is blank, nothing is added and the
                    ' method still returns True.
                    If value1 IsNot Nothing And value2 IsNot Nothing Then
                        If value1 <> String.Empty And value2 <> String.Empty Then

                            ' Only the Date data type gets calendar parsing in this branch;
                            ' DateTime and all other types use the inclusive text comparison
                            ' below.
                            Select Case itemCriteriaColumn.Column.DataType.DataTypeEnum

                                Case Act.Framework.MetaData.DataTypeEnum.Date

                                    ' Inclusive date range: value1, parsed and cut to a short
                                    ' date, is the lower bound and value2 the upper. The first
                                    ' criterion carries 1 + iLeft in its left count and the second
                                    ' carries 1 + iRight in its right count. With iLeft = iRight =
                                    ' 0 both get 1; a caller passing 2 and 0 gets 3 and 1. Text
                                    ' that is not a date makes Date.Parse throw, which is logged
                                    ' and returns False.
                                    cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 1 + iLeft, 0, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.OnOrAfter, Date.Parse(value1.ToString).ToShortDateString))
                                    cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 0, 1 + iRight, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.OnOrBefore, Date.Parse(value2.ToString).ToShortDateString))
                                Case Else
                                    ' Non-date columns use inclusive >= and <= on the raw text,
                                    ' with iLeft and iRight carried unchanged, so when both are
                                    ' zero the pair has no extra counts.
                                    cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, iLeft, 0, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.GreaterThanandEquals, value1, Act.Framework.Lookups.ValueEnum.Constant))
                                    cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 0, iRight, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.LessThanandEquals, value2, Act.Framework.Lookups.ValueEnum.Constant))


                            End Select

                        End If
                    End If

                ' Like acts as a smart date filter on Date, DateTime and AnnualEvent columns and
                ' as a plain text pattern on every other type.
                Case Janus.Windows.GridEX.ConditionOperator.Like
                    If value1 IsNot Nothing Then
                        If value1 <> String.Empty Then
                            Select Case itemCriteriaColumn.Column.DataType.DataTypeEnum

                                Case Act.Framework.MetaData.DataTypeEnum.Date, Act.Framework.MetaData.DataTypeEnum.DateTime, Act.Framework.MetaData.DataTypeEnum.AnnualEvent

                                    ' The tests run top to bottom, and exact matches come before
                                    ' prefix matches, so the order decides the meaning. 'Y' alone
                                    ' means yesterday, not a year period. '-1' and '+1' mean
                                    ' yesterday and tomorrow, not day offsets. '-' and '+' alone
                                    ' mean past and future. Each single-day keyword adds an
                                    ' OnOrAfter and OnOrBefore pair on the same date, so the match
                                    ' covers that whole day.
                                    If (value1.ToUpper = "TODAY" OrElse value1.ToUpper = "T" OrElse value1.ToUpper = "0") Then
                                        ' Today: both bounds are today's short date, with left
                                        ' count 1 on the first criterion and right count 1 on the
                                        ' second.
                                        cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 1, 0, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.OnOrAfter, Now().Date.ToShortDateString, Act.Framework.Lookups.ValueEnum.Constant))
                                        cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 0, 1, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.OnOrBefore, Now().Date.ToShortDateString, Act.Framework.Lookups.ValueEnum.Constant))


                                    ElseIf (value1.ToUpper = "YESTERDAY" OrElse value1.ToUpper = "Y" OrElse value1.ToUpper = "-1") Then
                                        ' Yesterday: both bounds are today minus one day, giving a
                                        ' one-day range.
                                        cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 1, 0, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.OnOrAfter, (Now().Date).AddDays(-1).ToShortDateString, Act.Framework.Lookups.ValueEnum.Constant))
                                        cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 0, 1, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.OnOrBefore, (Now().Date).AddDays(-1).ToShortDateString, Act.Framework.Lookups.ValueEnum.Constant))

                                    ElseIf (value1.ToUpper = "TOMORROW" OrElse value1.ToUpper = "TO" OrElse value1.ToUpper = "+1") Then
                                        ' Tomorrow: both bounds are today plus one day.
                                        cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 1, 0, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.OnOrAfter, (Now().Date).AddDays(1).ToShortDateString, Act.Framework.Lookups.ValueEnum.Constant))
                                        cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 0, 1, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.OnOrBefore, (Now().Date).AddDays(1).ToShortDateString, Act.Framework.Lookups.ValueEnum.Constant))
                                    ElseIf (value1.ToUpper = "PAST" OrElse value1.ToUpper = "P" OrElse value1.ToUpper = "-") Then
                                        ' Past in this branch ends at yesterday inclusive, so
                                        ' today is not matched; a single criterion with zero
                                        ' counts.
                                        cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 0, 0, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.OnOrBefore, (Now().Date).AddDays(-1).ToShortDateString, Act.Framework.Lookups.ValueEnum.Constant))

                                    ElseIf (value1.ToUpper = "FUTURE" OrElse value1.ToUpper = "F" OrElse value1.ToUpper = "+") Then
                                        ' Future in this branch starts at tomorrow, so today is
                                        ' not matched.
                                        cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 0, 0, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.OnOrAfter, (Now().Date).AddDays(1).ToShortDateString, Act.Framework.Lookups.ValueEnum.Constant))
                                    ElseIf (value1.ToUpper.Startswith("M")) Then
                                        ' Prefix M selects a month period whose count is whatever
                                        ' StripNonNumeric leaves of the text. The criterion is
                                        ' added only when that result passes IsNumeric; otherwise
                                        ' nothing is added and the method still returns True. Any
                                        ' text starting with M, D or Y reaches these period
                                        ' branches before the date-parsing fallback at the end.
                                        Dim months = Common.Utilities.Strings.StripNonNumeric(value1.ToString)
                                        If IsNumeric(months) Then
                                            cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 0, 0, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.InPeriodMonths, months, Act.Framework.Lookups.ValueEnum.Constant))
                                        End If
                                    ElseIf (value1.ToUpper.Startswith("D")) Then
                                        ' Prefix D works the same way but uses InPeriodDays.
                                        Dim days = Common.Utilities.Strings.StripNonNumeric(value1.ToString)
                                        If IsNumeric(days) Then
                                            cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 0, 0, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.InPeriodDays, days, Act.Framework.Lookups.ValueEnum.Constant))
                                        End If
                                    ElseIf (value1.ToUpper.Startswith("Y")) Then
                                        ' Prefix Y is reached only for text other than 'Y' and
                                        ' 'YESTERDAY', which were taken above; it uses
                                        ' InPeriodYears with the same IsNumeric guard.
                                        Dim years = Common.Utilities.Strings.StripNonNumeric(value1.ToString)
                                        If IsNumeric(years) Then
                                            cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 0, 0, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.InPeriodYears, years, Act.Framework.Lookups.ValueEnum.Constant))
                                        End If

                                    ElseIf (value1.ToUpper.Startswith("-")) Then
                                        ' Both the "-" and "+" prefixes take their day offset from
                                        ' StripNonNumeric on the whole text. The "-" prefix uses
                                        ' today as the upper bound and the "+" prefix as the lower.
                                        cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 1, 0, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.OnOrAfter, (Now().Date).AddDays(Convert.ToDecimal(Common.Utilities.Strings.StripNonNumeric(value1.ToString))).ToShortDateString, Act.Framework.Lookups.ValueEnum.Constant))
                                        ' AddDays receives the Decimal form of the StripNonNumeric
                                        ' result unchanged, so the lower bound falls before today
                                        ' only if that result is negative. The upper bound is
                                        ' always today.
                                        cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 0, 1, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.OnOrBefore, (Now().Date).ToShortDateString, Act.Framework.Lookups.ValueEnum.Constant))

                                    ElseIf (value1.ToUpper.Startswith("+")) Then
                                        cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 1, 0, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.OnOrAfter, (Now().Date).ToShortDateString, Act.Framework.Lookups.ValueEnum.Constant))
                                        ' If the stripped text cannot be converted to Decimal,
                                        ' Convert.ToDecimal throws, and the outer handler logs it
                                        ' and returns False.
                                        cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 0, 1, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.OnOrBefore, (Now().Date).AddDays(Convert.ToDecimal(Common.Utilities.Strings.StripNonNumeric(value1.ToString))).ToShortDateString, Act.Framework.Lookups.ValueEnum.Constant))

                                        ' Check if they entered a number e.g. "20"
                                    ElseIf IsNumeric(value1) Then
                                        ' A bare number n means the last n days: one OnOrAfter at
                                        ' today minus n with no upper bound, so later dates also
                                        ' match. For example, '20' keeps dates from 20 days ago
                                        ' onward. 0, -1 and +1 never get here because the keyword
                                        ' tests catch them first.
                                        cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 0, 0, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.OnOrAfter, (Now().Date).AddDays(-Convert.ToInt32(value1)).ToShortDateString, Act.Framework.Lookups.ValueEnum.Constant))


                                    Else
                                        ' Fallback: the text is either a single date or
                                        ' 'start,end' split at the first comma. hasDateSeperator
                                        ' ends True only when every part passes IsDate; when it is
                                        ' False, no criterion is added. A single date becomes a
                                        ' one-day range by being copied into value2. The text is
                                        ' passed as entered, not reformatted to a short date.
                                        Dim hasDateSeperator As Boolean = True
                                        If value1.Contains(",") Then
                                            ' Everything after the first comma becomes the end, so
                                            ' 'a,b,c' gives the end 'b,c', which fails IsDate and
                                            ' drops the condition.
                                            value2 = value1.ToString.Substring(value1.ToString.IndexOf(",") + 1)
                                            value1 = value1.ToString.Substring(0, value1.ToString.IndexOf(","))
                                            hasDateSeperator = IsDate(value1) And IsDate(value2)
                                        Else
                                            value2 = value1
                                            hasDateSeperator = IsDate(value1)
                                        End If

                                        If hasDateSeperator Then
                                            cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 1, 0, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.OnOrAfter, value1, Act.Framework.Lookups.ValueEnum.Constant))
                                            cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 0, 1, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.OnOrBefore, value2, Act.Framework.Lookups.ValueEnum.Constant))
                                        End If
                                    End If
                                Case Else
                                    ' All other data types use the Lookups Like operator with the
                                    ' text passed unchanged.
                                    cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 0, 0, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.Like, value1, Act.Framework.Lookups.ValueEnum.Constant))
                            End Select

                        End If
                    End If

                Case Janus.Windows.GridEX.ConditionOperator.EndsWith
                    If value1 IsNot Nothing Then
                        If value1 <> String.Empty Then
                            ' Suffix match passed through for any data type.
                            cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 0, 0, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.EndsWith, value1, Act.Framework.Lookups.ValueEnum.Constant))
                        End If
                    End If

                Case Janus.Windows.GridEX.ConditionOperator.Equal
                    If value1 IsNot Nothing Then
                        If value1 <> String.Empty Then
                            ' On Equal, only the Date type gets the keyword, period, offset and
                            ' range forms. DateTime and AnnualEvent columns fall to the plain
                            ' Equals case at the end of this branch.
                            Select Case itemCriteriaColumn.Column.DataType.DataTypeEnum

                                Case Act.Framework.MetaData.DataTypeEnum.Date

                                    ' The test order and abbreviations match the Like branch, so
                                    ' 'T' is today, 'Y' is yesterday and 'M3' is a period, but
                                    ' several bounds differ, as noted below.
                                    If (value1.ToUpper = "TODAY" OrElse value1.ToUpper = "T" OrElse value1.ToUpper = "0") Then
                                        cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 1, 0, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.OnOrAfter, Now().Date.ToShortDateString, Act.Framework.Lookups.ValueEnum.Constant))
                                        cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 0, 1, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.OnOrBefore, Now().Date.ToShortDateString, Act.Framework.Lookups.ValueEnum.Constant))


                                    ElseIf (value1.ToUpper = "YESTERDAY" OrElse value1.ToUpper = "Y" OrElse value1.ToUpper = "-1") Then
                                        ' Yesterday here runs from yesterday through today, two
                                        ' days in all, where the Like branch covers yesterday
                                        ' alone.
                                        cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 1, 0, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.OnOrAfter, (Now().Date).AddDays(-1).ToShortDateString, Act.Framework.Lookups.ValueEnum.Constant))
                                        cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 0, 1, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.OnOrBefore, Now().Date.ToShortDateString, Act.Framework.Lookups.ValueEnum.Constant))

                                    ElseIf (value1.ToUpper = "TOMORROW" OrElse value1.ToUpper = "TO" OrElse value1.ToUpper = "+1") Then
                                        cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 1, 0, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.OnOrAfter, (Now().Date).AddDays(1).ToShortDateString, Act.Framework.Lookups.ValueEnum.Constant))
                                        cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 0, 1, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.OnOrBefore, (Now().Date).AddDays(1).ToShortDateString, Act.Framework.Lookups.ValueEnum.Constant))

                                    ElseIf (value1.ToUpper = "PAST" OrElse value1.ToUpper = "P" OrElse value1.ToUpper = "-") Then
                                        ' Past ends at today inclusive here, and Future below
                                        ' starts at today, so both include the current day.
                                        cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 0, 0, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.OnOrBefore, Now().Date.ToShortDateString, Act.Framework.Lookups.ValueEnum.Constant))

                                    ElseIf (value1.ToUpper = "FUTURE" OrElse value1.ToUpper = "F" OrElse value1.ToUpper = "+") Then
                                        cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 0, 0, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.OnOrAfter, Now().Date.ToShortDateString, Act.Framework.Lookups.ValueEnum.Constant))

                                    ElseIf (value1.ToUpper.Startswith("M")) Then
                                        ' The period prefixes pass the StripNonNumeric result
                                        ' directly, with no IsNumeric guard, so a prefix with no
                                        ' digits still adds a period criterion.
                                        cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 0, 0, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.InPeriodMonths, Common.Utilities.Strings.StripNonNumeric(value1.ToString), Act.Framework.Lookups.ValueEnum.Constant))
                                    ElseIf (value1.ToUpper.Startswith("D")) Then
                                        cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 0, 0, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.InPeriodDays, Common.Utilities.Strings.StripNonNumeric(value1.ToString), Act.Framework.Lookups.ValueEnum.Constant))
                                    ElseIf (value1.ToUpper.Startswith("Y")) Then
                                        cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 0, 0, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.InPeriodYears, Common.Utilities.Strings.StripNonNumeric(value1.ToString), Act.Framework.Lookups.ValueEnum.Constant))

                                    ElseIf (value1.ToUpper.Startswith("-")) Then
                                        ' Offset ranges work as in Like: the lower bound comes
                                        ' from the stripped offset and the upper bound is today.
                                        cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 1, 0, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.OnOrAfter, (Now().Date).AddDays(Convert.ToDecimal(Common.Utilities.Strings.StripNonNumeric(value1.ToString))).ToShortDateString, Act.Framework.Lookups.ValueEnum.Constant))
                                        cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 0, 1, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.OnOrBefore, Now().Date.ToShortDateString, Act.Framework.Lookups.ValueEnum.Constant))

                                    ElseIf (value1.ToUpper.Startswith("+")) Then
                                        cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 1, 0, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.OnOrAfter, Now().Date.ToShortDateString, Act.Framework.Lookups.ValueEnum.Constant))
                                        cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 0, 1, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.OnOrBefore, (Now().Date).AddDays(Convert.ToDecimal(Common.Utilities.Strings.StripNonNumeric(value1.ToString))).ToShortDateString, Act.Framework.Lookups.ValueEnum.Constant))

                                        ' Check if they entered a number e.g. "20"
                                    ElseIf IsNumeric(value1) Then
                                        ' A bare number n gives OnOrAfter today minus n, the same
                                        ' as in Like.
                                        cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 0, 0, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.OnOrAfter, (Now().Date).AddDays(-Convert.ToInt32(value1)).ToShortDateString, Act.Framework.Lookups.ValueEnum.Constant))


                                    Else
                                        ' Same single-date or comma-range fallback as in Like;
                                        ' text that is not a date adds nothing.
                                        Dim hasDateSeperator As Boolean = True
                                        If value1.Contains(",") Then
                                            value2 = value1.ToString.Substring(value1.ToString.IndexOf(",") + 1)
                                            value1 = value1.ToString.Substring(0, value1.ToString.IndexOf(","))
                                            hasDateSeperator = IsDate(value1) And IsDate(value2)
                                        Else
                                            value2 = value1
                                            hasDateSeperator = IsDate(value1)
                                        End If

                                        If hasDateSeperator Then
                                            cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 1, 0, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.OnOrAfter, value1, Act.Framework.Lookups.ValueEnum.Constant))
                                            cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 0, 1, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.OnOrBefore, value2, Act.Framework.Lookups.ValueEnum.Constant))
                                        End If
                                    End If

                                Case Act.Framework.MetaData.DataTypeEnum.Time
                                    ' A time value is fixed to today's date, so '14:30' becomes
                                    ' today at 14:30 and is compared with Equals. Text that
                                    ' Convert.ToDateTime cannot read throws and is logged by the
                                    ' outer handler.
                                    cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 0, 0, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.Equals, Convert.ToDateTime(Now().Date.ToShortDateString + " " + value1), Act.Framework.Lookups.ValueEnum.Constant))

                                Case Act.Framework.MetaData.DataTypeEnum.Boolean
                                    ' Only 'TRUE', in any letter case, counts as checked. Any
                                    ' other non-empty text, such as 'yes' or '1', is treated as
                                    ' unchecked.
                                    If value1.ToString.ToUpper = "TRUE" Then
                                        cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 0, 0, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.Equals, Act.Framework.Lookups.ValueEnum.Checked, Act.Framework.Lookups.ValueEnum.Constant))
                                    Else
                                        cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 0, 0, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.Equals, Act.Framework.Lookups.ValueEnum.Unchecked, Act.Framework.Lookups.ValueEnum.Constant))
                                    End If

                                Case Else
                                    ' Every other data type compares the raw text for equality.
                                    cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 0, 0, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.Equals, value1, Act.Framework.Lookups.ValueEnum.Constant))
                            End Select
                        End If
                    End If

                Case Janus.Windows.GridEX.ConditionOperator.GreaterThan
                    If value1 IsNot Nothing Then
                        ' Here the empty-string test sits inside each data-type case instead of
                        ' before the switch, but blank input still adds nothing.
                        Select Case itemCriteriaColumn.Column.DataType.DataTypeEnum

                            Case Act.Framework.MetaData.DataTypeEnum.Date
                                If value1 <> String.Empty Then
                                    ' A real date d becomes OnOrAfter d + 1, which means strictly
                                    ' after d at day granularity: a value naming the 10th keeps
                                    ' the 11th onward. Text that IsDate accepts is handled here
                                    ' before any keyword test.
                                    If IsDate(value1) Then
                                        cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 0, 0, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.OnOrAfter, Date.Parse(value1.ToString).AddDays(1).ToShortDateString, Act.Framework.Lookups.ValueEnum.Constant))
                                    Else
                                        ' Only the full keywords are recognised here.
                                        ' Abbreviations such as 'T' fall through to the numeric
                                        ' test and, not being numeric, add nothing.
                                        Select Case value1.ToUpper
                                            Case "TODAY"
                                                ' After today means from tomorrow onward.
                                                cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 0, 0, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.OnOrAfter, (Now().Date).AddDays(1).ToShortDateString, Act.Framework.Lookups.ValueEnum.Constant))
                                            Case "YESTERDAY"
                                                ' YESTERDAY adds a two-day range, yesterday through
                                                ' today.
                                                cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 1, 0, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.OnOrAfter, (Now().Date).AddDays(-1).ToShortDateString, Act.Framework.Lookups.ValueEnum.Constant))
                                                cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 0, 1, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.OnOrBefore, Now().Date.ToShortDateString, Act.Framework.Lookups.ValueEnum.Constant))

                                            Case "TOMORROW"
                                                ' TOMORROW adds tomorrow through the day after
                                                ' tomorrow.
                                                cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 1, 0, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.OnOrAfter, (Now().Date).AddDays(1).ToShortDateString, Act.Framework.Lookups.ValueEnum.Constant))
                                                cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 0, 1, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.OnOrBefore, (Now().Date).AddDays(2).ToShortDateString, Act.Framework.Lookups.ValueEnum.Constant))
                                            Case "PAST"
                                                ' PAST gives on or before today and FUTURE on or
                                                ' after today, the same bounds as in the Equal
                                                ' branch.
                                                cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 0, 0, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.OnOrBefore, Now().Date.ToShortDateString, Act.Framework.Lookups.ValueEnum.Constant))
                                            Case "FUTURE"
                                                cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 0, 0, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.OnOrAfter, Now().Date.ToShortDateString, Act.Framework.Lookups.ValueEnum.Constant))

                                            Case Else
                                                If IsNumeric(value1) Then
                                                    ' A number n keeps dates on or after today minus n.
                                                    ' Any other text adds nothing, and the method still
                                                    ' returns True.
                                                    cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 0, 0, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.OnOrAfter, (Now().Date).AddDays(-Convert.ToInt32(value1)).ToShortDateString, Act.Framework.Lookups.ValueEnum.Constant))
                                                End If
                                        End Select

                                    End If
                                End If

                            Case Else

                                If value1 <> String.Empty Then
                                    ' Non-date types use a strict GreaterThan on the raw text.
                                    cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 0, 0, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.GreaterThan, value1, Act.Framework.Lookups.ValueEnum.Constant))
                                End If

                        End Select
                    End If

                Case Janus.Windows.GridEX.ConditionOperator.GreaterThanOrEqualTo
                    If value1 IsNot Nothing Then
                        If value1 <> String.Empty Then
                            Select Case itemCriteriaColumn.Column.DataType.DataTypeEnum

                                Case Act.Framework.MetaData.DataTypeEnum.Date
                                    ' A parsable date is an inclusive lower bound as given.
                                    ' Otherwise the text is read as a day count n, giving on or
                                    ' after today minus n. Text that is neither, such as 'today',
                                    ' makes Convert.ToInt32 throw, which is logged and returns
                                    ' False.
                                    If IsDate(value1) Then
                                        cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 0, 0, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.OnOrAfter, Date.Parse(value1.ToString).ToShortDateString, Act.Framework.Lookups.ValueEnum.Constant))
                                    Else
                                        cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 0, 0, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.OnOrAfter, (Now().Date).AddDays(-Convert.ToInt32(value1)).ToShortDateString, Act.Framework.Lookups.ValueEnum.Constant))
                                    End If

                                Case Else
                                    ' Non-date types use an inclusive >= on the raw text.
                                    cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 0, 0, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.GreaterThanandEquals, value1, Act.Framework.Lookups.ValueEnum.Constant))

                            End Select

                        End If
                    End If

                Case Janus.Windows.GridEX.ConditionOperator.In

                Case Janus.Windows.GridEX.ConditionOperator.IsNull
                    ' Null and empty both map to DoesNotHaveValue. They need no typed value, so
                    ' they are added even when value1 is blank, and the value slot carries
                    ' ValueEnum.Constant.
                    cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 0, 0, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.DoesNotHaveValue, Act.Framework.Lookups.ValueEnum.Constant, Act.Framework.Lookups.ValueEnum.Constant))

                Case Janus.Windows.GridEX.ConditionOperator.IsEmpty
                    cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 0, 0, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.DoesNotHaveValue, Act.Framework.Lookups.ValueEnum.Constant, Act.Framework.Lookups.ValueEnum.Constant))

                Case Janus.Windows.GridEX.ConditionOperator.LessThan
                    If value1 IsNot Nothing Then
                        If value1 <> String.Empty Then
                            Select Case itemCriteriaColumn.Column.DataType.DataTypeEnum

                                Case Act.Framework.MetaData.DataTypeEnum.Date
                                    If IsDate(value1) Then
                                        ' A real date d becomes OnOrBefore d - 1, which means
                                        ' strictly before d at day granularity.
                                        cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 0, 0, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.OnOrBefore, Date.Parse(value1.ToString).AddDays(-1).ToShortDateString, Act.Framework.Lookups.ValueEnum.Constant))
                                    Else
                                        ' Full keywords only. TODAY means up to yesterday;
                                        ' YESTERDAY, TOMORROW, PAST and FUTURE add exactly the
                                        ' same bounds as in the GreaterThan branch.
                                        Select Case value1.ToUpper
                                            Case "TODAY"
                                                cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 0, 0, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.OnOrBefore, (Now().Date).AddDays(-1).ToShortDateString, Act.Framework.Lookups.ValueEnum.Constant))
                                            Case "YESTERDAY"
                                                cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 1, 0, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.OnOrAfter, (Now().Date).AddDays(-1).ToShortDateString, Act.Framework.Lookups.ValueEnum.Constant))
                                                cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 0, 1, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.OnOrBefore, Now().Date.ToShortDateString, Act.Framework.Lookups.ValueEnum.Constant))

                                            Case "TOMORROW"
                                                cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 1, 0, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.OnOrAfter, (Now().Date).AddDays(1).ToShortDateString, Act.Framework.Lookups.ValueEnum.Constant))
                                                cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 0, 1, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.OnOrBefore, (Now().Date).AddDays(2).ToShortDateString, Act.Framework.Lookups.ValueEnum.Constant))
                                            Case "PAST"
                                                cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 0, 0, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.OnOrBefore, Now().Date.ToShortDateString, Act.Framework.Lookups.ValueEnum.Constant))
                                            Case "FUTURE"
                                                cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 0, 0, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.OnOrAfter, Now().Date.ToShortDateString, Act.Framework.Lookups.ValueEnum.Constant))

                                            Case Else
                                                If IsNumeric(value1) Then
                                                    ' A number n keeps dates on or before today minus n,
                                                    ' so '30' keeps dates at least 30 days old.
                                                    cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 0, 0, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.OnOrBefore, (Now().Date).AddDays(-Convert.ToInt32(value1)).ToShortDateString, Act.Framework.Lookups.ValueEnum.Constant))
                                                End If
                                        End Select

                                    End If

                                Case Else
                                    ' Non-date types use a strict LessThan on the raw text.
                                    cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 0, 0, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.LessThan, value1, Act.Framework.Lookups.ValueEnum.Constant))

                            End Select

                        End If
                    End If

                Case Janus.Windows.GridEX.ConditionOperator.LessThanOrEqualTo
                    If value1 IsNot Nothing Then
                        If value1 <> String.Empty Then
                            Select Case itemCriteriaColumn.Column.DataType.DataTypeEnum

                                Case Act.Framework.MetaData.DataTypeEnum.Date
                                    ' Mirrors GreaterThanOrEqualTo. A date is an inclusive upper
                                    ' bound; otherwise the text must convert to an Int32 day count
                                    ' n, giving on or before today minus n. Any other text throws
                                    ' and is logged.
                                    If IsDate(value1) Then
                                        cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 0, 0, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.OnOrBefore, Date.Parse(value1.ToString).ToShortDateString, Act.Framework.Lookups.ValueEnum.Constant))
                                    Else
                                        cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 0, 0, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.OnOrBefore, (Now().Date).AddDays(-Convert.ToInt32(value1)).ToShortDateString, Act.Framework.Lookups.ValueEnum.Constant))
                                    End If

                                Case Else
                                    ' Non-date types use an inclusive <= on the raw text.
                                    cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 0, 0, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.LessThanandEquals, value1, Act.Framework.Lookups.ValueEnum.Constant))

                            End Select

                        End If
                    End If

                Case Janus.Windows.GridEX.ConditionOperator.NotBetween

                Case Janus.Windows.GridEX.ConditionOperator.BeginsWith
                    If value1 IsNot Nothing Then
                        If value1 <> String.Empty Then
                            ' Prefix match passed through for any data type.
                            cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 0, 0, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.BeginsWith, value1, Act.Framework.Lookups.ValueEnum.Constant))
                        End If
                    End If

                Case Janus.Windows.GridEX.ConditionOperator.NotEqual
                    If value1 IsNot Nothing Then
                        If value1 <> String.Empty Then
                            Select Case itemCriteriaColumn.Column.DataType.DataTypeEnum

                                Case Act.Framework.MetaData.DataTypeEnum.Date
                                    ' A date d is excluded by joining 'on or before d - 1' and 'on
                                    ' or after d + 1' with OR. The first criterion uses
                                    ' LogicalOperator.NONE and the second OR, with counts 1 and 1
                                    ' on the pair. There is no IsDate check, so text that is not a
                                    ' date makes Date.Parse throw, and the condition is logged and
                                    ' dropped with a False result.
                                    cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.NONE, 1, 0, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.OnOrBefore, Date.Parse(value1.ToString).AddDays(-1).ToShortDateString, Act.Framework.Lookups.ValueEnum.Constant))
                                    cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.OR, 0, 1, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.OnOrAfter, Date.Parse(value1.ToString).AddDays(1).ToShortDateString, Act.Framework.Lookups.ValueEnum.Constant))

                                Case Act.Framework.MetaData.DataTypeEnum.Boolean
                                    ' Same TRUE rule as in Equal, with NotEquals instead: 'TRUE'
                                    ' excludes checked and any other text excludes unchecked.
                                    If value1.ToString.ToUpper = "TRUE" Then
                                        cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 0, 0, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.NotEquals, Act.Framework.Lookups.ValueEnum.Checked, Act.Framework.Lookups.ValueEnum.Constant))
                                    Else
                                        cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 0, 0, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.NotEquals, Act.Framework.Lookups.ValueEnum.Unchecked, Act.Framework.Lookups.ValueEnum.Constant))
                                    End If

                                Case Else
                                    ' Every other data type excludes an exact text match.
                                    cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 0, 0, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.NotEquals, value1, Act.Framework.Lookups.ValueEnum.Constant))
                            End Select
                        End If
                    End If

                Case Janus.Windows.GridEX.ConditionOperator.NotIn

                Case Janus.Windows.GridEX.ConditionOperator.NotIsNull
                    ' Not-null and not-empty both map to DoesHaveValue and, like their opposites,
                    ' need no typed value.
                    cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 0, 0, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.DoesHaveValue, Act.Framework.Lookups.ValueEnum.Constant, Act.Framework.Lookups.ValueEnum.Constant))

                Case Janus.Windows.GridEX.ConditionOperator.NotIsEmpty
                    cListLookupCriteria.Add(New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AND, 0, 0, itemCriteriaColumn, Act.Framework.Lookups.OperatorEnum.DoesHaveValue, Act.Framework.Lookups.ValueEnum.Constant, Act.Framework.Lookups.ValueEnum.Constant))



                Case Else
                    ' An operator without a branch is logged with its name, and the method then
                    ' goes on to return True. The name lookup has its own Try so that, if it
                    ' fails, the name stays empty and the log entry is still written.
                    Dim cOpName = String.Empty
                    Try
                        cOpName = ConditionOperator.ToString
                    Catch ex As Exception
                        'keep compiler happy
                    End Try

                    Dim e As New Exception("AddCriteriaToArray- Unknown ConditionOperator = " & cOpName)
                    LogError.Write(e, "FilterCriteriaACT")
            End Select

            ' Reached after any operator branch, whether or not a criterion was appended.
            Return True

        Catch Ex As Exception
            ' Logs every failure under one category, including the deliberate throws above.
            ' Control then leaves the function without a Return, so the result is the Boolean
            ' default, False. Criteria added before the failure stay in the caller's list. For
            ' example, a Between whose first date parses and whose second does not leaves only the
            ' lower-bound criterion.
            LogError.Write(Ex, "FilterCriteriaACT")

        End Try
    End Function

#End Region

#End Region


End Class
