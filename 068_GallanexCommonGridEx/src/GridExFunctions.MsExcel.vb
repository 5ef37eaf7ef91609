' Copies the look of a Janus GridEX grid onto Excel ranges during export, with one shared Sub for
' each kind of grid element: column headers, data cells, preview rows, group rows, group totals
' and grand totals. Each Sub merges the target range and passes the grid-, table- and
' element-level format styles to ExtractExcelStyle. It then sets alignment, value, wrapping, row
' height and some border edges directly. Data cells and preview rows first run
' GetConditionFormatStyle, which picks the style of matching table format conditions and feeds it
' into the same style chain. The caller supplies each range and chooses which Sub fits each grid
' element.
Imports System.Runtime.InteropServices
Imports Janus.Windows.GridEX
Imports Microsoft.Office.Interop


Partial Public Class GridExFunctions

#Region "Header Style"

    ''' <summary>
    ''' Formats one merged header range from a column. When FirstColumn is True, the width gets 20
    ''' extra units for each table group, and the grid width is divided by 7.4 to get the Excel
    ''' column width. For example, width 148 with 2 groups as the first column gives (148 + 40) /
    ''' 7.4 = 25.4. Row height uses 15 when the table RowHeight is -1 and is multiplied by
    ''' HeaderLines, so 2 header lines at the default give 30.
    ''' </summary>
    Public Shared Sub GetHeaderStyle(ByRef col As GridEXColumn, ByRef xRange As Excel.Range, _
                                     Optional ByVal FirstColumn As Boolean = False)
        'Merge cells
        xRange.Merge()

        'Convert Interface Style To Excel Style
        ExtractExcelStyle(col.GridEX, xRange, False, col.GridEX.HeaderFormatStyle, col.Table.HeaderFormatStyle, col.HeaderStyle)

        ' Far and Near are mirrored when the grid is right-to-left: Far maps to left and Near to
        ' right. Empty is treated like Near. The other Subs repeat the same mapping for their
        ' cells.
        Select Case col.HeaderAlignment
            Case TextAlignment.Center : xRange.HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
            Case TextAlignment.Far : xRange.HorizontalAlignment = _
                                                        IIf(col.GridEX.RightToLeft <> False, Excel.XlHAlign.xlHAlignLeft, Excel.XlHAlign.xlHAlignRight)
            Case TextAlignment.Near : xRange.HorizontalAlignment = _
                                                        IIf(col.GridEX.RightToLeft <> False, Excel.XlHAlign.xlHAlignRight, Excel.XlHAlign.xlHAlignLeft)
            Case TextAlignment.Empty : xRange.HorizontalAlignment = _
                                                        IIf(col.GridEX.RightToLeft <> False, Excel.XlHAlign.xlHAlignRight, Excel.XlHAlign.xlHAlignLeft)
        End Select
        xRange.VerticalAlignment = Excel.XlVAlign.xlVAlignCenter

        'get value 
        xRange.Value = col.Caption

        'Header Word Wrap
        xRange.WrapText = True

        'get column width
        xRange.ColumnWidth = IIf(FirstColumn, col.Width + (20 * col.Table.Groups.Count), col.Width) / 7.4
        'get row height
        xRange.RowHeight = _
                    IIf(col.Table.RowHeight = -1, 15, col.Table.RowHeight) _
                    * col.Table.HeaderLines

    End Sub

#End Region

#Region "Record Style"

    ''' <summary>
    ''' Formats one data cell. Style sources are passed from broadest to narrowest: grid row style,
    ''' table row style, the matching condition style, the column's cell style and the cell's own
    ''' style. Row height is set only when the table RowHeight is above -1; otherwise Excel keeps
    ''' its current height.
    ''' </summary>
    Public Shared Sub GetRecordStyle(ByRef cell As GridEXCell, ByRef xRange As Excel.Range)
        'Merge cells
        xRange.Merge()

        'Convert Interface Style To Excel Style
        ExtractExcelStyle(cell.Row.GridEX, xRange, True, cell.Row.GridEX.RowFormatStyle, cell.Row.Table.RowFormatStyle, _
                          GetConditionFormatStyle(cell), cell.Column.CellStyle, cell.FormatStyle)


        Select Case cell.Column.TextAlignment
            Case TextAlignment.Center : xRange.HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
            Case TextAlignment.Far : xRange.HorizontalAlignment = _
                                        IIf(cell.Column.GridEX.RightToLeft <> False, Excel.XlHAlign.xlHAlignLeft, Excel.XlHAlign.xlHAlignRight)
            Case TextAlignment.Near : xRange.HorizontalAlignment = _
                                        IIf(cell.Column.GridEX.RightToLeft <> False, Excel.XlHAlign.xlHAlignRight, Excel.XlHAlign.xlHAlignLeft)
            Case TextAlignment.Empty : xRange.HorizontalAlignment = _
                                        IIf(cell.Column.GridEX.RightToLeft <> False, Excel.XlHAlign.xlHAlignRight, Excel.XlHAlign.xlHAlignLeft)
        End Select

        xRange.VerticalAlignment = Excel.XlVAlign.xlVAlignCenter

        'get content
        xRange.Value = NVL(cell.Value, "")
        'Get Row Height
        If cell.Row.Table.RowHeight > -1 Then xRange.RowHeight = cell.Row.Table.RowHeight

        'Word Wrap
        xRange.WrapText = cell.Column.WordWrap

        ' When a preview row is shown under the record in the default layout, the bottom edge line
        ' is removed so the record and the preview range below read as one block.
        If cell.Row.PreviewRowVisible And cell.Row.Table.CellLayoutMode = CellLayoutMode.Default Then _
                xRange.Borders(Excel.XlBordersIndex.xlEdgeBottom).LineStyle = Excel.XlLineStyle.xlLineStyleNone


    End Sub

    ''' <summary>
    ''' Formats the preview text range under a record. The condition style is computed from the
    ''' first cell with isPreviewRow True, so only format conditions listed before the first
    ''' column-targeted one can apply. Wrapping is always off here, unlike data cells, which follow
    ''' the column's WordWrap.
    ''' </summary>
    Public Shared Sub GetPreviewRowStyle(ByRef row As GridEXRow, ByRef xRange As Excel.Range)

        'Merge cells
        xRange.Merge()

        'Convert Interface Style To Excel Style
        ExtractExcelStyle(row.GridEX, xRange, True, GetConditionFormatStyle(row.Cells(0), True), _
                          row.GridEX.PreviewRowFormatStyle, row.Table.PreviewRowFormatStyle)

        'get content
        xRange.Value = row.PreviewRowText

        'Get Row Height
        If row.Table.RowHeight > -1 Then xRange.RowHeight = row.Table.RowHeight

        'Word Wrap
        xRange.WrapText = False

    End Sub

#End Region

#Region "Caption,Group"

    ''' <summary>
    ''' Formats a group header range with caption text built by the caller. The style chain ends
    ''' with the grouped column's GroupRowStyle. When BorderBottom or BorderRight is True, that edge
    ''' line is removed, letting adjacent group ranges join visually.
    ''' </summary>
    Public Shared Sub GetGroupStyle(ByRef grp As GridEXGroup, ByVal InnerText As String, ByRef xRange As Excel.Range, _
                             Optional BorderBottom As Boolean = False, Optional BorderRight As Boolean = False)
        'Merge cells
        xRange.Merge()


        'Convert Interface Style To Excel Style
        ExtractExcelStyle(grp.Table.GridEX, xRange, False, grp.Table.GridEX.GroupRowFormatStyle, _
                          grp.Table.GroupRowFormatStyle, grp.Column.GroupRowStyle)

        'Set Value
        xRange.Value = InnerText

        'Set Row Height
        If grp.Table.RowHeight > -1 Then xRange.RowHeight = grp.Table.RowHeight

        'Word Wrap
        xRange.WrapText = False

        'Border
        If BorderBottom Then xRange.Borders(Excel.XlBordersIndex.xlEdgeBottom).LineStyle = _
                                                Excel.XlLineStyle.xlLineStyleNone
        If BorderRight Then xRange.Borders(Excel.XlBordersIndex.xlEdgeRight).LineStyle = _
                                                Excel.XlLineStyle.xlLineStyleNone
    End Sub

