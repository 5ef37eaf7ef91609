' Turns the text typed into a Janus GridEX filter row into a filter condition on the grid's root
' table, and writes that text back in a normalized form. ApplyFilter works in three passes over
' shared local state. First it parses each visible, non-empty filter cell's comma list into rows
' of a local DataTable, each holding a column key, a numeric operator code, one or two values, an
' AND/OR marker and the column's edit type. Then it turns each staged row into a
' GridEXFilterCondition: items of one cell are joined with OR inside a sub-group, and columns are
' joined with AND, while the rebuilt text is set back into the filter row. Finally it assigns the
' combined condition to the root table or, when nothing was parsed, restores a help text; each
' pass logs its own failures and lets later passes run on what was gathered, but a bad date shows
' a message and leaves the method.
Imports Gallanex.Common.Utilities
Imports Janus.Windows.GridEX


Partial Public Class GridExFunctions

    ''' <summary>
    ''' Reads mGrid.FilterRow and mGrid.RootTable, so both must exist. Each staged row is matched
    ''' back to a root-table column by the filter cell's column key, so the filter row's columns
    ''' must share keys with the root table.
    ''' </summary>
    Public Shared Sub ApplyFilter(ByRef mGrid As Janus.Windows.GridEX.GridEX)
        'Purpose:   filters grid
        Dim filterRows As New DataTable
        Dim colFieldname As New DataColumn
        Dim colOperator As New DataColumn
        Dim colFieldvalue As New DataColumn
        Dim colFieldvalue2 As New DataColumn
        Dim colOperatorCondition As New DataColumn
        Dim coleditType As New DataColumn

        colFieldname.ColumnName = "fieldname"
        colOperator.ColumnName = "operator"
        colFieldvalue.ColumnName = "fieldvalue"
        colFieldvalue2.ColumnName = "fieldvalue2"
        colOperatorCondition.ColumnName = "operatorCondition"
        coleditType.ColumnName = "EditType"

        filterRows.Columns.Add(colFieldname)
        filterRows.Columns.Add(colOperator)
        filterRows.Columns.Add(colFieldvalue)
        filterRows.Columns.Add(colFieldvalue2)
        filterRows.Columns.Add(colOperatorCondition)
        filterRows.Columns.Add(coleditType)

        ' Called before FilterRow is read, so that text still being typed into a filter cell is
        ' committed and seen through cell.Text.
        mGrid.UpdateData()

        'Get values from Filterline and create filter condition
        Try
            Dim cell As GridEXCell
            Dim mRow As DataRow
            Dim frowRC As GridEXRow
            ' Start with the filter row.
            frowRC = mGrid.FilterRow
            For Each cell In frowRC.Cells
                ' Hidden columns add no condition even when their filter cell holds text.
                If cell.Column.Visible Then
                    ' A string comparison against "" that passes for any non-empty text.
                    If cell.Text > "" Then
                        ' Splits the cell on commas, with Chr(34) passed as the third argument.
                        ' Each resulting item is read through its section member and becomes one
                        ' staging row, so "a,b" gives two rows for the same column.
                        Dim strLine As Collection = Gallanex.Common.Utilities.Strings.SplitDelimitedLine(cell.Text, ",", Chr(34))
                        For Each token In strLine
                            mRow = filterRows.NewRow
                            mRow.Item("fieldname") = cell.Column.Key.ToString.Trim
                            mRow.Item("fieldvalue") = String.Empty
                            mRow.Item("fieldvalue2") = String.Empty
                            mRow.Item("EditType") = cell.Column.EditType.ToString
                            ' Prefix tests run in this order, so longer prefixes must stay ahead
                            ' of their one-character forms. For example ">=10" fails the "=" test
                            ' because its "=" is at index 1, then matches ">=" and stores code 4
                            ' with "10"; "<>" and "<=" are tested before "<" in the same way. "="
                            ' is tested first, so "=abc*" means equality on "abc*".
                            If token.section.ToString.IndexOf("=") = 0 Then
                                mRow.Item("operator") = "0"
                                mRow.Item("fieldvalue") = token.section.ToString.Trim.Substring(1)
                            ElseIf token.section.ToString.IndexOf("$") = 0 Then    'HAS TEXT
                                mRow.Item("operator") = "8"
                                mRow.Item("fieldvalue") = token.section.ToString.Trim.Substring(1)
                            ElseIf token.section.ToString.IndexOf("!$") = 0 Then    'DOESNT HAS TEXT
                                mRow.Item("operator") = "9"
                                mRow.Item("fieldvalue") = token.section.ToString.Trim.Substring(2)
                            ElseIf token.section.ToString.IndexOf(">=") = 0 Then
                                mRow.Item("operator") = "4"
                                mRow.Item("fieldvalue") = token.section.ToString.Trim.Substring(2)
                            ElseIf token.section.ToString.IndexOf("<=") = 0 Then
                                mRow.Item("operator") = "5"
                                mRow.Item("fieldvalue") = token.section.ToString.Trim.Substring(2)
                            ElseIf token.section.ToString.IndexOf("<>") = 0 Then
                                mRow.Item("operator") = "1"
                                mRow.Item("fieldvalue") = token.section.ToString.Trim.Substring(2)
                            ElseIf token.section.ToString.IndexOf(">") = 0 Then
                                mRow.Item("operator") = "2"
                                mRow.Item("fieldvalue") = token.section.ToString.Trim.Substring(1)
                            ElseIf token.section.ToString.IndexOf("<") = 0 Then
                                mRow.Item("operator") = "3"
                                mRow.Item("fieldvalue") = token.section.ToString.Trim.Substring(1)
                            ElseIf token.section.Substring(token.section.Length - 1) = "*" Then
                                mRow.Item("operator") = "10"
                                mRow.Item("fieldvalue") = token.section.Substring(0, token.section.Length - 1)
                            ElseIf token.section.ToString.IndexOf("(") = 0 And token.section.ToString.IndexOf(")") <> -1 And token.section.ToString.IndexOf("-") <> -1 Then
                                mRow.Item("operator") = "6"
                                mRow.Item("fieldvalue") = token.section.ToString.Trim.Substring(1, token.section.ToString.Trim.Substring(1).IndexOf("-"))
                                mRow.Item("fieldvalue2") = token.section.ToString.Trim.Substring(token.section.ToString.Trim.IndexOf("-") + 1, token.section.ToString.Trim.Substring(token.section.ToString.Trim.IndexOf("-") + 1).Length - 1)
                            ElseIf token.section.ToString.IndexOf("!(") = 0 And token.section.ToString.IndexOf(")") <> -1 And token.section.ToString.IndexOf("-") <> -1 Then
                                mRow.Item("operator") = "7"
                                mRow.Item("fieldvalue") = token.section.ToString.Trim.Substring(2, token.section.ToString.Trim.Substring(2).IndexOf("-"))
                                mRow.Item("fieldvalue2") = token.section.ToString.Trim.Substring(token.section.ToString.Trim.IndexOf("-") + 1, token.section.ToString.Trim.Substring(token.section.ToString.Trim.IndexOf("-") + 1).Length - 1)
                                'check for word Null (being Null)
                            ElseIf token.section.ToString.Trim.ToUpper = "NULL" Or token.section.ToString.Trim.ToUpper = "!NULL" Or token.section.ToString.Trim.ToUpper = "NOTNULL" Then
                                If token.section.ToString.Trim.ToUpper <> "NULL" Then
                                    mRow.Item("operator") = "13"    ' MEANS NOT NULL
                                    mRow.Item("fieldvalue") = token.section.ToString.Trim
                                Else
                                    mRow.Item("operator") = "12"
                                    mRow.Item("fieldvalue") = token.section.ToString.Trim
                                End If
                                'check for word Empty
                            ElseIf token.section.ToString.Trim.ToUpper = "EMPTY" Or token.section.ToString.Trim.ToUpper = "!EMPTY" Then
                                If token.section.ToString.ToUpper.IndexOf("!EMPTY") <> -1 Then
                                    mRow.Item("operator") = "15"
                                    mRow.Item("fieldvalue") = token.section.ToString.Trim
                                Else
                                    mRow.Item("operator") = "14"
                                    mRow.Item("fieldvalue") = token.section.ToString.Trim
                                End If
                            ElseIf token.section.ToString.IndexOf("!") = 0 Then
                                mRow.Item("operator") = "9"
                                mRow.Item("fieldvalue") = token.section.ToString.Trim.Substring(1)
                            Else
                                ' An item with no prefix or keyword becomes equality (code 0) on
                                ' check-box columns and code 8 on all others. For example "abc" in
                                ' a text column is stored as code 8 "abc" and later written back
                                ' as "$abc".
                                Select Case cell.Column.EditType
                                    Case Janus.Windows.GridEX.EditType.CheckBox
                                        mRow.Item("operator") = "0"
                                        mRow.Item("fieldvalue") = token.section.ToString.Trim
                                    Case Else
                                        mRow.Item("operator") = "8"
                                        mRow.Item("fieldvalue") = token.section.ToString.Trim
                                End Select
                            End If

                            ' All items of one cell get the same marker: AND when the cell held a
                            ' single item, OR when it held several. The second pass uses this
                            ' marker to decide whether to build a sub-group for the column.
                            If strLine.Count = 1 Then
                                mRow.Item("operatorCondition") = "AND"
                            Else
                                mRow.Item("operatorCondition") = "OR"
                            End If

                            filterRows.Rows.Add(mRow)
                        Next
                    End If
                End If
            Next
        Catch ex As Exception
            ' A failure here is logged, and the rows already staged are still used below.
            LogError.Write(ex, "Apply_filter:Gather")
        End Try

        ' Called only after all filter text has been copied into the local filterRows table, so
        ' whatever it changes on the grid cannot alter the staged items.
        Gallanex.Common.GridEx.GridExFunctions.RemoveFilters(mGrid)

        'apply filter
        Dim groupCondition As New Janus.Windows.GridEX.GridEXFilterCondition
        ' cond accumulates the rebuilt filter-row text for the current column. lastFieldName
        ' detects when the staged rows move on to the next column, which works because each cell's
        ' rows were added one after another.
        Dim cond As String = String.Empty
        Dim lastFieldName As String = String.Empty
        ' Stays Nothing until the first OR row of a column; every later OR row of that column is
        ' added to the same group.
        Dim orGroup As Janus.Windows.GridEX.GridEXFilterCondition = Nothing
        Try
            cond = String.Empty
            For Each row As DataRow In filterRows.Rows
                If lastFieldName <> row.Item("fieldname") Then
                    ' Cleared at each new column, so text from the previous column is never
                    ' carried into this one.
                    cond = String.Empty
                    lastFieldName = CType(row.Item("fieldname"), String)
                    ' The values of one column's comma list are grouped, and the group is joined
                    ' with AND.
                    If row.Item("operatorCondition") = "OR" Then
                        orGroup = New Janus.Windows.GridEX.GridEXFilterCondition
                        groupCondition.AddCondition(Janus.Windows.GridEX.LogicalOperator.And, orGroup)
                    End If
                End If
                ' Keeps the text built from this column's earlier items, for the join after the
                ' Select below.
                Dim prevCond As String = cond

                Dim column As New GridEXColumn
                Dim op As Janus.Windows.GridEX.ConditionOperator = Nothing
                Dim filterCondition_v2 As New GridEXFilterCondition
                ' The stored code is cast straight to ConditionOperator by its integer value, so
                ' the codes chosen in the first pass must be that enumeration's values for the
                ' intended comparison.
                op = CType(row.Item("operator"), Integer)
                ' Looks up the column by the filter cell's key, replacing the new GridEXColumn
                ' created above.
                column = mGrid.RootTable.Columns.Item(row.Item("fieldname"))

                ' Only the range codes 6 and 7 fill fieldvalue2, so only they build a two-value
                ' condition here.
                If row.Item("fieldvalue2") <> String.Empty Then
                    Select Case row.Item("EditType").ToString
                        Case "CalendarCombo"
                            Try
                                ' On a bad date the message is shown and no filter is applied.
                                filterCondition_v2 = New GridEXFilterCondition(column, op, Date.Parse(row.Item("fieldvalue")), Date.Parse(row.Item("fieldvalue2")))
                            Catch ex As Exception
                                MessageBox.Show("Bad date format. Could not filter at this time. Please enter a different date.", "Gallanex.UI.Impact.v11", MessageBoxButtons.OK)
                                Exit Sub
                            End Try
                        Case Else
                            filterCondition_v2 = New GridEXFilterCondition(column, op, row.Item("fieldvalue"), row.Item("fieldvalue2"))
                    End Select
                Else
                    Select Case row.Item("EditType").ToString
                        Case "CalendarCombo"
                            Try
                                ' Keyword items such as EMPTY, !EMPTY, NULL or NOTNULL on a date
                                ' column skip date parsing and pass their word with their operator
                                ' code.
                                If Not row.Item("fieldvalue").ToString.ToUpper.IndexOf("EMPTY") = -1 Or Not row.Item("fieldvalue").ToString.ToUpper.IndexOf("NULL") = -1 Then
                                    filterCondition_v2 = New GridEXFilterCondition(column, op, row.Item("fieldvalue"))
                                Else
                                    ' A single date stands for the whole day. A date D gives D 00:00
                                    ' and D+1 minus one tick (100 ns), so times within that day still
                                    ' match; a typed comparison is applied against that day.
                                    Dim dateA As Date = Date.Parse(row.Item("fieldvalue"))
                                    Dim dateB As Date = dateA.AddDays(1).Subtract(New TimeSpan(1))
                                    ' For a date D, ">D" becomes later than the last tick of D,
                                    ' which means after the whole day. "<=D" runs up to that tick,
                                    ' "<D" means before D 00:00, ">=D" means from D 00:00, and
                                    ' "<>D" means outside the day. Code 0, code 8 and any other
                                    ' code fall to Between, so a plain date typed with no prefix
                                    ' (staged as code 8) still matches the whole day.
                                    Select Case row.Item("operator").ToString
                                        Case "1"
                                            filterCondition_v2 = New GridEXFilterCondition(column, Janus.Windows.GridEX.ConditionOperator.NotBetween, dateA, dateB)
                                        Case "2"
                                            filterCondition_v2 = New GridEXFilterCondition(column, Janus.Windows.GridEX.ConditionOperator.GreaterThan, dateB)
                                        Case "5"
                                            filterCondition_v2 = New GridEXFilterCondition(column, Janus.Windows.GridEX.ConditionOperator.LessThanOrEqualTo, dateB)
                                        Case "3"
                                            filterCondition_v2 = New GridEXFilterCondition(column, Janus.Windows.GridEX.ConditionOperator.LessThan, dateA)
                                        Case "4"
                                            filterCondition_v2 = New GridEXFilterCondition(column, Janus.Windows.GridEX.ConditionOperator.GreaterThanOrEqualTo, dateA)
                                        Case Else
                                            filterCondition_v2 = New GridEXFilterCondition(column, Janus.Windows.GridEX.ConditionOperator.Between, dateA, dateB)
                                    End Select

                                End If
                            Catch ex As Exception
                                MessageBox.Show("Bad date format. Could not filter at this time. Please enter a different date.", "Gallanex.UI.Impact.v11", MessageBoxButtons.OK)
                                Exit Sub
                            End Try
                        Case "CheckBox"
                            ' Built first from a TRUE test, so a value not matched below, such as
                            ' "yes", filters on False. The Select then rebuilds the condition for
                            ' FALSE, TRUE, NULL and NOTNULL, passing Nothing for the two keywords
                            ' with their codes 12 and 13.
                            filterCondition_v2 = New GridEXFilterCondition(column, op, IIf(row.Item("fieldvalue").ToUpper = "TRUE", True, False))

                            Select Case row.Item("fieldvalue").ToString.ToUpper
                                Case "FALSE"
                                    cond = CType(False, String)
                                    filterCondition_v2 = New GridEXFilterCondition(column, op, False)
                                Case "TRUE"
                                    cond = CType(True, String)
                                    filterCondition_v2 = New GridEXFilterCondition(column, op, True)
                                Case "NULL"
                                    cond = Nothing
                                    filterCondition_v2 = New GridEXFilterCondition(column, op, Nothing)
                                Case "NOTNULL"
                                    cond = Nothing
                                    filterCondition_v2 = New GridEXFilterCondition(column, op, Nothing)
                            End Select
                        Case Else
                            filterCondition_v2 = New GridEXFilterCondition(column, op, row.Item("fieldvalue"))
                    End Select
                End If

                ' Items of a multi-item cell go into the column's sub-group, joined by OR; a
                ' single item goes straight into groupCondition with AND. orGroup is set for OR
                ' rows because the column's first row carries the same OR marker and created the
                ' group above.
                If row.Item("operatorCondition") = "OR" Then
                    orGroup.AddCondition(Janus.Windows.GridEX.LogicalOperator.Or, filterCondition_v2)
                Else
                    groupCondition.AddCondition(Janus.Windows.GridEX.LogicalOperator.And, filterCondition_v2)
                End If

                'filtering based on the row Item ("Operator") numeric code
                Select Case row.Item("operator").ToString
                    Case "0"
                        Select Case row.Item("EditType").ToString
                            Case "CheckBox"
                                If row.Item("fieldvalue").ToUpper = "FALSE" Then
                                    cond = CType(False, String)
                                Else
                                    cond = CType(True, String)
                                End If
                            Case Else
                                cond = CType("=" + row.Item("fieldvalue"), String)
                        End Select
                    Case "2"
                        cond = CType(">" + row.Item("fieldvalue"), String)
                    Case "3"
                        cond = CType("<" + row.Item("fieldvalue"), String)
                    Case "4"
                        cond = CType(">=" + row.Item("fieldvalue"), String)
                    Case "5"
                        cond = CType("<=" + row.Item("fieldvalue"), String)
                    Case "6"
                        cond = CType("(" + row.Item("fieldvalue") + "-" + row.Item("fieldvalue2") + ")", String)
                    Case "7"
                        cond = CType("!(" + row.Item("fieldvalue") + "-" + row.Item("fieldvalue2") + ")", String)
                    Case "1"
                        cond = CType("<>" + row.Item("fieldvalue"), String)
                    Case "8"
                        ' Codes 8 and 10 append to cond themselves. They are kept out of the join
                        ' after this Select: 8 by name, and 10 by being above 9.
                        If row.Item("operatorCondition") = "OR" AndAlso cond <> String.Empty Then
                            cond = CType(cond + ",$" + row.Item("fieldvalue"), String)
                        Else
                            cond = CType("$" + row.Item("fieldvalue"), String)
                        End If
                    Case "9"
                        cond = CType("!$" + row.Item("fieldvalue"), String)
                    Case "10"
                        If row.Item("operatorCondition") = "OR" AndAlso cond <> String.Empty Then
                            cond = CType(cond + "," + row.Item("fieldvalue") + "*", String)
                        Else
                            cond = CType(row.Item("fieldvalue") + "*", String)
                        End If
                    ' Codes 11 and up, such as the NULL and EMPTY keywords, write the stored word
                    ' and append it themselves within a comma list.
                    Case Else
                        If row.Item("operatorCondition") = "OR" Then
                            If cond = String.Empty Then
                                cond = row.Item("fieldvalue")
                            Else
                                cond = cond + "," + row.Item("fieldvalue")
                            End If
                        Else
                            cond = row.Item("fieldvalue")
                        End If
                End Select
                ' The codes above that write only their own value join it to the list's earlier
                ' values.
                If row.Item("operatorCondition") = "OR" AndAlso prevCond <> String.Empty AndAlso CInt(row.Item("operator")) <= 9 AndAlso CInt(row.Item("operator")) <> 8 Then
                    cond = prevCond + "," + cond
                End If
                ' The text is set on every pass, so after a column's last item the filter cell
                ' holds that column's full rebuilt list.
                mGrid.Row = -2
                mGrid.SetValue(row.Item("fieldname"), cond)

            Next
        Catch ex As Exception
            ' A failure here is logged, and the conditions added so far are still applied below.
            LogError.Write(ex, "Apply_filter:BuildCondition")
        End Try

        Try
            mGrid.BuiltInTexts.Item(Janus.Windows.GridEX.GridEXBuiltInText.FilterRowHelpText) = ""
            ' With no conditions, the help text is put back and the root table's filter condition
            ' is not assigned here. One or more conditions are applied together as a single AND
            ' group.
            Select Case groupCondition.Conditions.Count
                Case 0
                    mGrid.BuiltInTexts.Item(Janus.Windows.GridEX.GridEXBuiltInText.FilterRowHelpText) = "Enter lookup text on this line, then hit the 'Enter' key"
                Case 1
                    mGrid.RootTable.FilterCondition = groupCondition
                Case Else
                    mGrid.RootTable.FilterCondition = groupCondition
            End Select
        Catch ex As Exception
            LogError.Write(ex, "Apply_filter:ApplyCondition")
        End Try

    End Sub

End Class
