' Turns the text typed into a Janus GridEX filter row into a GridEXFilterCondition on the grid's
' root table, and writes normalized text back into the filter cells. ApplyFilter makes two passes
' over a DataTable it builds itself. The first pass splits each visible cell's text on commas and
' reads each term's prefix into an operator code, a value and an optional second value. The second
' pass walks those rows in order, turns each one into a condition, and groups the terms of one
' column under an OR group. RemoveFilters runs between the passes, and each stage logs its own
' errors through LogError so the next stage still runs, except for a bad date, which shows a
' message and leaves the method.
Imports Janus.Windows.GridEX
Imports System.Windows.Forms
Imports Act.Framework
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.Files

Partial Public Class GridExFunctions


        ''' <summary>
        ''' The text in the grid's filter row is the input, and the result is the root table's
        ''' FilterCondition plus rewritten filter-row text; the grid is taken ByRef but is only used
        ''' through its members.
        ''' </summary>
        Public Shared Sub ApplyFilter(ByRef mGrid As Janus.Windows.GridEX.GridEX)
            'This bit of code gathers the lookup filters in the grid filter row
            'and passes this grid filter information to an Office filter like table
            'for parsing of the lookup text
            Dim fltr As DataTable
            Dim fltr_fieldname As DataColumn
            Dim fltr_operator As DataColumn
            Dim fltr_fieldValue As DataColumn
            Dim fltr_fieldValue2 As DataColumn
            Dim fltr_operatorCondition As DataColumn
            Dim fltr_field_edittype As DataColumn

            ' Holds one row per comma-separated term. Its columns are given no DataType, so every
            ' value is a string, and the operator is stored as the decimal text of a
            ' ConditionOperator value that the second pass casts back.
            fltr = New DataTable
            fltr_fieldname = New DataColumn
            fltr_operator = New DataColumn
            fltr_fieldValue = New DataColumn
            fltr_fieldValue2 = New DataColumn
            fltr_operatorCondition = New DataColumn
            fltr_field_edittype = New DataColumn

            fltr_fieldname.ColumnName = "fieldname"
            fltr_operator.ColumnName = "operator"
            fltr_fieldValue.ColumnName = "fieldvalue"
            fltr_fieldValue2.ColumnName = "fieldvalue2"
            fltr_operatorCondition.ColumnName = "operatorCondition"
            fltr_field_edittype.ColumnName = "EditType"

            fltr.Columns.Add(fltr_fieldname)
            fltr.Columns.Add(fltr_operator)
            fltr.Columns.Add(fltr_fieldValue)
            fltr.Columns.Add(fltr_fieldValue2)
            fltr.Columns.Add(fltr_operatorCondition)
            fltr.Columns.Add(fltr_field_edittype)

            ' Commits any pending edit in the grid, so the filter row's cell texts read below are
            ' current.
            mGrid.UpdateData()

            Dim mRow As DataRow
            Dim mLookupRow As GridEXRow
            Dim mLookupCell As GridEXCell
            Dim oEntry As Object
            Dim emailaddresses As Collection

            Try
                mLookupRow = mGrid.FilterRow
                For Each mLookupCell In mLookupRow.Cells
                    If mLookupCell.Column.Visible = True Then
                        ' Only visible cells that hold text produce rows, so hidden columns never
                        ' take part in the filter.
                        If mLookupCell.Text > "" Then
                            ' Splits the cell text using a comma delimiter and a double-quote
                            ' qualifier, so =a,b yields two entries. Each entry's text is then
                            ' read late-bound through its section member.
                            emailaddresses = Utilities.Strings.SplitDelimitedLine(mLookupCell.Text, ",", """")
                            For Each oEntry In emailaddresses
                                mRow = fltr.NewRow
                                mRow("fieldname") = mLookupCell.Column.Key.ToString.Trim
                                mRow("fieldvalue") = String.Empty
                                mRow("fieldvalue2") = String.Empty
                                mRow("EditType") = mLookupCell.Column.EditType.ToString

                                ' The prefix tests must stay in this order because some prefixes
                                ' start with the same characters as others. >= and <= are tested
                                ' before > and <, <> is tested before <, and the ! forms of NULL,
                                ' EMPTY and ( come before the bare ! test. !$ is reached after $
                                ' because a term starting with !$ has its $ at position 1, not 0.
                                If oEntry.section.ToString.IndexOf("=") = 0 Then
                                    'equals
                                    mRow("operator") = "0"
                                    mRow("fieldvalue") = oEntry.section.ToString.Trim.Substring(1)
                                ElseIf oEntry.section.ToString.IndexOf("$") = 0 Then
                                    'Like
                                    mRow("operator") = "8"
                                    mRow("fieldvalue") = oEntry.section.ToString.Trim.Substring(1)
                                ElseIf oEntry.section.ToString.IndexOf("!$") = 0 Then
                                    'Not Like
                                    mRow("operator") = "9"
                                    mRow("fieldvalue") = oEntry.section.ToString.Trim.Substring(2)
                                ElseIf oEntry.section.ToString.IndexOf(">=") = 0 Then
                                    'greater or equal
                                    mRow("operator") = "4"
                                    mRow("fieldvalue") = oEntry.section.ToString.Trim.Substring(2)
                                ElseIf oEntry.section.ToString.IndexOf("<=") = 0 Then
                                    'less or equal
                                    mRow("operator") = "5"
                                    mRow("fieldvalue") = oEntry.section.ToString.Trim.Substring(2)
                                ElseIf oEntry.section.ToString.IndexOf("<>") = 0 Then
                                    'not equal
                                    mRow("operator") = "1"
                                    mRow("fieldvalue") = oEntry.section.ToString.Trim.Substring(2)
                                ElseIf oEntry.section.ToString.IndexOf(">") = 0 Then
                                    'greater than
                                    mRow("operator") = "2"
                                    mRow("fieldvalue") = oEntry.section.ToString.Trim.Substring(1)
                                ElseIf oEntry.section.ToString.IndexOf("<") = 0 Then
                                    'less than
                                    mRow("operator") = "3"
                                    mRow("fieldvalue") = oEntry.section.ToString.Trim.Substring(1)
                                ElseIf oEntry.section.Substring(oEntry.section.Length - 1) = "*" Then
                                    'starts with
                                    mRow("operator") = "10"
                                    ' abc* becomes code 10 with value abc. This test runs before
                                    ' the between forms, so any term that gets this far and ends
                                    ' in * is read as starts-with.
                                    mRow("fieldvalue") = oEntry.section.Substring(0, oEntry.section.Length - 1)
                                ElseIf oEntry.section.ToString.IndexOf("(") = 0 And oEntry.section.ToString.IndexOf(")") <> -1 And oEntry.section.ToString.IndexOf("-") <> -1 Then
                                    'between
                                    mRow("operator") = "6"
                                    ' Worked example for (10-20): Substring(1) is 10-20), the
                                    ' hyphen is at index 2 of that text, so the first value is
                                    ' Substring(1, 2), which is 10.
                                    mRow("fieldvalue") = oEntry.section.ToString.Trim.Substring(1, oEntry.section.ToString.Trim.Substring(1).IndexOf("-"))
                                    ' For (10-20) the first hyphen in the trimmed text is at index
                                    ' 3. The text after it is 20), three characters, and dropping
                                    ' the closing parenthesis gives Substring(4, 2), which is 20.
                                    mRow("fieldvalue2") = oEntry.section.ToString.Trim.Substring(oEntry.section.ToString.Trim.IndexOf("-") + 1, oEntry.section.ToString.Trim.Substring(oEntry.section.ToString.Trim.IndexOf("-") + 1).Length - 1)
                                ElseIf oEntry.section.ToString.IndexOf("!(") = 0 And oEntry.section.ToString.IndexOf(")") <> -1 And oEntry.section.ToString.IndexOf("-") <> -1 Then
                                    'not between
                                    mRow("operator") = "7"
                                    ' For !(10-20) both offsets move by one for the extra !:
                                    ' Substring(2) is 10-20), so the first value is 10. The second
                                    ' value is again the text between the first hyphen and the
                                    ' last character, which is 20.
                                    mRow("fieldvalue") = oEntry.section.ToString.Trim.Substring(2, oEntry.section.ToString.Trim.Substring(2).IndexOf("-"))
                                    mRow("fieldvalue2") = oEntry.section.ToString.Trim.Substring(oEntry.section.ToString.Trim.IndexOf("-") + 1, oEntry.section.ToString.Trim.Substring(oEntry.section.ToString.Trim.IndexOf("-") + 1).Length - 1)
                                ElseIf oEntry.section.ToString.Trim.ToUpper = "NULL" Or oEntry.section.ToString.Trim.ToUpper = "!NULL" Or oEntry.section.ToString.Trim.ToUpper = "NOTNULL" Then
                                    'Null
                                    If oEntry.section.ToString.Trim.ToUpper <> "NULL" Then
                                        'Not Null
                                        mRow("operator") = "13"
                                        ' The whole trimmed term is kept as the value.
                                        mRow("fieldvalue") = oEntry.section.ToString.Trim
                                    Else
                                        ' NULL gives code 12, while !NULL and NOTNULL give code
                                        ' 13. The text itself stays as the value, and the second
                                        ' pass looks for it there so that it skips date parsing.
                                        mRow("operator") = "12"
                                        mRow("fieldvalue") = oEntry.section.ToString.Trim
                                    End If
                                ElseIf oEntry.section.ToString.Trim.ToUpper = "EMPTY" Or oEntry.section.ToString.Trim.ToUpper = "!EMPTY" Then
                                    'Empty
                                    If oEntry.section.ToString.ToUpper.IndexOf("!EMPTY") <> -1 Then
                                        'Not Empty
                                        mRow("operator") = "15"
                                        mRow("fieldvalue") = oEntry.section.ToString.Trim
                                    Else
                                        ' EMPTY gives code 14 and !EMPTY gives code 15, both
                                        ' keeping the term text as the value.
                                        mRow("operator") = "14"
                                        mRow("fieldvalue") = oEntry.section.ToString.Trim
                                    End If
                                ElseIf oEntry.section.ToString.IndexOf("!") = 0 Then
                                    'not like
                                    mRow("operator") = "9"
                                    ' A lone ! prefix lands here only after every ! form above has
                                    ' failed, so !abc becomes code 9 with value abc.
                                    mRow("fieldvalue") = oEntry.section.ToString.Trim.Substring(1)
                                Else
                                    ' A term with no recognized prefix becomes an equality test
                                    ' (code 0) on checkbox columns and code 8 on every other
                                    ' column.
                                    Select Case mLookupCell.Column.EditType
                                        Case EditType.CheckBox
                                            mRow("operator") = "0"
                                        Case Else
                                            mRow("operator") = "8"
                                    End Select
                                    mRow("fieldvalue") = oEntry.section.ToString.Trim
                                End If

                                ' The count is the number of terms in this one cell. A single term
                                ' is marked AND, and every term of a multi-term cell is marked OR;
                                ' the second pass uses this mark to decide grouping.
                                If emailaddresses.Count = 1 Then
                                    mRow("operatorCondition") = "AND"
                                Else
                                    mRow("operatorCondition") = "OR"
                                End If

                                fltr.Rows.Add(mRow)
                            Next
                        End If
                    End If
                Next
            Catch ex As Exception
                ' If this stage fails, the error is logged and the rows gathered so far still go
                ' on to the build pass.
                LogError.Write(ex, "Apply_filter:Gather")
            End Try
            ' Runs after the terms are gathered and before the new condition is assembled.
            RemoveFilters(mGrid)
            'this bit applies the filter condition
            Dim flt_Condition As GridEXFilterCondition
            ' The root condition. Single-term columns are added to it directly with And, and each
            ' multi-term column is added as one And member holding its own OR group.
            flt_Condition = New GridEXFilterCondition

            Dim fltrCompare As String = String.Empty
            Dim colFieldname As String = String.Empty
            ' The OR group for the column now being read. It is replaced only when the first row
            ' of a new column is marked OR.
            Dim orGroup As GridEXFilterCondition = Nothing

            Try
                fltrCompare = String.Empty
                Dim sEditType As String
                For Each mRow In fltr.Rows
                    ' One column's rows sit next to each other because the first pass added them
                    ' cell by cell, so a change of fieldname marks the start of a new column's
                    ' terms.
                    If colFieldname <> mRow("fieldname") Then
                        fltrCompare = String.Empty
                        colFieldname = mRow("fieldname")
                        ' The terms of one column's comma list are grouped, and the group is
                        ' joined with AND.
                        If mRow("operatorCondition") = "OR" Then
                            orGroup = New GridEXFilterCondition
                            flt_Condition.AddCondition(LogicalOperator.And, orGroup)
                        End If
                    End If
                    ' Keeps the text built so far for this column before this row overwrites
                    ' fltrCompare, so OR terms can be joined below.
                    Dim prevCompare As String = fltrCompare

                    Dim col As New GridEXColumn
                    Dim op As ConditionOperator
                    Dim cond As GridEXFilterCondition = New GridEXFilterCondition

                    'mRow is the entry to report... so now lets do something with it

                    'now add the condition back in again
                    op = CType(mRow("operator"), ConditionOperator)
                    ' The column is looked up by the key saved from the filter cell.
                    col = CType(mGrid.RootTable.Columns(mRow("fieldname")), GridEXColumn)

                    ' Only the between forms, codes 6 and 7, fill a second value, so this branch
                    ' handles those two codes.
                    If mRow("fieldvalue2") <> String.Empty Then
                        sEditType = mRow("EditType").ToString
                        If sEditType = "CalendarCombo" Then
                            Try
                                ' If parsing fails, the message is shown and no filter is applied.
                                cond = New GridEXFilterCondition(col, op, Date.Parse(mRow("fieldvalue")), Date.Parse(mRow("fieldvalue2")))
                            Catch ex As Exception
                                MessageBox.Show("Bad date format. Could not filter at this time. Please enter a different date.", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK)
                                Exit Sub
                            End Try
                        Else
                            ' Columns that are not dates pass both bounds as the strings that were
                            ' typed.
                            cond = New GridEXFilterCondition(col, op, mRow("fieldvalue"), mRow("fieldvalue2"))
                        End If
                    Else
                        'if we can discern the EditType is a date then we should set it up against the end of the particular date
                        sEditType = mRow("EditType").ToString
                        If sEditType = "CalendarCombo" Then
                            Try
                                ' The EMPTY and NULL texts are passed through as they are, because
                                ' they cannot be parsed as a date.
                                If mRow("fieldvalue").ToString.ToUpper.IndexOf("EMPTY") <> -1 Or mRow("fieldvalue").ToString.ToUpper.IndexOf("NULL") <> -1 Then
                                    cond = New GridEXFilterCondition(col, op, mRow("fieldvalue"))
                                Else
                                    ' A single date D stands for D 00:00 to D plus one day minus
                                    ' one tick (23:59:59.9999999), so every time on that day
                                    ' matches; a typed comparison is applied against that day.
                                    Dim dayStart As Date = Date.Parse(mRow("fieldvalue"))
                                    Dim dayEnd As Date = dayStart.AddDays(1).Subtract(New TimeSpan(1))
                                    ' The typed operator is mapped onto the day's range. <>
                                    ' becomes NotBetween the day, > means after dayEnd, <= means
                                    ' up to dayEnd, < means before dayStart and >= means from
                                    ' dayStart. Every other code, including = and the Like codes,
                                    ' becomes Between the day. So <=D includes all of D, and >D
                                    ' starts at the next day.
                                    Select Case mRow("operator").ToString
                                        Case "1"
                                            cond = New GridEXFilterCondition(col, ConditionOperator.NotBetween, dayStart, dayEnd)
                                        Case "2"
                                            cond = New GridEXFilterCondition(col, ConditionOperator.GreaterThan, dayEnd)
                                        Case "5"
                                            cond = New GridEXFilterCondition(col, ConditionOperator.LessThanOrEqualTo, dayEnd)
                                        Case "3"
                                            cond = New GridEXFilterCondition(col, ConditionOperator.LessThan, dayStart)
                                        Case "4"
                                            cond = New GridEXFilterCondition(col, ConditionOperator.GreaterThanOrEqualTo, dayStart)
                                        Case Else
                                            cond = New GridEXFilterCondition(col, ConditionOperator.Between, dayStart, dayEnd)
                                    End Select
                                End If
                            Catch ex As Exception
                                MessageBox.Show("Bad date format. Could not filter at this time. Please enter a different date.", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK)
                                Exit Sub
                            End Try
                        ElseIf sEditType = "CheckBox" Then
                            ' This condition is used for any text other than the four cases below;
                            ' yes, for example, keeps this condition, which compares against
                            ' False.
                            cond = New GridEXFilterCondition(col, op, IIf(mRow("fieldvalue").ToUpper = "TRUE", True, False))
                            Select Case mRow("fieldvalue").ToString.ToUpper
                                Case "FALSE"
                                    fltrCompare = CStr(False)
                                    cond = New GridEXFilterCondition(col, op, False)
                                Case "TRUE"
                                    fltrCompare = CStr(True)
                                    cond = New GridEXFilterCondition(col, op, True)
                                ' NULL and NOTNULL compare against Nothing, using their codes 12
                                ' and 13 from the first pass.
                                Case "NULL"
                                    fltrCompare = Nothing
                                    cond = New GridEXFilterCondition(col, op, Nothing)
                                Case "NOTNULL"
                                    fltrCompare = Nothing
                                    cond = New GridEXFilterCondition(col, op, Nothing)
                            End Select
                        Else
                            ' Every other column type compares against the value text as it was
                            ' typed.
                            cond = New GridEXFilterCondition(col, op, mRow("fieldvalue"))
                        End If
                    End If

                    ' OR-marked terms go into their column's group, so the terms of one column
                    ' combine with Or while columns combine with And. For example, a=x and b=1,2
                    ' gives x And (1 Or 2).
                    If mRow("operatorCondition") = "OR" Then
                        orGroup.AddCondition(LogicalOperator.Or, cond)
                    Else
                        flt_Condition.AddCondition(LogicalOperator.And, cond)
                    End If

                    ' Builds the text written back into the filter cell. Operators 12 to 15 fall to
                    ' Case Else, which writes the bare value. OR terms there are joined with commas,
                    ' so two such terms "a" and "b" give "a,b".
                    Select Case mRow("operator").ToString
                        ' On checkbox columns an equality term is written back as plain True or
                        ' False, with no = sign.
                        Case "0"
                            Select Case mRow("EditType").ToString
                                Case "CheckBox"
                                    If mRow("fieldvalue").ToUpper = "FALSE" Then
                                        fltrCompare = CStr(False)
                                    Else
                                        fltrCompare = CStr(True)
                                    End If
                                Case Else
                                    fltrCompare = CStr("=" + mRow("fieldvalue"))
                            End Select
                        Case "2"
                            fltrCompare = CStr(">" + mRow("fieldvalue"))
                        Case "3"
                            fltrCompare = CStr("<" + mRow("fieldvalue"))
                        Case "4"
                            fltrCompare = CStr(">=" + mRow("fieldvalue"))
                        Case "5"
                            fltrCompare = CStr("<=" + mRow("fieldvalue"))
                        Case "6"
                            fltrCompare = CStr("(" + mRow("fieldvalue") + "-" + mRow("fieldvalue2") + ")")
                        Case "7"
                            fltrCompare = CStr("!(" + mRow("fieldvalue") + "-" + mRow("fieldvalue2") + ")")
                        Case "1"
                            fltrCompare = CStr("<>" + mRow("fieldvalue"))
                        Case "8"
                            ' A $ term appends itself to the running text, which is why code 8 is
                            ' left out of the joining test below.
                            If mRow("operatorCondition") = "OR" AndAlso fltrCompare <> String.Empty Then
                                fltrCompare = CStr(fltrCompare + ",$" + mRow("fieldvalue"))
                            Else
                                fltrCompare = CStr("$" + mRow("fieldvalue"))
                            End If
                        Case "9"
                            fltrCompare = CStr("!$" + mRow("fieldvalue"))
                        Case "10"
                            ' A starts-with term also appends itself; its code, 10, is above 9, so
                            ' the later join skips it too.
                            If mRow("operatorCondition") = "OR" AndAlso fltrCompare <> String.Empty Then
                                fltrCompare = CStr(fltrCompare + "," + mRow("fieldvalue") + "*")
                            Else
                                fltrCompare = CStr(mRow("fieldvalue") + "*")
                            End If
                        Case Else
                            If mRow("operatorCondition") = "OR" Then
                                If fltrCompare = String.Empty Then
                                    fltrCompare = mRow("fieldvalue")
                                Else
                                    fltrCompare = CStr(fltrCompare + "," + mRow("fieldvalue"))
                                End If
                            Else
                                fltrCompare = CStr(mRow("fieldvalue"))
                            End If
                    End Select
                    ' The codes above that write only their own value join it to the list's
                    ' earlier values.
                    If mRow("operatorCondition") = "OR" AndAlso prevCompare <> String.Empty AndAlso CInt(mRow("operator")) <= 9 AndAlso CInt(mRow("operator")) <> 8 Then
                        ' Example for =a,>5: the first row leaves fltrCompare as =a. The second
                        ' row writes >5, finds prevCompare =a, and joins them into =a,>5.
                        fltrCompare = prevCompare + "," + fltrCompare
                    End If

                    ' The row position is set before SetValue on every term, so a column's cell
                    ' ends up holding the text of its last term, which for an OR list carries the
                    ' whole joined list.
                    mGrid.Row = -2
                    mGrid.SetValue(mRow("fieldname"), fltrCompare)
                Next
            Catch ex As Exception
                ' If this stage fails, the error is logged and the conditions added before the
                ' failure are still applied below.
                LogError.Write(ex, "Apply_filter:BuildCondition")
            End Try

            Try
                ' With no conditions, nothing is assigned and only the empty-list hint text is
                ' set. With one or more conditions, the built condition becomes the root table's
                ' filter.
                Select Case CType(flt_Condition.Conditions, Janus.Data.JanusCollectionBase).Count
                    Case 0
                        mGrid.BuiltInTexts(GridEXBuiltInText.EmptyList) = "Enter lookup text on this line, then hit the 'Enter' key"
                    Case 1
                        mGrid.RootTable.FilterCondition = flt_Condition
                    Case Else
                        mGrid.RootTable.FilterCondition = flt_Condition
                End Select
            Catch ex As Exception
                ' Errors while the condition is assigned are logged and not rethrown, so the grid
                ' keeps whatever state RemoveFilters left.
                LogError.Write(ex, "Apply_filter:ApplyCondition")
            End Try

        End Sub

End Class