#End Region

#Region "Cell Statistics"


    ''' <summary>
    ''' Formats a cell in a group total row. Styles come from the group-total row styles and the
    ''' group column's GroupRowStyle, so cell.Row.Group must be set. NoData writes an empty string
    ''' instead of the cell value. The right edge line is always removed; the bottom one only when
    ''' BorderBottom is True.
    ''' </summary>
    Public Shared Sub GetGroupTotalStyle(ByRef cell As GridEXCell, ByRef xRange As Excel.Range, _
                             Optional NoData As Boolean = False, Optional BorderBottom As Boolean = False)
        'Merge cells
        xRange.Merge()

        'Convert Interface Style To Excel Style
        ExtractExcelStyle(cell.Row.GridEX, xRange, False, cell.Row.GridEX.GroupTotalRowFormatStyle, _
                          cell.Row.Table.GroupTotalRowFormatStyle, cell.Row.Group.Column.GroupRowStyle)

        Select Case cell.Column.TextAlignment
            Case TextAlignment.Center : xRange.HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
            Case TextAlignment.Far : xRange.HorizontalAlignment = _
                                        IIf(cell.Row.GridEX.RightToLeft <> False, Excel.XlHAlign.xlHAlignLeft, Excel.XlHAlign.xlHAlignRight)
            Case TextAlignment.Near : xRange.HorizontalAlignment = _
                                        IIf(cell.Row.GridEX.RightToLeft <> False, Excel.XlHAlign.xlHAlignRight, Excel.XlHAlign.xlHAlignLeft)
            Case TextAlignment.Empty : xRange.HorizontalAlignment = _
                                        IIf(cell.Row.GridEX.RightToLeft <> False, Excel.XlHAlign.xlHAlignRight, Excel.XlHAlign.xlHAlignLeft)
        End Select
        xRange.VerticalAlignment = Excel.XlVAlign.xlVAlignCenter


        'Set Value
        xRange.Value = IIf(NoData, "", NVL(cell.Value, ""))

        'Set Row Height
        If cell.Row.Table.RowHeight > -1 Then xRange.RowHeight = cell.Row.Table.RowHeight

        'Word Wrap
        xRange.WrapText = cell.Column.WordWrap

        'Border
        xRange.Borders(Excel.XlBordersIndex.xlEdgeRight).LineStyle = Excel.XlLineStyle.xlLineStyleNone
        If BorderBottom Then xRange.Borders(Excel.XlBordersIndex.xlEdgeBottom).LineStyle = _
                                                Excel.XlLineStyle.xlLineStyleNone
    End Sub

    ''' <summary>
    ''' Formats a grand-total cell using only the grid and table total row styles, passing True as
    ''' the third argument just as data cells do. FirstColumn triggers a second Merge on the already
    ''' merged range after alignment is set.
    ''' </summary>
    Public Shared Sub GetTotalStyle(ByRef cell As GridEXCell, ByRef xRange As Excel.Range, _
                         Optional FirstColumn As Boolean = False)
        'Merge cells
        xRange.Merge()

        'Convert Interface Style To Excel Style
        ExtractExcelStyle(cell.Row.GridEX, xRange, True, cell.Row.GridEX.TotalRowFormatStyle, _
                          cell.Row.Table.TotalRowFormatStyle)

        Select Case cell.Column.TextAlignment
            Case TextAlignment.Center : xRange.HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
            Case TextAlignment.Far : xRange.HorizontalAlignment = _
                                        IIf(cell.Row.GridEX.RightToLeft <> False, Excel.XlHAlign.xlHAlignLeft, Excel.XlHAlign.xlHAlignRight)
            Case TextAlignment.Near : xRange.HorizontalAlignment = _
                                        IIf(cell.Row.GridEX.RightToLeft <> False, Excel.XlHAlign.xlHAlignRight, Excel.XlHAlign.xlHAlignLeft)
            Case TextAlignment.Empty : xRange.HorizontalAlignment = _
                                        IIf(cell.Row.GridEX.RightToLeft <> False, Excel.XlHAlign.xlHAlignRight, Excel.XlHAlign.xlHAlignLeft)
        End Select
        xRange.VerticalAlignment = Excel.XlVAlign.xlVAlignCenter

        If FirstColumn Then xRange.Merge()

        'Set Value
        xRange.Value = NVL(cell.Value, "")

        'Set Row Height
        If cell.Row.Table.RowHeight > -1 Then xRange.RowHeight = cell.Row.Table.RowHeight

        'Word Wrap
        xRange.WrapText = cell.Column.WordWrap
    End Sub
#End Region

#Region "Condition Format"
    ''' <summary>
    ''' Walks the table's FormatConditions in order. A condition with a TargetColumn applies only to
    ''' the cell of that column; one without applies to every cell of the row. The tested value
    ''' comes from condition.Column in the same row, which may differ from the cell being styled.
    ''' Later matches overwrite earlier ones, so the last match wins, except that once a targeted
    ''' condition has matched, later row-wide conditions are skipped. If nothing matches, a fresh
    ''' empty GridEXFormatStyle is returned.
    ''' </summary>
    Private Shared Function GetConditionFormatStyle(ByRef cell As GridEXCell, Optional ByVal isPreviewRow As Boolean = False) As GridEXFormatStyle
        Dim style As New GridEXFormatStyle
        Dim dataCell As GridEXCell
        Dim StopProcess As Boolean = False

        For Each condition As GridEXFormatCondition In cell.Row.Table.FormatConditions
            ' In preview mode the loop ends at the first targeted condition, so every condition
            ' after it is ignored, including later row-wide ones.
            If Not IsNothing(condition.TargetColumn) And isPreviewRow Then Exit For
            If Not IsNothing(condition.TargetColumn) AndAlso condition.TargetColumn IsNot cell.Column Then Continue For

            ' CG becomes True only when a targeted condition has already matched, the current
            ' condition is row-wide, and style is not Nothing; that condition is then skipped.
            ' Targeted conditions after the match are still evaluated and can replace the style.
            Dim CG As Boolean = False
            If StopProcess And Not IsNothing(condition.TargetColumn) Then
                CG = False
            ElseIf StopProcess And IsNothing(condition.TargetColumn) Then
                If Not style Is Nothing Then
                    CG = True
                Else
                    CG = False
                End If
            ElseIf Not StopProcess Then
                CG = False
            End If

            ' _StopProcess records a match of this condition only. It turns into StopProcess at
            ' the end of the iteration only when the condition has a TargetColumn, so a row-wide
            ' match never blocks later conditions.
            Dim _StopProcess As Boolean = False
            If Not CG Then
                dataCell = cell.Row.Cells(condition.Column.Key)
                ' For Nothing or DBNull values, only IsEmpty and IsNull can match; every other
                ' operator leaves style unchanged.
                If IsNothing(dataCell.Value) Or IsDBNull(dataCell.Value) Then
                    Select Case condition.ConditionOperator
                        Case ConditionOperator.IsEmpty
                            style = condition.FormatStyle
                            _StopProcess = True
                        Case ConditionOperator.IsNull
                            style = condition.FormatStyle
                            _StopProcess = True
                    End Select
                Else
                    ' Non-null values are compared as CStr of the cell value against Value1 and
                    ' Value2. Contains, EndsWith and Equal upper-case both sides, so "Apple"
                    ' Contains "PP" matches. BeginsWith, NotContains and NotEqual compare as-is,
                    ' so "Apple" NotContains "PP" also matches.
                    Select Case condition.ConditionOperator
                        Case ConditionOperator.BeginsWith
                            If CStr(dataCell.Value).StartsWith(condition.Value1) Then
                                style = condition.FormatStyle
                                _StopProcess = True
                            End If
                        Case ConditionOperator.Between
                            ' Between is inclusive at both ends: with string bounds "B" and "D",
                            ' the values "B", "C" and "D" all match.
                            If CStr(dataCell.Value) >= condition.Value1 And CStr(dataCell.Value) <= condition.Value2 Then
                                style = condition.FormatStyle
                                _StopProcess = True
                            End If
                        Case ConditionOperator.Contains
                            If dataCell.Value.ToString().ToUpper().IndexOf(condition.Value1.ToString().ToUpper()) > -1 Then
                                style = condition.FormatStyle
                                _StopProcess = True
                            End If
                        Case ConditionOperator.EndsWith
                            If dataCell.Value.ToString().ToUpper().EndsWith(condition.Value1.ToString().ToUpper()) Then
                                style = condition.FormatStyle
                                _StopProcess = True
                            End If
                        Case ConditionOperator.Equal
                            If dataCell.Value.ToString().ToUpper().Equals(condition.Value1.ToString().ToUpper()) Then
                                style = condition.FormatStyle
                                _StopProcess = True
                            End If
                        Case ConditionOperator.GreaterThan
                            If CStr(dataCell.Value) > condition.Value1 Then
                                style = condition.FormatStyle
                                _StopProcess = True
                            End If
                        Case ConditionOperator.GreaterThanOrEqualTo
                            If CStr(dataCell.Value) >= condition.Value1 Then
                                style = condition.FormatStyle
                                _StopProcess = True
                            End If

                        ' IsNull on a non-null value matches a zero-length string, so a cell
                        ' holding "" is styled like a missing value.
                        Case ConditionOperator.IsNull
                            If CStr(dataCell.Value).Length = 0 Then
                                style = condition.FormatStyle
                                _StopProcess = True
                            End If

                        Case ConditionOperator.LessThan
                            If CStr(dataCell.Value) < condition.Value1 Then
                                style = condition.FormatStyle
                                _StopProcess = True
                            End If

                        Case ConditionOperator.LessThanOrEqualTo
                            If CStr(dataCell.Value) <= condition.Value1 Then
                                style = condition.FormatStyle
                                _StopProcess = True
                            End If

                        ' NotBetween is the exact negation of Between, so with bounds "B" and "D"
                        ' the values "A" and "E" match but "B" does not.
                        Case ConditionOperator.NotBetween
                            If Not (CStr(dataCell.Value) >= condition.Value1 And CStr(dataCell.Value) <= condition.Value2) Then
                                style = condition.FormatStyle
                                _StopProcess = True
                            End If
                        Case ConditionOperator.NotContains
                            If CStr(dataCell.Value).IndexOf(condition.Value1) = -1 Then
                                style = condition.FormatStyle
                                _StopProcess = True
                            End If

                        Case ConditionOperator.NotEqual
                            If Not CStr(dataCell.Value).Equals(condition.Value1) Then
                                style = condition.FormatStyle
                                _StopProcess = True
                            End If
                        ' NotIsEmpty matches every non-null value without looking at its content,
                        ' including a zero-length string.
                        Case ConditionOperator.NotIsEmpty
                            style = condition.FormatStyle
                            _StopProcess = True
                        Case ConditionOperator.NotIsNull
                            If CStr(dataCell.Value).Length > 0 Then
                                style = condition.FormatStyle
                                _StopProcess = True
                            End If
                    End Select
                End If

                If _StopProcess Then
                    If Not IsNothing(condition.TargetColumn) Then StopProcess = True
                End If
            End If
        Next

        Return style
        
    End Function
#End Region

End Class
