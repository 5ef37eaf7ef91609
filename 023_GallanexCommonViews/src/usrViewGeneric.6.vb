' Turns one grid filter condition, made of an operator, a field tag and up to two typed values,
' into Act lookup Criteria appended to a list the caller supplies. AddCriteriaToArray first
' resolves the tag to a CriteriaColumn. If the lookup service does not know the tag, it re-fetches
' the field descriptor through the contact, company, group or opportunity manager chosen by table
' name. It then switches on the condition operator and, inside most operators, on the column's
' data type. Date-like fields accept keywords, signed day offsets, prefixed counts and
' comma-separated ranges, each expanded into one or two criteria relative to the current date.
' Exceptions are logged under FilterCriteriaACT and give a False return, while success and blank
' input both return True.
Imports System.ComponentModel
Imports Microsoft.Win32

Imports Act.Framework
Imports Act.Framework.MutableEntities
Imports Act.Framework.Base
Imports Act.Framework.Lookups
Imports Act.Framework.MetaData
Imports Gallanex.UI
Imports Gallanex.Controls

Imports Gallanex.Common
Imports Gallanex.Views
Imports Gallanex.Dashboards
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.GridEx.Supports
Imports Gallanex.Common.WebService
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes

Imports Gallanex.Common.UI

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Appends zero, one or two Criteria to cListLookupCriteria for a single filter condition. It
    ''' returns True whenever it finishes without an exception, even when nothing was added because
    ''' the value was blank or no column could be resolved. The list belongs to the caller and is
    ''' only appended to, never cleared. Criteria added before an exception stay in it. Every
    ''' exception, including the ones thrown on purpose below, is caught at the end, logged, and
    ''' turned into a False return.
    ''' </summary>
    Private Function AddCriteriaToArray(ByVal cListLookupCriteria As System.Collections.Generic.List(Of Criteria),
                                        ByVal actfieldTag As Object,
                                        ByVal ConditionOperator As Janus.Windows.GridEX.ConditionOperator,
                                        ByVal value1 As Object,
                                        ByVal value2 As Object) As Boolean
        Try

            ' The resolved column that every criterion is built on; its DataTypeEnum picks the
            ' branch inside each operator.
            Dim actField As Act.Framework.Lookups.CriteriaColumn
            ' Holds the date computed from a bare day count in the Contains and IsLess branches,
            ' before it is formatted as a short date string.
            Dim [cDate] As Date
            ' Upper-cased copy of value1 used for keyword matching. In the prefixed-count branches
            ' it is reused to hold the text returned by StripNonNumeric.
            Dim cData As Object

            ' Set only when the typed text, alone or split at a comma, passes IsDate, so it can be
            ' used directly as inclusive lower and upper bounds.
            Dim bSearchHour As Boolean


            ' Without a field tag, an empty value means there is nothing to filter on, but typed
            ' text is an error. The exception below is caught by the outer handler, so the caller
            ' sees False and a log entry, not a throw. value1 is still the raw object here and may
            ' be Nothing.
            If actfieldTag Is Nothing Then

                If (value1 IsNot Nothing) = True Then
                    If (value1 <> String.Empty) Then
                        Throw New Exception("actfield can not be blank.")
                    End If
                End If

                Return True    ' no search filter needed

            End If

            ' First attempt: ask the lookup service for a column that matches the tag exactly as
            ' given.
            actField = HostFramework.Lookups.GetCriteriaColumn(actfieldTag)

            ' Fallback for a tag the lookup service does not know. The tag must then be a
            ' MutableEntityFieldDescriptor; otherwise the cast throws and the method returns
            ' False. Its table name picks the entity manager that re-fetches the descriptor by
            ' member name before the lookup is tried again. Tables other than the four listed
            ' leave actField Nothing.
            If actField Is Nothing Then

                Select Case CType(actfieldTag, MutableEntityFieldDescriptor).TableName
                    Case "TBL_CONTACT"
                        actField = HostFramework.Lookups.GetCriteriaColumn(HostFramework.Contacts.GetFieldDescriptor(CType(actfieldTag, System.ComponentModel.MemberDescriptor).Name, True))

                    Case "TBL_COMPANY"
                        actField = HostFramework.Lookups.GetCriteriaColumn(HostFramework.Companies.GetFieldDescriptor(CType(actfieldTag, System.ComponentModel.MemberDescriptor).Name, True))

                    Case "TBL_GROUP"
                        actField = HostFramework.Lookups.GetCriteriaColumn(HostFramework.Groups.GetFieldDescriptor(CType(actfieldTag, System.ComponentModel.MemberDescriptor).Name, True))

                    Case "TBL_OPPORTUNITY"
                        actField = HostFramework.Lookups.GetCriteriaColumn(HostFramework.Opportunities.GetFieldDescriptor(CType(actfieldTag, System.ComponentModel.MemberDescriptor).Name, True))

                End Select

            End If

            ' Same rule as a missing tag: an unresolved column is an error only when the user
            ' typed something. The message carries the tag's text so the log shows which field
            ' failed.
            If actField Is Nothing Then
                If (value1 IsNot Nothing) = True Then
                    If (value1 <> String.Empty) Then
                        Throw New Exception("ActFramework.Lookups.GetCriteriaColumn : error CriteriaColumn '" & actfieldTag.ToString & "' was not found")
                    End If
                End If

                Return True    ' no search filter needed

            End If


            ' Convert.ToString turns Nothing into an empty string, so from here on both values are
            ' strings and every later IsNot Nothing test passes. The <> String.Empty tests are
            ' what actually skip blank input. value1 is still declared Object, so the string
            ' methods called on it below are resolved at run time.
            value1 = Convert.ToString(value1)
            value2 = Convert.ToString(value2)

            ' ConditionOperator is the Janus grid enum, but it is matched against its numeric
            ' values; the inline comment on each case gives the name. A value with no case goes to
            ' Case Else, which logs it and still returns True.
            Select Case ConditionOperator

                ' Case 10, labelled IsBlank: the IsNull criterion carries value1 with RightValue,
                ' and it is added only when value1 holds text, so an empty value leaves the list
                ' unchanged.
                Case 10     '10.IsBlank

                    If (value1 IsNot Nothing) = True Then
                        If (value1 <> String.Empty) Then
                            cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 0, 0, actField, Act.Framework.Lookups.OperatorEnum.IsNull, value1, Act.Framework.Lookups.ValueEnum.RightValue))
                        End If
                    End If

                ' Case 6, Between, needs both values to be non-empty. If either is blank, no bound
                ' is added at all, so a half-filled range never becomes an open-ended one.
                Case 6   '6.Between

                    If (value1 IsNot Nothing) = True And (value2 IsNot Nothing) = True Then

                        If (value1 <> String.Empty) And (value2 <> String.Empty) Then

                            ' Date columns get both ends normalised by Date.Parse and then
                            ' ToShortDateString. Both use the current culture, and any time of day
                            ' typed by the user is dropped, so a value with a clock time becomes
                            ' just that day. Text that does not parse throws here, and the method
                            ' returns False.
                            Select Case actField.Column.DataType.DataTypeEnum

                                Case DataTypeEnum.DateTime, DataTypeEnum.Date
                                    cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 1, 0, actField, Act.Framework.Lookups.OperatorEnum.GreaterThanOrEqualTo, Date.Parse(value1.ToString).ToShortDateString))
                                    cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 0, 1, actField, Act.Framework.Lookups.OperatorEnum.LessThanOrEqualTo, Date.Parse(value2.ToString).ToShortDateString))

                                ' Every non-date type passes the two texts unchanged as the
                                ' inclusive lower and upper bounds.
                                Case Else
                                    cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 1, 0, actField, Act.Framework.Lookups.OperatorEnum.GreaterThanOrEqualTo, value1))
                                    cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 0, 1, actField, Act.Framework.Lookups.OperatorEnum.LessThanOrEqualTo, value2))

                            End Select

                        End If
                    End If

                ' Case 8, Contains. On date columns it reads value1 as a small query language,
                ' tried in a fixed order. First the today, yesterday, tomorrow, past and future
                ' keywords, each as a full word, an abbreviation or a symbol. Then the M, D and Y
                ' prefixed counts, then a leading '-' or '+' offset, then a bare number of days,
                ' and last one date or a comma-separated pair. Because exact keywords are compared
                ' first, '-1' and '+1' mean yesterday and tomorrow and never reach the
                ' signed-offset branch.
                Case 8    '8.Contains

                    If (value1 IsNot Nothing) = True Then
                        If (value1 <> String.Empty) Then

                            Select Case actField.Column.DataType.DataTypeEnum

                                Case DataTypeEnum.DateTime, DataTypeEnum.Date

                                    ' Keywords are compared against the upper-cased text, so
                                    ' 'today', 'Today' and 't' all match. Each check compares the
                                    ' whole string, not a prefix, so 'TOD' matches none of them.
                                    cData = value1.ToUpper

                                    Dim bSearchToday As Boolean

                                    bSearchToday = False
                                    If (cData = "TODAY" Or cData = "T") Then
                                        bSearchToday = True
                                    Else
                                        If (cData = "0") Then
                                            bSearchToday = True
                                        End If
                                    End If


                                    ' Today becomes a range whose two ends are both today's date;
                                    ' run on the 10th, both bounds are the 10th.
                                    If (bSearchToday = True) Then

                                        cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 1, 0, actField, Act.Framework.Lookups.OperatorEnum.GreaterThanOrEqualTo, Now.Date.ToShortDateString, Act.Framework.Lookups.ValueEnum.LeftValue))
                                        cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 1, 1, actField, Act.Framework.Lookups.OperatorEnum.LessThanOrEqualTo, Now.Date.ToShortDateString, Act.Framework.Lookups.ValueEnum.LeftValue))

                                    Else

                                        Dim bSearchYesterday As Boolean
                                        bSearchYesterday = False
                                        If (cData = "YESTERDAY" Or cData = "Y") Then
                                            bSearchYesterday = True
                                        Else
                                            If (cData = "-1") Then
                                                bSearchYesterday = True
                                            End If
                                        End If

                                        ' Yesterday is the single day before today; run on the
                                        ' 10th, both bounds are the 9th.
                                        If (bSearchYesterday = True) Then

                                            cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 1, 0, actField, Act.Framework.Lookups.OperatorEnum.GreaterThanOrEqualTo, Now.Date.AddDays(-1).ToShortDateString, Act.Framework.Lookups.ValueEnum.LeftValue))
                                            cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 1, 1, actField, Act.Framework.Lookups.OperatorEnum.LessThanOrEqualTo, Now.Date.AddDays(-1).ToShortDateString, Act.Framework.Lookups.ValueEnum.LeftValue))

                                        Else

                                            Dim bSearchTomorrow As Boolean
                                            bSearchTomorrow = False
                                            If (cData = "TOMORROW" Or cData = "TO") Then
                                                bSearchTomorrow = True
                                            Else
                                                If (cData = "+1") Then
                                                    bSearchTomorrow = True
                                                End If
                                            End If

                                            If (bSearchTomorrow = True) Then

                                                ' Tomorrow is the single day today plus one, e.g.
                                                ' run on the 10th it covers the 11th.
                                                cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 1, 0, actField, Act.Framework.Lookups.OperatorEnum.GreaterThanOrEqualTo, Now.Date.AddDays(1).ToShortDateString, Act.Framework.Lookups.ValueEnum.LeftValue))
                                                cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 1, 1, actField, Act.Framework.Lookups.OperatorEnum.LessThanOrEqualTo, Now.Date.AddDays(1).ToShortDateString, Act.Framework.Lookups.ValueEnum.LeftValue))

                                            Else


                                                Dim bSearchpast As Boolean
                                                bSearchpast = False
                                                If (cData = "PAST" Or cData = "P") Then
                                                    bSearchpast = True
                                                Else
                                                    If (cData = "-") Then
                                                        bSearchpast = True
                                                    End If
                                                End If

                                                ' Past means up to and including yesterday; run on
                                                ' the 10th it matches dates on or before the 9th.
                                                If (bSearchpast = True) Then
                                                    cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 0, 0, actField, Act.Framework.Lookups.OperatorEnum.LessThanOrEqualTo, Now.Date.AddDays(-1).ToShortDateString, Act.Framework.Lookups.ValueEnum.LeftValue))

                                                Else

                                                    Dim bSearchfuture As Boolean
                                                    bSearchfuture = False
                                                    If (cData = "FUTURE" Or cData = "F") Then
                                                        bSearchfuture = True
                                                    Else
                                                        If (cData = "+") Then
                                                            bSearchfuture = True
                                                        End If
                                                    End If

                                                    ' Future starts tomorrow; run on the 10th it matches
                                                    ' dates on or after the 11th.
                                                    If (bSearchfuture = True) Then

                                                        cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 0, 0, actField, Act.Framework.Lookups.OperatorEnum.GreaterThanOrEqualTo, Now.Date.AddDays(1).ToShortDateString, Act.Framework.Lookups.ValueEnum.LeftValue))

                                                    Else

                                                        ' 'M' followed by a number, such as 'M3'. A
                                                        ' GreaterOrLessThan criterion with the text left by
                                                        ' StripNonNumeric is added only when that text is
                                                        ' numeric, so a lone 'M' adds nothing. Only the
                                                        ' first letter decides the branch, and M is tested
                                                        ' before D and Y.
                                                        If (value1.ToUpper.Startswith("M") = True) Then

                                                            cData = Strings.StripNonNumeric(value1.ToString)
                                                            If IsNumeric(cData) Then
                                                                cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 0, 0, actField, Act.Framework.Lookups.OperatorEnum.GreaterOrLessThan, cData, Act.Framework.Lookups.ValueEnum.LeftValue))
                                                            End If

                                                        Else
                                                            ' 'D' plus a number, such as 'D7', becomes a NextDay
                                                            ' criterion with that count. As with M, nothing is
                                                            ' added unless the remaining text is numeric.
                                                            If (value1.ToUpper.Startswith("D") = True) Then

                                                                cData = Strings.StripNonNumeric(value1.ToString)
                                                                If IsNumeric(cData) Then
                                                                    cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 0, 0, actField, Act.Framework.Lookups.OperatorEnum.NextDay, cData, Act.Framework.Lookups.ValueEnum.LeftValue))
                                                                End If

                                                            Else
                                                                ' 'Y' plus a number becomes a NextYear criterion. A
                                                                ' lone 'Y' or 'YESTERDAY' never gets here because
                                                                ' the yesterday keyword matched first.
                                                                If (value1.ToUpper.Startswith("Y") = True) Then

                                                                    cData = Strings.StripNonNumeric(value1.ToString)
                                                                    If IsNumeric(cData) Then
                                                                        cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 0, 0, actField, Act.Framework.Lookups.OperatorEnum.NextYear, cData, Act.Framework.Lookups.ValueEnum.LeftValue))
                                                                    End If

                                                                Else
                                                                    ' A leading minus gives a window that ends today.
                                                                    ' Its start is today shifted by the number
                                                                    ' Convert.ToDecimal reads from the StripNonNumeric
                                                                    ' result. Text with no usable number makes the
                                                                    ' conversion throw, and the method returns False. A
                                                                    ' lone '-' and '-1' never get here; they were taken
                                                                    ' by the past and yesterday keywords.
                                                                    If (value1.ToUpper.Startswith("-") = True) Then
                                                                        cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 1, 0, actField, Act.Framework.Lookups.OperatorEnum.GreaterThanOrEqualTo, Now.Date.AddDays(Convert.ToDecimal(Strings.StripNonNumeric(value1.ToString))).ToShortDateString, Act.Framework.Lookups.ValueEnum.LeftValue))
                                                                        cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 0, 1, actField, Act.Framework.Lookups.OperatorEnum.LessThanOrEqualTo, Now.Date.ToShortDateString, Act.Framework.Lookups.ValueEnum.LeftValue))

                                                                    Else
                                                                        ' Mirror of the minus case: the window starts today
                                                                        ' and ends at today shifted by the remaining number.
                                                                        ' A lone '+' and '+1' were already taken as future
                                                                        ' and tomorrow.
                                                                        If (value1.ToUpper.Startswith("+") = True) Then
                                                                            cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 1, 0, actField, Act.Framework.Lookups.OperatorEnum.GreaterThanOrEqualTo, Now.Date.ToShortDateString, Act.Framework.Lookups.ValueEnum.LeftValue))
                                                                            cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 0, 1, actField, Act.Framework.Lookups.OperatorEnum.LessThanOrEqualTo, Now.Date.AddDays(Convert.ToDecimal(Strings.StripNonNumeric(value1.ToString))).ToShortDateString, Act.Framework.Lookups.ValueEnum.LeftValue))

                                                                        Else

                                                                            ' A bare number counts days back from today, and
                                                                            ' that date is passed with GreaterOrLessThan. For
                                                                            ' example, '7' run on the 10th gives the 3rd. Text
                                                                            ' that IsNumeric accepts but Convert.ToInt32 cannot
                                                                            ' parse throws, and the method returns False.
                                                                            If IsNumeric(value1) Then

                                                                                [cDate] = Now.Date.AddDays(-Convert.ToInt32(value1))

                                                                                cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 0, 0, actField, Act.Framework.Lookups.OperatorEnum.GreaterOrLessThan, [cDate].ToShortDateString, Act.Framework.Lookups.ValueEnum.LeftValue))

                                                                            Else


                                                                                ' Last resort: read the text as one date or as a
                                                                                ' 'from,to' pair. The split is at the first comma,
                                                                                ' so '9:00,17:00' gives 9:00 and 17:00 as inclusive
                                                                                ' bounds, and a single value is used as both bounds.
                                                                                ' If any part fails IsDate, nothing is added and the
                                                                                ' condition is dropped without an error.
                                                                                bSearchHour = True
                                                                                If value1.Contains(",") Then

                                                                                    ' value2 must be cut from the text before value1 is
                                                                                    ' shortened to its first part, because both read the
                                                                                    ' original string.
                                                                                    value2 = value1.ToString.Substring(value1.ToString.IndexOf(",") + 1)
                                                                                    value1 = value1.ToString.Substring(0, value1.ToString.IndexOf(","))
                                                                                    bSearchHour = IsDate(value1) And IsDate(value2)

                                                                                Else
                                                                                    value2 = value1
                                                                                    bSearchHour = IsDate(value1)

                                                                                End If

                                                                                If bSearchHour = True Then

                                                                                    cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 1, 0, actField, Act.Framework.Lookups.OperatorEnum.GreaterThanOrEqualTo, value1, Act.Framework.Lookups.ValueEnum.LeftValue))
                                                                                    cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 0, 1, actField, Act.Framework.Lookups.OperatorEnum.LessThanOrEqualTo, value2, Act.Framework.Lookups.ValueEnum.LeftValue))

                                                                                End If
                                                                            End If
                                                                        End If

                                                                    End If
                                                                End If
                                                            End If

                                                        End If

                                                    End If
                                                End If
                                            End If
                                        End If

                                    End If


                                ' Non-date columns ignore all the shorthand and match value1 as a
                                ' substring.
                                Case Else
                                    cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 0, 0, actField, Act.Framework.Lookups.OperatorEnum.Contains, value1))
                            End Select

                        End If
                    End If


                ' Case 11 applies to every data type and passes the text without conversion.
                Case 11  '11.DoesNotContain

                    If (value1 IsNot Nothing) = True Then
                        If (value1 <> String.Empty) Then
                            cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 0, 0, actField, Act.Framework.Lookups.OperatorEnum.DoesNotContain, value1))
                        End If
                    End If

                ' Case 0, Equal. Date and numeric columns reuse the keyword parser, Time values
                ' are anchored to today's date, Booleans map to numeric codes, and other types
                ' compare the text as typed.
                Case 0     '0.Equal

                    If (value1 IsNot Nothing) = True Then
                        If (value1 <> String.Empty) Then

                            Select Case actField.Column.DataType.DataTypeEnum
                                ' Equal gives Double and Decimal fields the same keyword and date
                                ' handling as date fields. The keyword bounds here differ from the
                                ' Contains branch. YESTERDAY ends
                                ' at today's date, TOMORROW is a single day, and PAST and FUTURE
                                ' both include today. The two lists are kept separately, so a
                                ' change to one does not carry over to the other.
                                Case DataTypeEnum.DateTime, DataTypeEnum.Date, DataTypeEnum.Double, DataTypeEnum.Decimal

                                    cData = value1.ToUpper

                                    Dim bSearchToday As Boolean
                                    bSearchToday = False
                                    If (cData = "TODAY" Or cData = "T") Then
                                        bSearchToday = True
                                    Else
                                        If (cData = "0") Then
                                            bSearchToday = True
                                        End If
                                    End If


                                    If (bSearchToday = True) Then

                                        cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 1, 0, actField, Act.Framework.Lookups.OperatorEnum.GreaterThanOrEqualTo, Now.Date.ToShortDateString, Act.Framework.Lookups.ValueEnum.LeftValue))
                                        cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 0, 1, actField, Act.Framework.Lookups.OperatorEnum.LessThanOrEqualTo, Now.Date.ToShortDateString, Act.Framework.Lookups.ValueEnum.LeftValue))

                                    Else

                                        Dim bSearchYesterday As Boolean
                                        bSearchYesterday = False
                                        If (cData = "YESTERDAY" Or cData = "Y") Then
                                            bSearchYesterday = True
                                        Else
                                            If (cData = "-1") Then
                                                bSearchYesterday = True
                                            End If
                                        End If


                                        ' Run on the 10th, this yesterday range covers the 9th
                                        ' through the 10th.
                                        If (bSearchYesterday = True) Then

                                            cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 1, 0, actField, Act.Framework.Lookups.OperatorEnum.GreaterThanOrEqualTo, Now.Date.AddDays(-1).ToShortDateString, Act.Framework.Lookups.ValueEnum.LeftValue))
                                            cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 1, 1, actField, Act.Framework.Lookups.OperatorEnum.LessThanOrEqualTo, Now.Date.ToShortDateString, Act.Framework.Lookups.ValueEnum.LeftValue))

                                        Else

                                            Dim bSearchTomorrow As Boolean
                                            bSearchTomorrow = False
                                            If (cData = "TOMORROW" Or cData = "TO") Then
                                                bSearchTomorrow = True
                                            Else
                                                If (cData = "+1") Then
                                                    bSearchTomorrow = True
                                                End If
                                            End If


                                            ' Run on the 10th, both bounds are the 11th, the same
                                            ' day the Contains branch picks.
                                            If (bSearchTomorrow = True) Then

                                                cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 1, 0, actField, Act.Framework.Lookups.OperatorEnum.GreaterThanOrEqualTo, Now.Date.AddDays(1).ToShortDateString, Act.Framework.Lookups.ValueEnum.LeftValue))
                                                cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 1, 1, actField, Act.Framework.Lookups.OperatorEnum.LessThanOrEqualTo, Now.Date.AddDays(1).ToShortDateString, Act.Framework.Lookups.ValueEnum.LeftValue))

                                            Else

                                                Dim bSearchpast As Boolean
                                                bSearchpast = False
                                                If (cData = "PAST" Or cData = "P") Then
                                                    bSearchpast = True
                                                Else
                                                    If (cData = "-") Then
                                                        bSearchpast = True
                                                    End If
                                                End If


                                                If (bSearchpast = True) Then
                                                    cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 0, 0, actField, Act.Framework.Lookups.OperatorEnum.LessThanOrEqualTo, Now.Date.ToShortDateString, Act.Framework.Lookups.ValueEnum.LeftValue))

                                                Else

                                                    Dim bSearchfuture As Boolean
                                                    bSearchfuture = False
                                                    If (cData = "FUTURE" Or cData = "F") Then
                                                        bSearchfuture = True
                                                    Else
                                                        If (cData = "+") Then
                                                            bSearchfuture = True
                                                        End If
                                                    End If

                                                    ' Run on the 10th, future here matches the 10th
                                                    ' onward.
                                                    If (bSearchfuture = True) Then

                                                        cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 0, 0, actField, Act.Framework.Lookups.OperatorEnum.GreaterThanOrEqualTo, Now.Date.ToShortDateString, Act.Framework.Lookups.ValueEnum.LeftValue))
                                                    Else

                                                        ' The prefixed forms here pass whatever
                                                        ' StripNonNumeric returns, with no IsNumeric check.
                                                        ' So a lone 'M', 'D' or a longer 'Y' text still adds
                                                        ' a criterion, where the Contains branch would add
                                                        ' nothing.
                                                        If (value1.ToUpper.Startswith("M") = True) Then
                                                            cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 0, 0, actField, Act.Framework.Lookups.OperatorEnum.GreaterOrLessThan, Strings.StripNonNumeric(value1.ToString), Act.Framework.Lookups.ValueEnum.LeftValue))

                                                        Else
                                                            If (value1.ToUpper.Startswith("D") = True) Then
                                                                cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 0, 0, actField, Act.Framework.Lookups.OperatorEnum.NextDay, Strings.StripNonNumeric(value1.ToString), Act.Framework.Lookups.ValueEnum.LeftValue))

                                                            Else
                                                                If (value1.ToUpper.Startswith("Y") = True) Then
                                                                    cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 0, 0, actField, Act.Framework.Lookups.OperatorEnum.NextYear, Strings.StripNonNumeric(value1.ToString), Act.Framework.Lookups.ValueEnum.LeftValue))

                                                                Else
                                                                    ' Signed offsets behave as in Contains: the window
                                                                    ' runs between today and today shifted by the
                                                                    ' remaining number. A number that cannot be read
                                                                    ' throws, and the method returns False.
                                                                    If (value1.ToUpper.Startswith("-") = True) Then
                                                                        cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 1, 0, actField, Act.Framework.Lookups.OperatorEnum.GreaterThanOrEqualTo, Now.Date.AddDays(Convert.ToDecimal(Strings.StripNonNumeric(value1.ToString))).ToShortDateString, Act.Framework.Lookups.ValueEnum.LeftValue))
                                                                        cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 0, 1, actField, Act.Framework.Lookups.OperatorEnum.LessThanOrEqualTo, Now.Date.ToShortDateString, Act.Framework.Lookups.ValueEnum.LeftValue))

                                                                    Else
                                                                        If (value1.ToUpper.Startswith("+") = True) Then
                                                                            cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 1, 0, actField, Act.Framework.Lookups.OperatorEnum.GreaterThanOrEqualTo, Now.Date.ToShortDateString, Act.Framework.Lookups.ValueEnum.LeftValue))
                                                                            cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 0, 1, actField, Act.Framework.Lookups.OperatorEnum.LessThanOrEqualTo, Now.Date.AddDays(Convert.ToDecimal(Strings.StripNonNumeric(value1.ToString))).ToShortDateString, Act.Framework.Lookups.ValueEnum.LeftValue))

                                                                        Else
                                                                            ' A bare count of days back; for example, '3' run on
                                                                            ' the 10th gives the 7th, compared with
                                                                            ' GreaterOrLessThan.
                                                                            If IsNumeric(value1) Then
                                                                                cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 0, 0, actField, Act.Framework.Lookups.OperatorEnum.GreaterOrLessThan, Now.Date.AddDays(-Convert.ToInt32(value1)).ToShortDateString, Act.Framework.Lookups.ValueEnum.LeftValue))

                                                                            Else

                                                                                ' Same comma-split date range as in Contains: the
                                                                                ' first comma separates the bounds, a single date
                                                                                ' serves as both, and parts that fail IsDate add
                                                                                ' nothing.
                                                                                Dim bHour As Boolean = True

                                                                                If value1.Contains(",") Then

                                                                                    value2 = value1.ToString.Substring(value1.ToString.IndexOf(",") + 1)
                                                                                    value1 = value1.ToString.Substring(0, value1.ToString.IndexOf(","))
                                                                                    bHour = IsDate(value1) And IsDate(value2)

                                                                                Else
                                                                                    value2 = value1
                                                                                    bHour = IsDate(value1)

                                                                                End If

                                                                                If bHour = True Then

                                                                                    cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 1, 0, actField, Act.Framework.Lookups.OperatorEnum.GreaterThanOrEqualTo, value1, Act.Framework.Lookups.ValueEnum.LeftValue))
                                                                                    cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 0, 1, actField, Act.Framework.Lookups.OperatorEnum.LessThanOrEqualTo, value2, Act.Framework.Lookups.ValueEnum.LeftValue))

                                                                                End If

                                                                            End If
                                                                        End If

                                                                    End If
                                                                End If
                                                            End If

                                                        End If

                                                    End If

                                                End If

                                            End If

                                        End If

                                    End If
                                ' Time values are anchored to today: the text is appended to
                                ' today's short date and converted, so '14:30' becomes today at
                                ' 14:30. Text that does not convert throws, and the method returns
                                ' False.
                                Case (DataTypeEnum.Time)

                                    cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 0, 0, actField, Act.Framework.Lookups.OperatorEnum.Equal, System.Convert.ToDateTime(Now.Date.ToShortDateString & " " & value1)))

                                Case (DataTypeEnum.Boolean)

                                    ' Only the text 'true', in any letter case, gives code 1.
                                    ' Every other value, including 'yes' or '1', gives code 2.
                                    If value1.ToString.ToUpper = "TRUE" Then
                                        cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 0, 0, actField, Act.Framework.Lookups.OperatorEnum.Equal, 1, Act.Framework.Lookups.ValueEnum.RightValue))
                                    Else
                                        cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 0, 0, actField, Act.Framework.Lookups.OperatorEnum.Equal, 2, Act.Framework.Lookups.ValueEnum.RightValue))
                                    End If

                                Case Else
                                    ' Other field types compare against the typed text.
                                    cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 0, 0, actField, Act.Framework.Lookups.OperatorEnum.Equal, value1, Act.Framework.Lookups.ValueEnum.LeftValue))

                            End Select

                        End If
                    End If

                ' Case 2, greater than. value1 is already a string, so the outer test always
                ' passes; the empty check is the inner one. Only date, Double, Decimal and Time
                ' columns are listed, so Int32 and text columns fall through the Select and add
                ' nothing.
                Case 2    '2.IsGreater       then

                    If (value1 IsNot Nothing) = True Then

                        Select Case actField.Column.DataType.DataTypeEnum

                            Case DataTypeEnum.DateTime, DataTypeEnum.Date, DataTypeEnum.Double, DataTypeEnum.Decimal

                                If (value1 IsNot Nothing) = True Then
                                    If (value1 <> String.Empty) Then


                                        ' A value that passes IsDate is moved forward one day
                                        ' before GreaterThan. For example, typing the 10th yields
                                        ' greater than the 11th.
                                        If (IsDate(value1) = True) Then
                                            cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 0, 0, actField, Act.Framework.Lookups.OperatorEnum.GreaterThan, Date.Parse(value1.ToString).AddDays(1).ToShortDateString, Act.Framework.Lookups.ValueEnum.LeftValue))

                                        Else

                                            cData = value1.ToUpper

                                            ' Keywords here are whole words only, with no
                                            ' abbreviations or symbols. TODAY means strictly after
                                            ' today. YESTERDAY and TOMORROW become two-sided
                                            ' ranges: run on the 10th, the 9th to the 10th and the
                                            ' 11th to the 12th. PAST and FUTURE both include
                                            ' today.
                                            If (cData = "TODAY") Then
                                                cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 0, 0, actField, Act.Framework.Lookups.OperatorEnum.GreaterThan, Now.Date.ToShortDateString, Act.Framework.Lookups.ValueEnum.LeftValue))

                                            ElseIf (cData = "YESTERDAY") Then
                                                cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 1, 0, actField, Act.Framework.Lookups.OperatorEnum.GreaterThanOrEqualTo, Now.Date.AddDays(-1).ToShortDateString, Act.Framework.Lookups.ValueEnum.LeftValue))
                                                cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 0, 1, actField, Act.Framework.Lookups.OperatorEnum.LessThanOrEqualTo, Now.Date.ToShortDateString, Act.Framework.Lookups.ValueEnum.LeftValue))

                                            ElseIf (cData = "TOMORROW") Then
                                                cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 1, 0, actField, Act.Framework.Lookups.OperatorEnum.GreaterThanOrEqualTo, Now.Date.AddDays(1).ToShortDateString, Act.Framework.Lookups.ValueEnum.LeftValue))
                                                cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 1, 1, actField, Act.Framework.Lookups.OperatorEnum.LessThanOrEqualTo, Now.Date.AddDays(2).ToShortDateString, Act.Framework.Lookups.ValueEnum.LeftValue))

                                            ElseIf (cData = "PAST") Then
                                                cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 0, 0, actField, Act.Framework.Lookups.OperatorEnum.LessThanOrEqualTo, Now.Date.ToShortDateString, Act.Framework.Lookups.ValueEnum.LeftValue))

                                            ElseIf (cData = "FUTURE") Then
                                                cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 0, 0, actField, Act.Framework.Lookups.OperatorEnum.GreaterThanOrEqualTo, Now.Date.ToShortDateString, Act.Framework.Lookups.ValueEnum.LeftValue))

                                            Else
                                                ' A bare number is read as days back, as in Equal;
                                                ' for example, '2' run on the 10th gives the 8th
                                                ' with GreaterOrLessThan.
                                                If IsNumeric(value1) Then
                                                    cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 0, 0, actField, Act.Framework.Lookups.OperatorEnum.GreaterOrLessThan, Now.Date.AddDays(-Convert.ToInt32(value1)).ToShortDateString, Act.Framework.Lookups.ValueEnum.LeftValue))

                                                Else

                                                    ' Remaining text is read as one date or a
                                                    ' comma-separated pair of dates, giving inclusive
                                                    ' bounds as in Contains, or nothing if a part fails
                                                    ' IsDate.
                                                    Dim bHour As Boolean = True

                                                    If value1.Contains(",") Then

                                                        value2 = value1.ToString.Substring(value1.ToString.IndexOf(",") + 1)
                                                        value1 = value1.ToString.Substring(0, value1.ToString.IndexOf(","))
                                                        bHour = IsDate(value1) And IsDate(value2)

                                                    Else
                                                        value2 = value1
                                                        bHour = IsDate(value1)

                                                    End If

                                                    If bHour = True Then

                                                        cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 1, 0, actField, Act.Framework.Lookups.OperatorEnum.GreaterThanOrEqualTo, value1, Act.Framework.Lookups.ValueEnum.LeftValue))
                                                        cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 0, 1, actField, Act.Framework.Lookups.OperatorEnum.LessThanOrEqualTo, value2, Act.Framework.Lookups.ValueEnum.LeftValue))

                                                    End If

                                                End If

                                            End If

                                        End If

                                    End If
                                End If

                            ' Time columns take value1 unchanged with GreaterThan.
                            Case DataTypeEnum.Time
                                If (value1 IsNot Nothing) = True Then
                                    If (value1 <> String.Empty) Then
                                        cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 0, 0, actField, Act.Framework.Lookups.OperatorEnum.GreaterThan, value1))
                                    End If
                                End If

                        End Select

                    End If

                ' Case 4, greater or equal. A value that passes IsDate becomes an inclusive lower
                ' bound at its short date. Anything else must convert with Convert.ToInt32 and is
                ' read as days back; for example, '5' run on the 10th gives the 5th with
                ' GreaterOrLessThan. Keywords such as TODAY are not recognised here, so they throw
                ' and the method returns False.
                Case 4        ' 4.IsGreater or equal

                    If (value1 IsNot Nothing) = True Then
                        If (value1 <> String.Empty) Then

                            Select Case actField.Column.DataType.DataTypeEnum

                                Case DataTypeEnum.DateTime, DataTypeEnum.Date, DataTypeEnum.Double, DataTypeEnum.Decimal

                                    If (IsDate(value1) = True) Then
                                        cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 0, 0, actField, Act.Framework.Lookups.OperatorEnum.GreaterThanOrEqualTo, Date.Parse(value1.ToString).ToShortDateString, Act.Framework.Lookups.ValueEnum.LeftValue))

                                    Else
                                        cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 0, 0, actField, Act.Framework.Lookups.OperatorEnum.GreaterOrLessThan, Now.Date.AddDays(-Convert.ToInt32(value1)).ToShortDateString, Act.Framework.Lookups.ValueEnum.LeftValue))

                                    End If

                                ' Time columns compare value1 unchanged.
                                Case DataTypeEnum.Time
                                    cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 0, 0, actField, Act.Framework.Lookups.OperatorEnum.GreaterThanOrEqual, value1))

                            End Select

                        End If

                    End If

                Case 16

                    Dim sLeapYear As String

                    sLeapYear = ""
                    If (value1 IsNot Nothing) = True Then
                        If (value1 <> String.Empty) Then
                        End If
                    End If

                ' Case 14 adds a criterion without any typed value; value1 and value2 are not
                ' read.
                Case 14        '14.Sunday

                    cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 0, 0, actField, Act.Framework.Lookups.OperatorEnum.Sunday, Act.Framework.Lookups.ValueEnum.LeftValue, Act.Framework.Lookups.ValueEnum.RightValue))

                Case 12

                    cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 0, 0, actField, Act.Framework.Lookups.OperatorEnum.Sunday, Act.Framework.Lookups.ValueEnum.LeftValue, Act.Framework.Lookups.ValueEnum.RightValue))

                ' Case 3, less than. Unlike greater than, Int32 columns are listed here, so they
                ' go through the same date, keyword and day-count parsing as date columns.
                Case 3   '3.IsLess            then

                    If (value1 IsNot Nothing) = True Then
                        If (value1 <> String.Empty) Then


                            Select Case actField.Column.DataType.DataTypeEnum


                                Case DataTypeEnum.DateTime, DataTypeEnum.Date, DataTypeEnum.Int32, DataTypeEnum.Double, DataTypeEnum.Decimal

                                    ' A value that passes IsDate is moved back one day before
                                    ' LessThan. For example, typing the 10th yields less than the
                                    ' 9th.
                                    If (IsDate(value1) = True) Then
                                        cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 0, 0, actField, Act.Framework.Lookups.OperatorEnum.LessThan, Date.Parse(value1.ToString).AddDays(-1).ToShortDateString, Act.Framework.Lookups.ValueEnum.LeftValue))

                                    Else

                                        cData = value1.ToUpper

                                        ' Whole-word keywords as in greater than: TODAY means
                                        ' strictly before today, and YESTERDAY and TOMORROW give
                                        ' the same two-sided ranges. PAST ends at yesterday, and
                                        ' FUTURE starts tomorrow.
                                        If (cData = "TODAY") Then
                                            cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 0, 0, actField, Act.Framework.Lookups.OperatorEnum.LessThan, Now.Date.ToShortDateString, Act.Framework.Lookups.ValueEnum.LeftValue))

                                        ElseIf (cData = "YESTERDAY") Then
                                            cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 1, 0, actField, Act.Framework.Lookups.OperatorEnum.GreaterThanOrEqualTo, Now.Date.AddDays(-1).ToShortDateString, Act.Framework.Lookups.ValueEnum.LeftValue))
                                            cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 0, 1, actField, Act.Framework.Lookups.OperatorEnum.LessThanOrEqualTo, Now.Date.ToShortDateString, Act.Framework.Lookups.ValueEnum.LeftValue))


                                        ElseIf (cData = "TOMORROW") Then
                                            cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 1, 0, actField, Act.Framework.Lookups.OperatorEnum.GreaterThanOrEqualTo, Now.Date.AddDays(1).ToShortDateString, Act.Framework.Lookups.ValueEnum.LeftValue))
                                            cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 1, 1, actField, Act.Framework.Lookups.OperatorEnum.LessThanOrEqualTo, Now.Date.AddDays(2).ToShortDateString, Act.Framework.Lookups.ValueEnum.LeftValue))

                                        ElseIf (cData = "PAST") Then
                                            cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 0, 0, actField, Act.Framework.Lookups.OperatorEnum.LessThanOrEqual, Now.Date.AddDays(-1).ToShortDateString, Act.Framework.Lookups.ValueEnum.LeftValue))

                                        ElseIf (cData = "FUTURE") Then
                                            cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 0, 0, actField, Act.Framework.Lookups.OperatorEnum.GreaterThanOrEqualTo, Now.Date.AddDays(1).ToShortDateString, Act.Framework.Lookups.ValueEnum.LeftValue))

                                        Else

                                            ' A bare day count; for example, '4' run on the 10th
                                            ' gives LessThan the 6th.
                                            If IsNumeric(value1) Then

                                                [cDate] = Now.Date.AddDays(-Convert.ToInt32(value1))

                                                cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 0, 0, actField, Act.Framework.Lookups.OperatorEnum.LessThan, [cDate].ToShortDateString, Act.Framework.Lookups.ValueEnum.LeftValue))

                                            Else


                                                ' Remaining text becomes inclusive bounds from one
                                                ' date or a comma-separated pair; if any part fails
                                                ' IsDate, nothing is added.
                                                bSearchHour = True
                                                If value1.Contains(",") Then

                                                    value2 = value1.ToString.Substring(value1.ToString.IndexOf(",") + 1)
                                                    value1 = value1.ToString.Substring(0, value1.ToString.IndexOf(","))
                                                    bSearchHour = IsDate(value1) And IsDate(value2)

                                                Else
                                                    value2 = value1
                                                    bSearchHour = IsDate(value1)

                                                End If

                                                If bSearchHour = True Then

                                                    cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 1, 0, actField, Act.Framework.Lookups.OperatorEnum.GreaterThanOrEqualTo, value1, Act.Framework.Lookups.ValueEnum.LeftValue))
                                                    cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 0, 1, actField, Act.Framework.Lookups.OperatorEnum.LessThanOrEqualTo, value2, Act.Framework.Lookups.ValueEnum.LeftValue))

                                                End If
                                            End If

                                        End If

                                    End If

                                ' Time columns compare value1 unchanged with LessThan.
                                Case DataTypeEnum.Time

                                    cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 0, 0, actField, Act.Framework.Lookups.OperatorEnum.LessThan, value1))

                            End Select

                        End If
                    End If


                ' Case 5, less or equal. A value that passes IsDate gives an inclusive bound at
                ' its short date. Other text must be an integer number of days back; for example,
                ' '3' run on the 10th gives on or before the 7th. Non-integer text such as TODAY
                ' throws, and the method returns False.
                Case 5    '5.IsLess Then or equal

                    If (value1 IsNot Nothing) = True Then
                        If (value1 <> String.Empty) Then

                            Select Case actField.Column.DataType.DataTypeEnum

                                Case DataTypeEnum.DateTime, DataTypeEnum.Date, DataTypeEnum.Int32, DataTypeEnum.Double, DataTypeEnum.Decimal

                                    If (IsDate(value1) = True) Then
                                        cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 0, 0, actField, Act.Framework.Lookups.OperatorEnum.LessThanOrEqualTo, Date.Parse(value1.ToString).ToShortDateString, Act.Framework.Lookups.ValueEnum.LeftValue))

                                    Else
                                        cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 0, 0, actField, Act.Framework.Lookups.OperatorEnum.LessThanOrEqualTo, Now.Date.AddDays(-Convert.ToInt32(value1)).ToShortDateString, Act.Framework.Lookups.ValueEnum.LeftValue))

                                    End If

                                Case DataTypeEnum.Time

                                    cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 0, 0, actField, Act.Framework.Lookups.OperatorEnum.LessThanOrEqual, value1, Act.Framework.Lookups.ValueEnum.LeftValue))

                            End Select

                        End If
                    End If

                Case 7


                    Dim sStartswith As String
                    sStartswith = ""

                    If (value1 IsNot Nothing) = True And (value2 IsNot Nothing) = True Then

                        If (value1 <> String.Empty) And (value2 <> String.Empty) Then

                        End If
                    End If
                ' Case 9 compares the raw text for every data type, without keyword or date
                ' handling.
                Case 9      '9.Is not equal to

                    If (value1 IsNot Nothing) = True Then
                        If (value1 <> String.Empty) Then
                            cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 0, 0, actField, Act.Framework.Lookups.OperatorEnum.NotEqual, value1, Act.Framework.Lookups.ValueEnum.LeftValue))
                        End If
                    End If

                ' Case 1 builds a per-type equality without any of the keyword shorthand.
                Case 1

                    If (value1 IsNot Nothing) = True Then
                        If (value1 <> String.Empty) Then

                            Select Case actField.Column.DataType.DataTypeEnum
                                ' DateTime pairs a GreaterOrLessThan on value1 with an Or-joined
                                ' upper bound one day after it. value1 must parse as a date;
                                ' otherwise Date.Parse throws and the method returns False.
                                Case DataTypeEnum.DateTime
                                    cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 1, 0, actField, Act.Framework.Lookups.OperatorEnum.GreaterOrLessThan, value1))
                                    cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.Or, 0, 1, actField, Act.Framework.Lookups.OperatorEnum.LessThanOrEqualTo, Date.Parse(value1.ToString).AddDays(1).ToShortDateString))

                                Case DataTypeEnum.Boolean
                                    ' Booleans use the IsTrue and IsFalse operators, not the
                                    ' numeric codes used by Equal. Any text other than 'true'
                                    ' selects IsFalse.
                                    If value1.ToString.ToUpper = "TRUE" Then
                                        cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 0, 0, actField, Act.Framework.Lookups.OperatorEnum.IsTrue, Act.Framework.Lookups.ValueEnum.RightValue, Act.Framework.Lookups.ValueEnum.LeftValue))
                                    Else
                                        cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 0, 0, actField, Act.Framework.Lookups.OperatorEnum.IsFalse, Act.Framework.Lookups.ValueEnum.RightValue, Act.Framework.Lookups.ValueEnum.LeftValue))
                                    End If

                                ' Other types compare the typed text with Equal.
                                Case Else
                                    cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 0, 0, actField, Act.Framework.Lookups.OperatorEnum.Equal, value1, Act.Framework.Lookups.ValueEnum.LeftValue))

                            End Select

                        End If
                    End If

                Case 17

                    Dim sLeapYear As String

                    sLeapYear = ""
                    If (value1 IsNot Nothing) = True Then
                        If (value1 <> String.Empty) Then
                        End If
                    End If

                ' Case 15 takes no typed value and adds a single NextQuarter criterion.
                Case 15        ' 15.NextQuarter

                    cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 0, 0, actField, Act.Framework.Lookups.OperatorEnum.NextQuarter, Act.Framework.Lookups.ValueEnum.LeftValue, Act.Framework.Lookups.ValueEnum.LeftValue))

                Case 13        ' 13.Next Quarter

                    cListLookupCriteria.Add(New Criteria(Act.Framework.Lookups.LogicalOperator.And, 0, 0, actField, Act.Framework.Lookups.OperatorEnum.NextQuarter, Act.Framework.Lookups.ValueEnum.LeftValue, Act.Framework.Lookups.ValueEnum.LeftValue))


                ' Operator values with no case are logged but not thrown, so the method still
                ' returns True and the list is left unchanged.
                Case Else

                    Dim sConditionOperator As String = String.Empty

                    ' The name lookup is wrapped so that building the log message cannot raise and
                    ' skip the log entry; on failure the message just shows an empty name.
                    Try
                        sConditionOperator = ConditionOperator.ToString
                    Catch ex As Exception

                    End Try

                    Dim exError As New Exception("AddCriteriaToArray- Unknown ConditionOperator = " & sConditionOperator)

                    LogError.Write(exError, "FilterCriteriaACT")


            End Select

            ' Reached by every case that did not throw, whether or not it added criteria.
            Return True

        Catch ex As Exception
            ' Exit Function leaves the Boolean result at its default, False, which is the only
            ' failure signal the caller gets; the exception is not rethrown.
            LogError.Write(ex, "FilterCriteriaACT")
            Exit Function
        End Try

    End Function

End Class
