' Exports a Janus GridEX layout to Excel by styling one merged Excel range at a time: column-set
' headers, column headers, record cells, preview rows, group rows, group totals and grand totals.
' Each public routine merges the range it is given and passes the GridEX format styles for that
' element to ExtractExcelStyle. It then maps the Janus text alignment to an Excel alignment,
' mirrored when the grid is right-to-left, and writes the value and row height. Record and preview
' cells first get their conditional style from GetConditionFormatStyle, which walks the table's
' format conditions and keeps the last one that matched.
Imports Janus.Windows.GridEX
Imports GEN = Gallanex.Common.GridEx
Imports System.Web.HttpUtility
Imports Janus.Windows.GridEX.EditControls
Imports Act.Framework.ModuleManagement
Imports Gallanex.Common.Utilities
Imports Janus.Windows.UI.CommandBars
Imports Act.Framework.Generics.ModuleManagement
Imports Act.UI.Framework
Imports Gallanex.Common.Variables.Utilities
Imports Act.Framework.Generics.Functions
Imports Microsoft.Office.Interop.Excel

Partial Public Class GridExFunctions
#Region "Excel Export"
    ''' <summary>
    ''' Writes a column-set caption into the merged range, centred vertically and wrapped, with a
    ''' height scaled by the table's header line count.
    ''' </summary>
    Public Shared Sub GetColumnSetHeaderStyle(ByRef cs As GridEXColumnSet, ByRef xRange As Microsoft.Office.Interop.Excel.Range, Optional ByVal FirstColumnSet As Boolean = False)
        xRange.Merge()
        ' Styles are passed in the order grid header, table header, then the column set's own
        ' header style.
        ExtractExcelStyle(cs.Table.GridEX, xRange, False, cs.Table.GridEX.HeaderFormatStyle, cs.Table.HeaderFormatStyle, cs.HeaderStyle)

        'HANDLE ALIGNMENT
        Select Case cs.HeaderAlignment
            ' Center maps to centre; Near and Default map to left and Far to right, and these swap
            ' whenever the grid's RightToLeft is anything but No, so Far becomes left and Near or
            ' Default become right.
            Case Janus.Windows.GridEX.TextAlignment.Center
                xRange.HorizontalAlignment = XlHAlign.xlHAlignCenter
            Case Janus.Windows.GridEX.TextAlignment.Far
                xRange.HorizontalAlignment = IIf(cs.Table.GridEX.RightToLeft <> RightToLeft.No, XlHAlign.xlHAlignLeft, XlHAlign.xlHAlignRight)
            Case Janus.Windows.GridEX.TextAlignment.Near
                xRange.HorizontalAlignment = IIf(cs.Table.GridEX.RightToLeft <> RightToLeft.No, XlHAlign.xlHAlignRight, XlHAlign.xlHAlignLeft)
            Case Janus.Windows.GridEX.TextAlignment.Default
                xRange.HorizontalAlignment = IIf(cs.Table.GridEX.RightToLeft <> RightToLeft.No, XlHAlign.xlHAlignRight, XlHAlign.xlHAlignLeft)
        End Select

        xRange.VerticalAlignment = XlVAlign.xlVAlignCenter
        xRange.Value = cs.Caption
        xRange.WrapText = True
        ' A table RowHeight of -1 falls back to 15 per header line. For example, RowHeight -1 with
        ' HeaderLines 2 gives 30, and RowHeight 20 with HeaderLines 3 gives 60.
        xRange.RowHeight = IIf(cs.Table.RowHeight = -1, 15, cs.Table.RowHeight) * cs.Table.HeaderLines
    End Sub
    ''' <summary>
    ''' Writes a single column's caption and also sets the Excel column width from the GridEX column
    ''' width.
    ''' </summary>
    Public Shared Sub GetHeaderStyle(ByRef col As GridEXColumn, ByRef xRange As Microsoft.Office.Interop.Excel.Range, Optional ByVal FirstColumn As Boolean = False)

        'HANDLE MERGING CELLS FOR LOCKED COLUMNS
        xRange.Merge()
        ' Same style order as the column-set header, but the last style is the column's own header
        ' style.
        ExtractExcelStyle(col.GridEX, xRange, False, col.GridEX.HeaderFormatStyle, col.Table.HeaderFormatStyle, col.HeaderStyle)

        'HANDLE ALIGNMENT
        Select Case col.HeaderAlignment
            Case Janus.Windows.GridEX.TextAlignment.Center
                xRange.HorizontalAlignment = XlHAlign.xlHAlignCenter
            Case Janus.Windows.GridEX.TextAlignment.Far
                xRange.HorizontalAlignment = IIf(col.GridEX.RightToLeft <> RightToLeft.No, XlHAlign.xlHAlignLeft, XlHAlign.xlHAlignRight)
            Case Janus.Windows.GridEX.TextAlignment.Near
                xRange.HorizontalAlignment = IIf(col.GridEX.RightToLeft <> RightToLeft.No, XlHAlign.xlHAlignRight, XlHAlign.xlHAlignLeft)
            Case Janus.Windows.GridEX.TextAlignment.Default
                xRange.HorizontalAlignment = IIf(col.GridEX.RightToLeft <> RightToLeft.No, XlHAlign.xlHAlignRight, XlHAlign.xlHAlignLeft)
        End Select

        xRange.VerticalAlignment = XlVAlign.xlVAlignCenter
        xRange.Value = col.Caption
        xRange.WrapText = True
        ' Only the first column gets 20 extra per group before the division. For example, width
        ' 100 with 2 groups gives 140 / 7.4 ≈ 18.9 for the first column, while other columns give
        ' 100 / 7.4 ≈ 13.5.
        xRange.ColumnWidth = IIf(FirstColumn, col.Width + 20 * col.Table.Groups.Count, col.Width) / 7.4
        xRange.RowHeight = IIf(col.Table.RowHeight = -1, 15, col.Table.RowHeight) * col.Table.HeaderLines
    End Sub
    ''' <summary>
    ''' Writes one data cell, combining the row styles, the conditional style, the column cell style
    ''' and the cell's own style.
    ''' </summary>
    Public Shared Sub GetRecordStyle(ByRef cell As GridEXCell, ByRef xRange As Microsoft.Office.Interop.Excel.Range)

        'HANDLE MERGING CELLS FOR LOCKED COLUMNS
        xRange.Merge()
        ' The conditional style sits between the table row style and the column cell style in the
        ' list passed to ExtractExcelStyle.
        Dim xFormat As GridEXFormatStyle = ExtractExcelStyle(cell.Row.GridEX, xRange, True, cell.Row.GridEX.RowFormatStyle, cell.Row.Table.RowFormatStyle, GetConditionFormatStyle(cell), cell.Column.CellStyle, cell.FormatStyle)

        'APPLY TEXT ALIGNMENT
        Select Case cell.Column.TextAlignment
            Case Janus.Windows.GridEX.TextAlignment.Center
                xRange.HorizontalAlignment = XlHAlign.xlHAlignCenter
            Case Janus.Windows.GridEX.TextAlignment.Far
                xRange.HorizontalAlignment = IIf(cell.Column.GridEX.RightToLeft <> RightToLeft.No, XlHAlign.xlHAlignLeft, XlHAlign.xlHAlignRight)
            Case Janus.Windows.GridEX.TextAlignment.Near
                xRange.HorizontalAlignment = IIf(cell.Column.GridEX.RightToLeft <> RightToLeft.No, XlHAlign.xlHAlignRight, XlHAlign.xlHAlignLeft)
            Case Janus.Windows.GridEX.TextAlignment.Default
                xRange.HorizontalAlignment = IIf(cell.Column.GridEX.RightToLeft <> RightToLeft.No, XlHAlign.xlHAlignRight, XlHAlign.xlHAlignLeft)
        End Select
        xRange.VerticalAlignment = XlVAlign.xlVAlignCenter

        ' NVL is given an empty-string fallback, so a cell with no value is written as blank text.
        xRange.Value = NVL(cell.Value, "")
        ' A RowHeight of -1 leaves the Excel row height as it is; any other value is copied
        ' directly.
        If cell.Row.Table.RowHeight > -1 Then xRange.RowHeight = cell.Row.Table.RowHeight
        xRange.WrapText = cell.Column.WordWrap

        ' When the row shows a preview row in column layout, the record cell's bottom edge line is
        ' removed.
        If cell.Row.PreviewRowVisible And cell.Row.Table.CellLayoutMode = Janus.Windows.GridEX.CellLayoutMode.UseColumns Then
            xRange.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom).LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlLineStyleNone
        End If
    End Sub
    ''' <summary>
    ''' Writes the row's preview text across the merged range.
    ''' </summary>
    Public Shared Sub GetPreviewRowStyle(ByRef row As GridEXRow, ByRef xRange As Microsoft.Office.Interop.Excel.Range)
        'HANDLE MERGING CELLS FOR LOCKED COLUMNS
        xRange.Merge()
        ' The conditional style comes from the row's first cell with isPreviewRow set, so a row
        ' with no cells cannot be styled here. Unlike GetRecordStyle, the conditional style is
        ' listed before the grid and table preview styles.
        ExtractExcelStyle(row.GridEX, xRange, True, GetConditionFormatStyle(row.Cells(0), True), row.GridEX.PreviewRowFormatStyle, row.Table.PreviewRowFormatStyle)

        xRange.Value = row.PreviewRowText
        If row.Table.RowHeight > -1 Then xRange.RowHeight = row.Table.RowHeight
        ' Preview text is never wrapped, whatever the column settings.
        xRange.WrapText = False
    End Sub
    ''' <summary>
    ''' Writes a group row's caption. InnerText is supplied by the caller, not read from the group.
    ''' </summary>
    Public Shared Sub GetGroupStyle(ByRef grp As GridEXGroup, ByVal InnerText As String, ByRef xRange As Microsoft.Office.Interop.Excel.Range, Optional ByVal BorderBottom As Boolean = False, Optional ByVal BorderRight As Boolean = False)

        'HANDLE MERGING CELLS FOR LOCKED COLUMNS
        xRange.Merge()
        ' Uses the grid and table group-row styles, then the grouped column's own GroupRowStyle.
        Dim xFormat As GridEXFormatStyle = ExtractExcelStyle(grp.Table.GridEX, xRange, False, grp.Table.GridEX.GroupRowFormatStyle, grp.Table.GroupRowFormatStyle, grp.Column.GroupRowStyle)


        xRange.Value = InnerText
        If grp.Table.RowHeight > -1 Then xRange.RowHeight = grp.Table.RowHeight
        xRange.WrapText = False

        ' Setting BorderBottom or BorderRight to True clears that edge's line rather than drawing
        ' one.
        If BorderBottom Then
            xRange.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom).LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlLineStyleNone
        End If

        If BorderRight Then
            xRange.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeRight).LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlLineStyleNone
        End If
    End Sub
    ''' <summary>
    ''' Writes one cell of a group total row. The row must belong to a group, because the style is
    ''' read from cell.Row.Group.Column.
    ''' </summary>
    Public Shared Sub GetGroupTotalStyle(ByRef cell As GridEXCell, ByRef xRange As Microsoft.Office.Interop.Excel.Range, Optional ByVal NoData As Boolean = False, Optional ByVal BorderBottom As Boolean = False)

        'HANDLE MERGING CELLS FOR LOCKED COLUMNS
        xRange.Merge()
        Dim xFormat As GridEXFormatStyle = ExtractExcelStyle(cell.Row.GridEX, xRange, False, cell.Row.GridEX.GroupTotalRowFormatStyle, cell.Row.Table.GroupTotalRowFormatStyle, cell.Row.Group.Column.GroupRowStyle)

        'TEXT ALIGNMENT
        Select Case cell.Column.TextAlignment
            Case Janus.Windows.GridEX.TextAlignment.Center
                xRange.HorizontalAlignment = XlHAlign.xlHAlignCenter
            Case Janus.Windows.GridEX.TextAlignment.Far
                xRange.HorizontalAlignment = IIf(cell.Row.GridEX.RightToLeft <> RightToLeft.No, XlHAlign.xlHAlignLeft, XlHAlign.xlHAlignRight)
            Case Janus.Windows.GridEX.TextAlignment.Near
                xRange.HorizontalAlignment = IIf(cell.Row.GridEX.RightToLeft <> RightToLeft.No, XlHAlign.xlHAlignRight, XlHAlign.xlHAlignLeft)
            Case Janus.Windows.GridEX.TextAlignment.Default
                xRange.HorizontalAlignment = IIf(cell.Row.GridEX.RightToLeft <> RightToLeft.No, XlHAlign.xlHAlignRight, XlHAlign.xlHAlignLeft)
        End Select
        xRange.VerticalAlignment = XlVAlign.xlVAlignCenter

        ' With NoData True, the cell is styled and aligned but left empty.
        xRange.Value = IIf(NoData, "", NVL(cell.Value, ""))
        If cell.Row.Table.RowHeight > -1 Then xRange.RowHeight = cell.Row.Table.RowHeight
        xRange.WrapText = cell.Column.WordWrap

        'BORDERS
        xRange.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeRight).LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlLineStyleNone
        ' The right edge line is always cleared above; the bottom edge is cleared only when
        ' BorderBottom is True.
        If BorderBottom Then
            xRange.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom).LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlLineStyleNone
        End If
    End Sub
    ''' <summary>
    ''' Writes one grand-total cell using only the grid and table total-row styles, with no
    ''' conditional or column style.
    ''' </summary>
    Public Shared Sub GetTotalStyle(ByRef cell As GridEXCell, ByRef xRange As Microsoft.Office.Interop.Excel.Range, Optional ByVal FirstColumn As Boolean = False)

        'HANDLE MERGING CELLS FOR LOCKED COLUMNS
        xRange.Merge()
        ExtractExcelStyle(cell.Row.GridEX, xRange, True, cell.Row.GridEX.TotalRowFormatStyle, cell.Row.Table.TotalRowFormatStyle)

        'TEXT ALIGNMENT
        Select Case cell.Column.TextAlignment
            Case Janus.Windows.GridEX.TextAlignment.Center
                xRange.HorizontalAlignment = XlHAlign.xlHAlignCenter
            Case Janus.Windows.GridEX.TextAlignment.Far
                xRange.HorizontalAlignment = IIf(cell.Row.GridEX.RightToLeft <> RightToLeft.No, XlHAlign.xlHAlignLeft, XlHAlign.xlHAlignRight)
            Case Janus.Windows.GridEX.TextAlignment.Near
                xRange.HorizontalAlignment = IIf(cell.Row.GridEX.RightToLeft <> RightToLeft.No, XlHAlign.xlHAlignRight, XlHAlign.xlHAlignLeft)
            Case Janus.Windows.GridEX.TextAlignment.Default
                xRange.HorizontalAlignment = IIf(cell.Row.GridEX.RightToLeft <> RightToLeft.No, XlHAlign.xlHAlignRight, XlHAlign.xlHAlignLeft)
        End Select

        xRange.VerticalAlignment = XlVAlign.xlVAlignCenter
        If FirstColumn Then xRange.Merge()
        xRange.Value = NVL(cell.Value, "")
        If cell.Row.Table.RowHeight > -1 Then xRange.RowHeight = cell.Row.Table.RowHeight
        xRange.WrapText = cell.Column.WordWrap
    End Sub

    ''' <summary>
    ''' Finds the conditional format style for a cell by testing each format condition of the table
    ''' in order.
    ''' </summary>
    Private Shared Function GetConditionFormatStyle(ByRef cell As GridEXCell, Optional ByVal isPreviewRow As Boolean = False) As GridEXFormatStyle
        ' iFormat starts as a new empty style and is returned unchanged when nothing matches.
        ' ItemStarted becomes True once a condition aimed at this cell's column has matched.
        Dim iFormat As New GridEXFormatStyle, ItemStarted As Boolean = False
        For Each CF As GridEXFormatCondition In cell.Row.Table.FormatConditions
            Dim ApplyFormat As Boolean = False
            Dim ColumnCell As GridEXCell
            ' For preview rows, the loop stops at the first condition that has a target column, so
            ' only whole-row conditions listed before it can apply.
            If Not IsNothing(CF.TargetColumn) And isPreviewRow Then Exit For
            ' Conditions aimed at a different column are skipped.
            If Not IsNothing(CF.TargetColumn) AndAlso Not cell.Column Is CF.TargetColumn Then Continue For
            ' ApplyFormat True means the condition is not evaluated. After a column-targeted
            ' match, later whole-row conditions are skipped unless the stored style is Nothing,
            ' while later conditions for the same column are still tested and can replace it.
            If ItemStarted And Not IsNothing(CF.TargetColumn) Then
                ApplyFormat = False
            ElseIf ItemStarted And IsNothing(CF.TargetColumn) Then
                If Not iFormat Is Nothing Then
                    ApplyFormat = True
                Else
                    ApplyFormat = False
                End If
            ElseIf Not ItemStarted Then
                ApplyFormat = False
            End If

            Dim FormatEvaluated As Boolean = False
            If Not ApplyFormat Then
                ' The tested value comes from the condition's own column, which can differ from
                ' the column of the cell being styled.
                ColumnCell = cell.Row.Cells(CF.Column.Key)
                If IsNothing(ColumnCell.Value) Or IsDBNull(ColumnCell.Value) Then
                    ' For a null or DBNull value, IsNull and IsEmpty match, NotIsNull neither
                    ' matches nor skips, and every other operator moves on to the next condition.
                    If CF.ConditionOperator = ConditionOperator.IsNull Then
                        iFormat = CF.FormatStyle
                        FormatEvaluated = True
                    ElseIf CF.ConditionOperator = ConditionOperator.NotIsNull Then
                    ElseIf CF.ConditionOperator = ConditionOperator.IsEmpty Then
                        iFormat = CF.FormatStyle
                        FormatEvaluated = True
                    Else
                        Continue For
                    End If
                Else
                    ' Non-null values are compared through their text form. Operators not listed
                    ' here leave iFormat and FormatEvaluated untouched.
                    Select Case CF.ConditionOperator
                        Case ConditionOperator.BeginsWith
                            ' StartsWith is case-sensitive, unlike Contains, EndsWith and Equal
                            ' below.
                            If Not CStr(ColumnCell.Value).StartsWith(CF.Value1) Then Continue For
                            iFormat = CF.FormatStyle
                            FormatEvaluated = True
                        Case ConditionOperator.Between
                            ' Between includes both ends, so a value equal to Value1 or Value2
                            ' matches.
                            If Not (CStr(ColumnCell.Value) >= CF.Value1 And CStr(ColumnCell.Value) <= CF.Value2) Then Continue For
                            iFormat = CF.FormatStyle
                            FormatEvaluated = True
                        Case ConditionOperator.Contains
                            ' Contains compares upper-case text. For example, "Smith" with Value1
                            ' "mi" gives "SMITH".IndexOf("MI") = 1, which is a match.
                            If Not ColumnCell.Value.ToString.ToUpper.IndexOf(CF.Value1.ToString.ToUpper) > -1 Then Continue For
                            iFormat = CF.FormatStyle
                            FormatEvaluated = True
                        Case ConditionOperator.EndsWith
                            If Not ColumnCell.Value.ToString.ToUpper.EndsWith(CF.Value1.ToString.ToUpper) Then Continue For
                            iFormat = CF.FormatStyle
                            FormatEvaluated = True
                        Case ConditionOperator.Equal
                            If Not ColumnCell.Value.ToString.ToUpper.Equals(CF.Value1.ToString.ToUpper) Then Continue For
                            iFormat = CF.FormatStyle
                            FormatEvaluated = True
                        Case ConditionOperator.Greater
                            If Not CStr(ColumnCell.Value) > CF.Value1 Then Continue For
                            iFormat = CF.FormatStyle
                            FormatEvaluated = True
                        Case ConditionOperator.GreaterOrEqualTo
                            If Not CStr(ColumnCell.Value) >= CF.Value1 Then Continue For
                            iFormat = CF.FormatStyle
                            FormatEvaluated = True
                        Case ConditionOperator.IsEmpty
                            If CStr(ColumnCell.Value).Length <> 0 Then Continue For
                            iFormat = CF.FormatStyle
                            FormatEvaluated = True
                        Case ConditionOperator.Less
                            If Not CStr(ColumnCell.Value) < CF.Value1 Then Continue For
                            iFormat = CF.FormatStyle
                            FormatEvaluated = True
                        Case ConditionOperator.LessOrEqualTo
                            If Not CStr(ColumnCell.Value) <= CF.Value1 Then Continue For
                            iFormat = CF.FormatStyle
                            FormatEvaluated = True
                        Case ConditionOperator.NotBetween
                            ' NotBetween skips values inside the inclusive range and matches
                            ' values outside it.
                            If Not Not (CStr(ColumnCell.Value) >= CF.Value1 And CStr(ColumnCell.Value) <= CF.Value2) Then Continue For
                            iFormat = CF.FormatStyle
                            FormatEvaluated = True
                        Case ConditionOperator.NotContains
                            ' NotContains is case-sensitive. For example, "Smith" with Value1 "MI"
                            ' gives IndexOf = -1, so it matches even though Contains "MI" also
                            ' matches.
                            If Not CStr(ColumnCell.Value).IndexOf(CF.Value1) = -1 Then Continue For
                            iFormat = CF.FormatStyle
                            FormatEvaluated = True
                        Case ConditionOperator.NotEqual
                            ' NotEqual is a case-sensitive comparison of the text with Value1.
                            If CStr(ColumnCell.Value).Equals(CF.Value1) Then Continue For
                            iFormat = CF.FormatStyle
                            FormatEvaluated = True
                        Case ConditionOperator.NotIsNull
                            ' Any value that reaches this branch is non-null, so NotIsNull always
                            ' matches here.
                            iFormat = CF.FormatStyle
                            FormatEvaluated = True
                        Case ConditionOperator.NotIsEmpty
                            If CStr(ColumnCell.Value).Length <= 0 Then Continue For
                            iFormat = CF.FormatStyle
                            FormatEvaluated = True
                    End Select

                End If
            End If
            ' Only a match on a column-targeted condition sets ItemStarted; whole-row matches
            ' leave it unchanged.
            If FormatEvaluated AndAlso Not IsNothing(CF.TargetColumn) Then ItemStarted = True
        Next
        ' Each match overwrites iFormat, so the last matching condition in the collection decides
        ' the returned style.
        Return iFormat
    End Function
#End Region

End Class
