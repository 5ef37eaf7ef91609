' Turns the text typed into a Janus GridEX filter row into a filter condition on the grid's root
' table. ApplyFilter works in two passes that share a staging DataTable. The first pass splits
' each visible cell's text on commas and stores one row per value: the column key, a numeric
' operator code parsed from the value's prefix, the value or values, the column's edit type, and
' AND or OR. The second pass turns those rows into GridEXFilterCondition objects, grouping one
' column's comma-separated values under a single OR condition joined to the rest with AND, and
' writes a rebuilt form of each column's text back through SetValue. RemoveFilters runs between
' the passes, and the built condition is assigned only at the very end.
Imports Janus.Windows.GridEX
Imports Janus.Data
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities

Partial Public Class GridExFunctions


    '------------------------------------------------------------------------------------------------
    'filter functions

    Public Shared Sub ApplyFilter(ByRef mGrid As Janus.Windows.GridEX.GridEX)
        ' The table only carries data from the parsing pass to the building pass; its rows stay in
        ' cell order, so all values from one cell are adjacent, which the building pass relies on
        ' to detect the start of each column.
        Dim tempTable As New DataTable  'General-purpose data table for holding data
        Dim colname As New DataColumn 'Holds the column reference for the desired data column
        Dim oper As New DataColumn        'Holds the operator for the desired data column
        Dim fieldValue As New DataColumn  'Holds the field value for the desired data column
        Dim fieldValue2 As New DataColumn  'Holds the second field value for a between
        Dim operatorCondition As New DataColumn
        Dim editType As New DataColumn

        'setup a data table to hold the filter options

        'Define column names, types
        colname.ColumnName = "fieldname"
        oper.ColumnName = "operator"
        fieldValue.ColumnName = "fieldvalue"
        fieldValue2.ColumnName = "fieldvalue2"
        operatorCondition.ColumnName = "operatorCondition"
        ' No DataType is set, so every column takes the DataColumn default of String; operator
        ' codes are therefore stored as text such as "8" and compared as text later.
        editType.ColumnName = "EditType"

        'Add columns to the DataTable.
        tempTable.Columns.Add(colname)
        tempTable.Columns.Add(oper)
        tempTable.Columns.Add(fieldValue)
        tempTable.Columns.Add(fieldValue2)
        tempTable.Columns.Add(operatorCondition)
        tempTable.Columns.Add(editType)


        'iterate the filter row for column that have a value

        mGrid.UpdateData()


        ' An exception anywhere in parsing is logged and ends this pass early; the rows already
        ' staged are still built and applied below.
        Try

            With mGrid.FilterRow
                For Each col As GridEXCell In .Cells

                    'If this cell is visible on the grid and has entered text, start processing it
                    If col.Column.Visible Then

                        ' This is a string comparison: any non-empty text sorts after the empty
                        ' string, and Visual Basic compares Nothing as empty, so blank cells are
                        ' skipped.
                        If col.Text > "" Then

                            'Break the current text into seperate values
                            Dim theValues As Collection = SplitDelimitedLine(col.Text, ",", """")

                            ' Each comma-separated piece becomes its own row; section is
                            ' late-bound, so its section member is resolved at run time.
                            For Each section As Object In theValues
                                Dim theRow As DataRow = tempTable.NewRow

                                theRow.Item("fieldname") = col.Column.Key.ToString.Trim

                                'Set our some defaults
                                theRow.Item("fieldvalue") = String.Empty
                                theRow.Item("fieldvalue2") = String.Empty
                                ' The edit type is kept as text and later matched against names
                                ' such as CalendarCombo and CheckBox. The prefix tests below run
                                ' in order, so longer prefixes win only where they are tested
                                ' first: ">=5" matches ">=" (code 4, value "5") before ">" is
                                ' tried, and "!$" is tested before the bare "!" further down.
                                theRow.Item("EditType") = col.Column.EditType.ToString

                                'Add operator
                                If section.section.ToString.IndexOf("=") = 0 Then
                                    theRow.Item("operator") = "0"
                                    ' The value is everything after the prefix, e.g. "=abc" gives
                                    ' code 0 and value "abc".
                                    theRow.Item("fieldvalue") = section.section.ToString.Trim.Substring(1)
                                ElseIf section.section.ToString.IndexOf("$") = 0 Then
                                    theRow.Item("operator") = "8"
                                    theRow.Item("fieldvalue") = section.section.ToString.Trim.Substring(1)
                                ElseIf section.section.ToString.IndexOf("!$") = 0 Then
                                    theRow.Item("operator") = "9"
                                    theRow.Item("fieldvalue") = section.section.ToString.Trim.Substring(2)
                                ElseIf section.section.ToString.IndexOf(">=") = 0 Then
                                    theRow.Item("operator") = "4"
                                    theRow.Item("fieldvalue") = section.section.ToString.Trim.Substring(2)
                                ElseIf section.section.ToString.IndexOf("<=") = 0 Then
                                    theRow.Item("operator") = "5"
                                    theRow.Item("fieldvalue") = section.section.ToString.Trim.Substring(2)
                                ElseIf section.section.ToString.IndexOf("<>") = 0 Then
                                    theRow.Item("operator") = "1"
                                    theRow.Item("fieldvalue") = section.section.ToString.Trim.Substring(2)
                                ElseIf section.section.ToString.IndexOf(">") = 0 Then
                                    theRow.Item("operator") = "2"
                                    theRow.Item("fieldvalue") = section.section.ToString.Trim.Substring(1)
                                ElseIf section.section.ToString.IndexOf("<") = 0 Then
                                    theRow.Item("operator") = "3"
                                    theRow.Item("fieldvalue") = section.section.ToString.Trim.Substring(1)

                                    'Start wild card
                                ElseIf section.section.Substring(section.section.Length - 1) = "*" Then
                                    ' Only a trailing asterisk is recognized: "ab*" gives code 10
                                    ' with value "ab". This test comes before the bracketed range
                                    ' forms, so a range ending in "*" is read as a prefix match.
                                    theRow.Item("operator") = "10"
                                    theRow.Item("fieldvalue") = section.section.Substring(0, section.section.Length - 1)


                                ElseIf section.section.ToString.IndexOf("(") = 0 And section.section.ToString.IndexOf(")") <> -1 And section.section.ToString.IndexOf("-") <> -1 Then    'Between operator
                                    ' A range needs a leading "(" plus a ")" and a "-" anywhere;
                                    ' the first hyphen separates the two bounds.
                                    theRow.Item("operator") = "6"

                                    ' For "(10-20)", Substring(1) is "10-20" with its hyphen at 2,
                                    ' so the first bound is Substring(1, 2) = "10".
                                    theRow.Item("fieldvalue") = section.section.ToString.Trim.Substring(1, section.section.ToString.Trim.Substring(1).IndexOf("-"))
                                    ' For "(10-20)" the hyphen is at 3, Substring(4) is "20)" of
                                    ' length 3, and taking one less character drops the closing
                                    ' bracket: Substring(4, 2) = "20".
                                    theRow.Item("fieldvalue2") = section.section.ToString.Trim.Substring(section.section.ToString.Trim.IndexOf("-") + 1, section.section.ToString.Trim.Substring(section.section.ToString.Trim.IndexOf("-") + 1).Length - 1)


                                ElseIf section.section.ToString.IndexOf("!(") = 0 And section.section.ToString.IndexOf(")") <> -1 And section.section.ToString.IndexOf("-") <> -1 Then 'Not Between operator
                                    theRow.Item("operator") = "7"

                                    ' Same as the range above shifted by one: for "!(10-20)",
                                    ' Substring(2) is "10-20)" with its hyphen at 2, giving "10";
                                    ' the hyphen at 4 gives Substring(5, 2) = "20".
                                    theRow.Item("fieldvalue") = section.section.ToString.Trim.Substring(2, section.section.ToString.Trim.Substring(2).IndexOf("-"))
                                    theRow.Item("fieldvalue2") = section.section.ToString.Trim.Substring(section.section.ToString.Trim.IndexOf("-") + 1, section.section.ToString.Trim.Substring(section.section.ToString.Trim.IndexOf("-") + 1).Length - 1)

                                ElseIf section.section.ToString.Trim.ToUpper = "NULL" Or section.section.ToString.Trim.ToUpper = "!NULL" Or section.section.ToString.Trim.ToUpper = "NOTNULL" Then
                                    ' NULL maps to 12, while !NULL and NOTNULL both map to 13; the
                                    ' keyword itself is kept as the value, which the date branch
                                    ' below looks for.
                                    If section.section.ToString.Trim.ToUpper <> "NULL" Then
                                        theRow.Item("operator") = "13"

                                        theRow.Item("fieldvalue") = section.section.ToString.Trim
                                    Else
                                        theRow.Item("operator") = "12"

                                        theRow.Item("fieldvalue") = section.section.ToString.Trim
                                    End If

                                ElseIf section.section.ToString.Trim.ToUpper = "EMPTY" Or section.section.ToString.Trim.ToUpper = "!EMPTY" Then
                                    ' EMPTY maps to 14 and !EMPTY to 15, again keeping the keyword
                                    ' as the value.
                                    If section.section.ToString.ToUpper.IndexOf("!EMPTY") <> -1 Then
                                        theRow.Item("operator") = "15"

                                        theRow.Item("fieldvalue") = section.section.ToString.Trim
                                    Else
                                        theRow.Item("operator") = "14"

                                        theRow.Item("fieldvalue") = section.section.ToString.Trim
                                    End If

                                ElseIf section.section.ToString.IndexOf("!") = 0 Then
                                    ' A bare leading "!" is reached only after "!$", "!(", "!NULL"
                                    ' and "!EMPTY" have been tried, and it uses the same
                                    ' does-not-contain code 9 as "!$".
                                    theRow.Item("operator") = "9"
                                    theRow.Item("fieldvalue") = section.section.ToString.Trim.Substring(1)

                                Else
                                    ' Text without a recognized prefix means equal on shared
                                    ' drop-down columns and contains (8) for every other edit
                                    ' type; on a date column that 8 later becomes a whole-day
                                    ' range.
                                    Select Case col.Column.EditType
                                        Case EditType.SharedDropDown
                                            theRow.Item("operator") = "0"
                                            theRow.Item("fieldvalue") = section.section.ToString.Trim
                                        Case Else
                                            theRow.Item("operator") = "8"
                                            theRow.Item("fieldvalue") = section.section.ToString.Trim
                                    End Select

                                End If


                                ' A lone value goes straight into the top-level AND list; a cell
                                ' with several values marks all of its rows OR, so they are
                                ' collected into one group below.
                                If theValues.Count = 1 Then
                                    theRow.Item("operatorCondition") = "AND"
                                Else
                                    theRow.Item("operatorCondition") = "OR"

                                End If


                                tempTable.Rows.Add(theRow)

                            Next



                        End If
                    End If

                Next
            End With

        Catch ex As Exception
            LogError.Write(ex, "Apply_filter:Gather")
        End Try


        'Remove all previous filters
        RemoveFilters(mGrid)

        'Create a new grid filter condition
        Dim currFilter As New Janus.Windows.GridEX.GridEXFilterCondition

        Dim curValue As String = String.Empty
        Dim currcolname As String = String.Empty
        ' Holds the OR group of the column being processed; a new one is created whenever a column
        ' with OR rows begins.
        Dim orGroup As Janus.Windows.GridEX.GridEXFilterCondition = Nothing


        'Iterate the rows in the filter temp table
        'We need to build the filter, appending as we go
        Try

            curValue = String.Empty
            ' Because one cell's rows are adjacent, a change of fieldname marks the next column,
            ' so each OR group is created once per column and joined to the top level with AND.
            ' For example, "a,b" in one column and ">5" in another gives ($a OR $b) AND >5.
            For Each rowCheck As DataRow In tempTable.Rows

                'Are we on a new column?
                If currcolname <> rowCheck.Item("fieldname") Then
                    'We are on a new column, reset values
                    curValue = String.Empty
                    currcolname = CStr(rowCheck.Item("fieldname"))

                    'Alternatives for one column are grouped, and the group is joined with AND
                    If rowCheck.Item("operatorCondition") = "OR" Then
                        orGroup = New Janus.Windows.GridEX.GridEXFilterCondition
                        currFilter.AddCondition(LogicalOperator.And, orGroup)
                    End If

                End If
                ' Keeps the column's text built so far, used at the end of this loop to join list
                ' items.
                Dim prevValue As String = curValue


                'Declare temp variables used for loading and handling filters
                Dim tempCol As New GridEXColumn
                Dim tempOperator As ConditionOperator
                Dim tempCondition As New Janus.Windows.GridEX.GridEXFilterCondition

                ' The stored code text is converted through CInt into ConditionOperator, so the
                ' codes chosen while parsing must match that enumeration's numeric values.
                tempOperator = CInt(rowCheck.Item("operator"))
                tempCol = mGrid.RootTable.Columns.Item(rowCheck.Item("fieldname"))

                'From now on, we are dealing with two values (between and not between)
                If rowCheck.Item("fieldvalue2") <> String.Empty Then
                    ' Only the range forms fill fieldvalue2. On date columns both bounds must
                    ' parse; a failure shows a message and leaves the method, so the remaining
                    ' rows and the final assignment never run, although RemoveFilters has already
                    ' been called.
                    Select Case rowCheck.Item("EditType").ToString
                        Case "CalendarCombo"
                            Try
                                tempCondition = New Janus.Windows.GridEX.GridEXFilterCondition(tempCol, tempOperator, DateTime.Parse(CStr(rowCheck.Item("fieldvalue"))), DateTime.Parse(CStr(rowCheck.Item("fieldvalue2"))))
                            Catch ex As Exception
                                MessageBox.Show("Bad date format. Could not filter at this time. Please enter a different date.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK)
                                Exit Sub
                            End Try
                        Case Else
                            tempCondition = New Janus.Windows.GridEX.GridEXFilterCondition(tempCol, tempOperator, rowCheck.Item("fieldvalue"), rowCheck.Item("fieldvalue2"))
                    End Select

                Else    'Dealing with initial text
                    Select Case rowCheck.Item("EditType").ToString
                        Case "CalendarCombo"
                            Try
                                ' Date columns accept EMPTY and NULL with the parsed operator.
                                ' Any other text must parse as a date, or the message below is
                                ' shown.
                                If rowCheck.Item("fieldvalue").ToString.ToUpper.IndexOf("EMPTY") <> -1 Or rowCheck.Item("fieldvalue").ToString.ToUpper.IndexOf("NULL") <> -1 Then
                                    ' "!EMPTY" and "NOTNULL" also take this path, because IndexOf
                                    ' finds "EMPTY" and "NULL" inside them; each is used with its
                                    ' parsed code, 12 to 15.
                                    tempCondition = New Janus.Windows.GridEX.GridEXFilterCondition(tempCol, tempOperator, rowCheck.Item("fieldvalue"))
                                Else
                                    ' A single typed date matches that whole day. The range
                                    ' runs from midnight of that day to one tick before the
                                    ' next midnight. A comparison prefix is applied against
                                    ' that day.
                                    Dim dayStart As DateTime = DateTime.Parse(CStr(rowCheck.Item("fieldvalue")))
                                    ' A tick is the smallest TimeSpan unit, so dayEnd is
                                    ' 23:59:59.9999999 on the typed day.
                                    Dim dayEnd As DateTime = dayStart.AddDays(1).Subtract(New TimeSpan(1))
                                    ' "<>" excludes the whole day, ">" starts after its last tick,
                                    ' "<=" runs through it, "<" ends before its first tick, and
                                    ' ">=" starts at it. Equal, contains and any other code fall
                                    ' through to Between, so a plain typed date matches that day.
                                    Select Case rowCheck.Item("operator").ToString
                                        Case "1"
                                            tempCondition = New Janus.Windows.GridEX.GridEXFilterCondition(tempCol, ConditionOperator.NotBetween, dayStart, dayEnd)
                                        Case "2"
                                            tempCondition = New Janus.Windows.GridEX.GridEXFilterCondition(tempCol, ConditionOperator.GreaterThan, dayEnd)
                                        Case "5"
                                            tempCondition = New Janus.Windows.GridEX.GridEXFilterCondition(tempCol, ConditionOperator.LessThanOrEqualTo, dayEnd)
                                        Case "3"
                                            tempCondition = New Janus.Windows.GridEX.GridEXFilterCondition(tempCol, ConditionOperator.LessThan, dayStart)
                                        Case "4"
                                            tempCondition = New Janus.Windows.GridEX.GridEXFilterCondition(tempCol, ConditionOperator.GreaterThanOrEqualTo, dayStart)
                                        Case Else
                                            tempCondition = New Janus.Windows.GridEX.GridEXFilterCondition(tempCol, ConditionOperator.Between, dayStart, dayEnd)
                                    End Select
                                End If
                            Catch ex As Exception
                                MessageBox.Show("Bad date format. Could not filter at this time. Please enter a different date.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK)
                                Exit Sub
                            End Try
                        Case "CheckBox"
                            ' This first condition is a default: "TRUE" gives True and any other
                            ' text gives False. The Select below replaces it for the four listed
                            ' keywords.
                            tempCondition = New Janus.Windows.GridEX.GridEXFilterCondition(tempCol, tempOperator, IIf(rowCheck.Item("fieldvalue").ToUpper = "TRUE", True, False))

                            Select Case rowCheck.Item("fieldvalue").ToString.ToUpper
                                Case "FALSE"
                                    curValue = CStr(False)
                                    tempCondition = New Janus.Windows.GridEX.GridEXFilterCondition(tempCol, tempOperator, False)
                                Case "TRUE"
                                    curValue = CStr(True)
                                    tempCondition = New Janus.Windows.GridEX.GridEXFilterCondition(tempCol, tempOperator, True)
                                Case "NULL"
                                    curValue = Nothing
                                    tempCondition = New Janus.Windows.GridEX.GridEXFilterCondition(tempCol, tempOperator, Nothing)
                                Case "NOTNULL"
                                    curValue = Nothing
                                    tempCondition = New Janus.Windows.GridEX.GridEXFilterCondition(tempCol, tempOperator, Nothing)
                            End Select

                        Case Else
                            tempCondition = New Janus.Windows.GridEX.GridEXFilterCondition(tempCol, tempOperator, rowCheck.Item("fieldvalue"))

                    End Select

                End If

                'Add the condition to the condition builder
                If rowCheck.Item("operatorCondition") = "OR" Then
                    ' orGroup is set at this point, because the first row of every OR column
                    ' created it above.
                    orGroup.AddCondition(LogicalOperator.Or, tempCondition)
                Else
                    currFilter.AddCondition(LogicalOperator.And, tempCondition)
                End If


                'Put it all together
                Select Case rowCheck.Item("operator").ToString
                    ' Every branch assigns curValue, rebuilding the text in the same prefix syntax
                    ' the parser reads. For check boxes, an equal value is written as True or
                    ' False.
                    Case "0" 'Equal 
                        Select Case rowCheck.Item("EditType").ToString
                            Case "CheckBox"
                                If rowCheck.Item("fieldvalue").ToUpper = "FALSE" Then
                                    curValue = CStr(False)
                                Else
                                    curValue = CStr(True)
                                End If
                            Case Else
                                curValue = "=" + rowCheck.Item("fieldvalue")
                        End Select

                    Case "2" 'Greater than
                        curValue = ">" + rowCheck.Item("fieldvalue")
                    Case "3" 'Less than
                        curValue = "<" + rowCheck.Item("fieldvalue")
                    Case "4" 'Greater than or Equal To
                        curValue = ">=" + rowCheck.Item("fieldvalue")
                    Case "5" 'Less than or Equal to
                        curValue = "<=" + rowCheck.Item("fieldvalue")
                    Case "6" 'Between
                        curValue = "(" + rowCheck.Item("fieldvalue") + "-" + rowCheck.Item("fieldvalue2") + ")"
                    Case "7" 'Not between
                        curValue = "!(" + rowCheck.Item("fieldvalue") + "-" + rowCheck.Item("fieldvalue2") + ")"
                    Case "1" 'not equal
                        curValue = "<>" + rowCheck.Item("fieldvalue")
                    Case "8" 'Contains
                        ' Contains and begins-with join their own value to the column's earlier
                        ' text: "x,y" on a text column stages two code-8 rows and writes "$x",
                        ' then "$x,$y".
                        If rowCheck.Item("operatorCondition") = "OR" AndAlso curValue <> String.Empty Then
                            curValue = curValue + ",$" + rowCheck.Item("fieldvalue")
                        Else
                            curValue = "$" + rowCheck.Item("fieldvalue")
                        End If
                    Case "9" 'Does not contain
                        curValue = "!$" + rowCheck.Item("fieldvalue")
                    Case "10" 'Begins with
                        If rowCheck.Item("operatorCondition") = "OR" AndAlso curValue <> String.Empty Then
                            curValue = curValue + "," + rowCheck.Item("fieldvalue") + "*"
                        Else
                            curValue = rowCheck.Item("fieldvalue") + "*"
                        End If
                    Case Else
                        ' Codes beyond 10 (the null and empty keywords) write the keyword itself,
                        ' and in an OR list they add it to the earlier values.
                        If rowCheck.Item("operatorCondition") = "OR" Then
                            If curValue = String.Empty Then
                                curValue = rowCheck.Item("fieldvalue")
                            Else
                                curValue = curValue + "," + rowCheck.Item("fieldvalue")
                            End If
                        Else
                            curValue = rowCheck.Item("fieldvalue")
                        End If
                End Select
                ' The codes above that write only their own value join it to the list's earlier
                ' values.
                If rowCheck.Item("operatorCondition") = "OR" AndAlso prevValue <> String.Empty AndAlso CInt(rowCheck.Item("operator")) <= 9 AndAlso CInt(rowCheck.Item("operator")) <> 8 Then
                    ' For ">5,<2", the first row writes ">5"; the second row's "<2" is joined to
                    ' prevValue to give ">5,<2". Code 9 is joined here, while 8 and codes above 9
                    ' are excluded because their own branches already append.
                    curValue = prevValue + "," + curValue
                End If

                ' The current row is set before each SetValue, which writes curValue into the
                ' column named by fieldname; for an OR list the last write holds the whole joined
                ' text.
                mGrid.Row = -2

                mGrid.SetValue(rowCheck.Item("fieldname"), curValue)


            Next

        Catch ex As Exception
            ' A failure while building is logged; conditions added before it are still applied
            ' below.
            LogError.Write(ex, "Apply_filter:BuildCondition")
        End Try


        Try
            'Apply the condition to the filter
            Select Case currFilter.Conditions.Count
                ' Count covers top-level entries only, so a column's OR group counts once. With no
                ' conditions, only the prompt text is set and no FilterCondition is assigned; any
                ' positive count assigns the built condition.
                Case 0
                    mGrid.BuiltInTexts(GridEXBuiltInText.FilterRowInfoText) = "Enter lookup text on this line, then hit the 'Enter' key"


                Case 1
                    mGrid.RootTable.FilterCondition = currFilter
                Case Else
                    mGrid.RootTable.FilterCondition = currFilter
            End Select

        Catch ex As Exception
            LogError.Write(ex, "Apply_filter:ApplyCondition")

        End Try


    End Sub

    '------------------------------------------------------------------------------------------------


End Class
