' Exports a Janus GridEX table laid out in column sets into an Excel worksheet as styled, merged
' cells. BuildColumnSetLayout walks the layout with an ExcelCell cursor: it writes the column-set
' captions and column headers, then each grid row by its type. It hands every target range to a
' Get…Style helper that merges the range, applies the style chain and writes the value. All
' positioning depends on NextCol and CrLf being called in step with the ranges that are written,
' so group indent cells and spanned columns stay aligned with the headers.
Imports System
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports Janus.Data
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Janus.Windows.CalendarCombo
Imports DevComponents
Partial Public Class GridExFunctions
    ''' <summary>
    ''' Writes the table starting at a fresh ExcelCell cursor, moving it across and down as it goes;
    ''' with SelectionOnly only selected rows are exported. Each output line starts with one indent
    ''' cell per group level, or the first column is widened to cover them, so data lines up under
    ''' headers that were widened the same way.
    ''' </summary>
    Public Shared Sub BuildColumnSetLayout(ByRef tbl As GridEXTable, ByRef xWorksheet As Microsoft.Office.Interop.Excel.Worksheet, Optional ByVal SelectionOnly As Boolean = False)

        Dim gColumn As GridEXColumn, gx As Integer, xFirst As Boolean
        Dim cSet As GridEXColumnSet, xRange As Microsoft.Office.Interop.Excel.Range

        ' The progress bar gets one step per grid row, including rows later skipped by the
        ' selection or table filter, so it always reaches RowCount.
        Dim pbar As New frmProgressBar
        With pbar
            .Text = "Export to Excel Spreadsheet"
            .ProgressBar1.Maximum = tbl.GridEX.RowCount
            .Visible = True
            .Show()
            .Refresh()
        End With
        Try

        cSet = New GridEXColumnSet
        Dim tRow As GridEXRow, r As Integer, ColCount As Long
        Dim grp As GridEXGroup, idx As Integer, c As Integer
        Dim cell As GridEXCell
        Dim xcell As New ExcelCell

        ' ColCount is the width in worksheet columns of all visible, positioned column sets,
        ' without group indent cells; group captions and preview lines are merged across this
        ' width.
        ColCount = 0

        For Each cSet In tbl.ColumnSets
            If Not IsNothing(cSet) Then
                If cSet.Visible And cSet.Position >= 0 Then
                    ColCount += cSet.ColumnCount
                End If
            End If
        Next

        ' Headers are written only when the grid shows column headers; otherwise the first data
        ' line goes at the cursor's starting cell.
        If tbl.GridEX.ColumnHeaders Then
            xFirst = True
            For idx = 0 To tbl.ColumnSets.Count - 1
                cSet = tbl.ColumnSets.GetColumnSetInPosition(idx)
                If Not IsNothing(cSet) Then
                    If cSet.Visible And cSet.Position >= 0 Then
                        ' Only the first visible column set's caption is widened by the group
                        ' count, so the caption line covers the indent columns used by the lines
                        ' below.
                        xRange = xWorksheet.Range(xcell.Cell, xcell.GetRange(cSet.ColumnCount + IIf(xFirst, cSet.Table.Groups.Count, 0), 1))
                        GetColumnSetHeaderStyle(cSet, xRange, xFirst)
                        xcell.NextCol(cSet.ColumnCount + IIf(xFirst, cSet.Table.Groups.Count, 0))
                        xFirst = False
                    End If
                End If
            Next
            ' CrLf is called once per output line, after every column set has been written, so
            ' each set's cells sit side by side on one worksheet line.
            xcell.CrLf()
            ' One header line per column-set row, with sets taken in display position order via
            ' GetColumnSetInPosition rather than collection order.
            For r = 0 To tbl.ColumnSetRowCount - 1
                xFirst = True
                For idx = 0 To tbl.ColumnSets.Count - 1
                    cSet = tbl.ColumnSets.GetColumnSetInPosition(idx)
                    If Not IsNothing(cSet) Then
                        If cSet.Visible And cSet.Position >= 0 Then
                            For gx = 0 To cSet.ColumnCount - 1
                                gColumn = cSet(r, gx)
                                ' A column spanning several positions is returned for each of
                                ' them, so only its first position writes or advances. For
                                ' example, ColumnCount 3 with A spanning two positions and then B
                                ' gives A at gx 0 (advance 2), gx 1 skipped, and B at gx 2
                                ' (advance 1).
                                If gx = 0 OrElse gColumn IsNot cSet(r, gx - 1) Then
                                    ' A position covered from the row above moves the cursor past
                                    ' its ColSpan cells (and the group indent cells where it is the
                                    ' row's first), so later columns stay aligned under their
                                    ' headers.
                                    If r = 0 OrElse gColumn IsNot cSet(r - 1, gx) Then
                                        If xFirst Then
                                            xRange = xWorksheet.Range(xcell.Cell, xcell.GetRange(gColumn.Table.Groups.Count + gColumn.ColSpan, gColumn.RowSpan))
                                            GetHeaderStyle(gColumn, xRange, xFirst)
                                            ' This runs after GetHeaderStyle has set a width
                                            ' across the whole merged range, so the indent columns
                                            ' end up at width 2 while the column itself keeps the
                                            ' computed width.
                                            If gColumn.Table.Groups.Count > 0 Then xWorksheet.Range(xcell.Cell, xcell.GetRange(gColumn.Table.Groups.Count, 1)).ColumnWidth = 2
                                            xcell.NextCol(gColumn.ColSpan + gColumn.Table.Groups.Count)
                                        Else
                                            xRange = xWorksheet.Range(xcell.Cell, xcell.GetRange(gColumn.ColSpan, gColumn.RowSpan))
                                            GetHeaderStyle(gColumn, xRange, xFirst)
                                            xcell.NextCol(gColumn.ColSpan)
                                        End If
                                        xFirst = False
                                    Else
                                        xcell.NextCol(gColumn.ColSpan + IIf(xFirst, gColumn.Table.Groups.Count, 0))
                                        xFirst = False
                                    End If
                                End If
                            Next
                        End If
                    End If
                Next
                xcell.CrLf()
            Next
        End If
        ' Rows are read by index through GetRow, in the order the grid currently shows them.
        For idx = 0 To tbl.GridEX.RowCount - 1
            pbar.ProgressBar1.PerformStep()
            tRow = tbl.GridEX.GetRow(idx)
            ' The expression is equivalent to Not SelectionOnly Or tRow.Selected: all rows when
            ' SelectionOnly is False, only selected rows when it is True.
            If Not SelectionOnly Or (SelectionOnly And tRow.Selected) Then
                ' Rows belonging to any other table in the grid are skipped, so only this table's
                ' rows are written.
                If tRow.Table.Key = tbl.Key Then
                    Select Case tRow.RowType
                        Case RowType.GroupHeader   'For Multi Level Grouping

                            ' Outer group levels get an empty indent cell with its bottom border
                            ' removed.
                            For Each grp In tRow.Table.Groups
                                If grp.Index < tRow.Group.Index Then
                                    GetGroupStyle(grp, "", xWorksheet.Range(xcell.Cell), True)
                                    xcell.NextCol(1)
                                End If
                            Next
                            ' The group's own indent cell also has its right border removed.
                            GetGroupStyle(tRow.Group, "", xWorksheet.Range(xcell.Cell), True, True)
                            xcell.NextCol(1)
                            ' The caption spans the deeper group levels plus all data columns. For
                            ' example, with 3 groups, a header at group index 1 and ColCount 5,
                            ' the width is 3 - 2 + 5 = 6, so the line totals 1 + 1 + 6 = 8 cells,
                            ' the same as 3 indent cells plus 5 columns.
                            GetGroupStyle(tRow.Group, tRow.Group.HeaderCaption & ": " & tRow.GroupCaption, xWorksheet.Range(xcell.Cell, xcell.GetRange(tRow.Table.Groups.Count - (tRow.Group.Index + 1) + ColCount, 1)), False)
                            xcell.CrLf()
                        Case RowType.Record
                            ' A record has one line per column-set row of its own table.
                            For r = 0 To tRow.Table.ColumnSetRowCount - 1
                                ' Record lines always get one indent cell per group, whatever the
                                ' record's group depth.
                                For Each grp In tRow.Table.Groups
                                    GetGroupStyle(grp, "", xWorksheet.Range(xcell.Cell), True)
                                    xcell.NextCol(1)
                                Next
                                For c = 0 To tRow.Table.ColumnSets.Count - 1
                                    cSet = tRow.Table.ColumnSets.GetColumnSetInPosition(c)
                                    If Not IsNothing(cSet) Then
                                        If cSet.Visible And cSet.Position >= 0 Then
                                            For gx = 0 To cSet.ColumnCount - 1
                                                gColumn = cSet(r, gx)
                                                cell = tRow.Cells(gColumn)
                                                ' Spans are handled as in the header pass: a
                                                ' position covered from the left is skipped, and one
                                                ' covered from above only advances the cursor.
                                                If gx = 0 OrElse gColumn IsNot cSet(r, gx - 1) Then
                                                    If r = 0 OrElse gColumn IsNot cSet(r - 1, gx) Then
                                                        xRange = xWorksheet.Range(xcell.Cell, xcell.GetRange(gColumn.ColSpan, gColumn.RowSpan))
                                                        GetRecordStyle(cell, xRange)
                                                        xcell.NextCol(gColumn.ColSpan)
                                                    Else
                                                        xcell.NextCol(gColumn.ColSpan)
                                                    End If
                                                End If
                                            Next
                                        End If
                                    End If
                                Next
                                xcell.CrLf()
                            Next
                            ' The preview text goes on its own line below the record's cells,
                            ' after the same indent cells.
                            If tRow.PreviewRowVisible Then
                                For Each grp In tRow.Table.Groups
                                    GetGroupStyle(grp, "", xWorksheet.Range(xcell.Cell), True)
                                    xcell.NextCol(1)
                                Next
                                ' The preview range is merged across all data columns, ColCount
                                ' wide.
                                xRange = xWorksheet.Range(xcell.Cell, xcell.GetRange(ColCount, 1))
                                GetPreviewRowStyle(tRow, xRange)
                                xcell.CrLf()
                            End If
                        Case RowType.GroupFooter
                            For r = 0 To tRow.Table.ColumnSetRowCount - 1
                                For Each grp In tRow.Table.Groups
                                    ' Group levels up to the footer's own level get plain group
                                    ' cells. Deeper levels get total-styled cells taken from the
                                    ' footer's first cell.
                                    If grp.Index <= tRow.Group.Index Then
                                        ' The bottom border is removed for outer levels on every
                                        ' line, and for the footer's own level on every line
                                        ' except the last column-set row.
                                        GetGroupStyle(grp, "", xWorksheet.Range(xcell.Cell), grp.Index < tRow.Group.Index Or r < tRow.Table.ColumnSetRowCount - 1)
                                    Else
                                        cell = tRow.Cells(0)
                                        GetGroupTotalStyle(cell, xWorksheet.Range(xcell.Cell), True, r < tRow.Table.ColumnSetRowCount - 1)
                                    End If
                                    xcell.NextCol(1)
                                Next
                                For c = 0 To tRow.Table.ColumnSets.Count - 1
                                    cSet = tRow.Table.ColumnSets.GetColumnSetInPosition(c)
                                    If Not IsNothing(cSet) Then
                                        If cSet.Visible And cSet.Position >= 0 Then
                                            For gx = 0 To cSet.ColumnCount - 1
                                                gColumn = cSet(r, gx)
                                                cell = tRow.Cells(gColumn)
                                                If gx = 0 OrElse gColumn IsNot cSet(r, gx - 1) Then
                                                    If r = 0 OrElse gColumn IsNot cSet(r - 1, gx) Then
                                                        xRange = xWorksheet.Range(xcell.Cell, xcell.GetRange(gColumn.ColSpan, gColumn.RowSpan))
                                                        ' The last argument is True while the column's span
                                                        ' ends above the last column-set row. For example,
                                                        ' with 2 rows, a column at row 0 with RowSpan 1
                                                        ' gives 0 + 1 < 2, which is True; at row 1 it gives
                                                        ' 2 < 2, which is False.
                                                        GetGroupTotalStyle(cell, xRange, False, gColumn.ColumnSetRow + gColumn.RowSpan < gColumn.Table.ColumnSetRowCount)
                                                        xcell.NextCol(gColumn.ColSpan)
                                                    Else
                                                        xcell.NextCol(gColumn.ColSpan)
                                                    End If
                                                End If
                                            Next
                                        End If
                                    End If
                                Next
                                xcell.CrLf()
                            Next
                        Case RowType.TotalRow
                            For r = 0 To tRow.Table.ColumnSetRowCount - 1
                                ' Total rows get no separate indent cells; instead the first
                                ' column written on each line is merged across the group indent
                                ' columns, as in the header.
                                xFirst = True
                                For c = 0 To tRow.Table.ColumnSets.Count - 1
                                    cSet = tRow.Table.ColumnSets.GetColumnSetInPosition(c)
                                    If Not IsNothing(cSet) Then
                                        If cSet.Visible And cSet.Position >= 0 Then
                                            For gx = 0 To cSet.ColumnCount - 1
                                                gColumn = cSet(r, gx)
                                                cell = tRow.Cells(gColumn)
                                                If gx = 0 OrElse gColumn IsNot cSet(r, gx - 1) Then
                                                    If r = 0 OrElse gColumn IsNot cSet(r - 1, gx) Then
                                                        If xFirst Then
                                                            xRange = xWorksheet.Range(xcell.Cell, xcell.GetRange(gColumn.Table.Groups.Count + gColumn.ColSpan, gColumn.RowSpan))
                                                            GetTotalStyle(cell, xRange, xFirst)
                                                            xcell.NextCol(gColumn.ColSpan + gColumn.Table.Groups.Count)
                                                        Else
                                                            xRange = xWorksheet.Range(xcell.Cell, xcell.GetRange(gColumn.ColSpan, gColumn.RowSpan))
                                                            GetTotalStyle(cell, xRange, xFirst)
                                                            xcell.NextCol(gColumn.ColSpan)
                                                        End If
                                                        xFirst = False
                                                    Else
                                                        ' A position covered from above still skips the
                                                        ' indent columns when it is the line's first, so
                                                        ' later columns keep their alignment.
                                                        xcell.NextCol(gColumn.ColSpan + IIf(xFirst, gColumn.Table.Groups.Count, 0))
                                                        xFirst = False
                                                    End If
                                                End If
                                            Next
                                        End If
                                    End If
                                Next
                                xcell.CrLf()
                            Next
                    End Select
                End If
            End If
        Next
        Finally
        ' The progress bar is closed even if an Excel or grid call throws partway through the
        ' export.
        pbar.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Merges the range, applies the grid, table and column-set header styles, then writes the
    ''' caption centred vertically with wrapping.
    ''' </summary>
    Public Shared Sub GetColumnSetHeaderStyle(ByRef cs As GridEXColumnSet, ByRef xRange As Microsoft.Office.Interop.Excel.Range, Optional ByVal FirstColumnSet As Boolean = False)
        xRange.Merge()
        ExtractExcelStyle(cs.Table.GridEX, xRange, False, cs.Table.GridEX.HeaderFormatStyle, cs.Table.HeaderFormatStyle, cs.HeaderStyle)
        Select Case cs.HeaderAlignment
            Case TextAlignment.Center
                xRange.HorizontalAlignment = Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignCenter
            Case TextAlignment.Far
                ' Near and Far are swapped when the grid is right-to-left, so Far maps to Excel
                ' left alignment in RTL layouts.
                xRange.HorizontalAlignment = IIf(cs.Table.GridEX.RightToLeft, Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignLeft, Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignRight)
            Case TextAlignment.Near
                xRange.HorizontalAlignment = IIf(cs.Table.GridEX.RightToLeft, Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignRight, Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignLeft)
            ' General is treated the same as Near.
            Case TextAlignment.General
                xRange.HorizontalAlignment = IIf(cs.Table.GridEX.RightToLeft, Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignRight, Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignLeft)
        End Select
        xRange.VerticalAlignment = Microsoft.Office.Interop.Excel.XlVAlign.xlVAlignCenter
        xRange.Value() = cs.Caption
        xRange.WrapText = True
        ' A table RowHeight of -1 falls back to 15 points, multiplied by HeaderLines. For example,
        ' -1 with 2 header lines gives 30.
        xRange.RowHeight = IIf(cs.Table.RowHeight = -1, 15, cs.Table.RowHeight) * cs.Table.HeaderLines
    End Sub
    ''' <summary>
    ''' Same steps as the column-set header, plus it sets the column width from the grid column's
    ''' width.
    ''' </summary>
    Public Shared Sub GetHeaderStyle(ByRef col As GridEXColumn, ByRef xRange As Microsoft.Office.Interop.Excel.Range, Optional ByVal FirstColumn As Boolean = False)
        xRange.Merge()
        ExtractExcelStyle(col.GridEX, xRange, False, col.GridEX.HeaderFormatStyle, col.Table.HeaderFormatStyle, col.HeaderStyle)
        Select Case col.HeaderAlignment
            Case TextAlignment.Center
                xRange.HorizontalAlignment = Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignCenter
            Case TextAlignment.Far
                xRange.HorizontalAlignment = IIf(col.GridEX.RightToLeft, Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignLeft, Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignRight)
            Case TextAlignment.Near
                xRange.HorizontalAlignment = IIf(col.GridEX.RightToLeft, Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignRight, Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignLeft)
            Case TextAlignment.General
                xRange.HorizontalAlignment = IIf(col.GridEX.RightToLeft, Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignRight, Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignLeft)
        End Select
        xRange.VerticalAlignment = Microsoft.Office.Interop.Excel.XlVAlign.xlVAlignCenter
        xRange.Value() = col.Caption
        xRange.WrapText = True
        ' Pixel width is divided by 7.4 to get Excel character width, and the first column adds 20
        ' per group level. For example, width 100 with 2 groups gives (100 + 40) / 7.4 ≈ 18.9.
        ' Setting ColumnWidth on a merged range applies to every column in it.
        xRange.ColumnWidth = IIf(FirstColumn, col.Width + (20 * col.Table.Groups.Count), col.Width) / 7.4
        xRange.RowHeight = IIf(col.Table.RowHeight = -1, 15, col.Table.RowHeight) * col.Table.HeaderLines
    End Sub
    ''' <summary>
    ''' Passes the record styles to ExtractExcelStyle: grid, table, conditional, column and cell, in
    ''' that order. It then writes the cell value, with NVL applied to it and an empty string given
    ''' as the second argument.
    ''' </summary>
    Public Shared Sub GetRecordStyle(ByRef cell As GridEXCell, ByRef xRange As Microsoft.Office.Interop.Excel.Range)
        Dim tFormatStyle As GridEXFormatStyle
        xRange.Merge()
        tFormatStyle = ExtractExcelStyle(cell.Row.GridEX, xRange, True, cell.Row.GridEX.RowFormatStyle, cell.Row.Table.RowFormatStyle, GetConditionFormatStyle(cell, False), cell.Column.CellStyle, cell.FormatStyle)
        Select Case cell.Column.TextAlignment
            Case TextAlignment.Center
                xRange.HorizontalAlignment = Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignCenter
            Case TextAlignment.Far
                xRange.HorizontalAlignment = IIf(cell.Column.GridEX.RightToLeft, Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignLeft, Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignRight)
            Case TextAlignment.Near
                xRange.HorizontalAlignment = IIf(cell.Column.GridEX.RightToLeft, Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignRight, Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignLeft)
            Case TextAlignment.General
                xRange.HorizontalAlignment = IIf(cell.Column.GridEX.RightToLeft, Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignRight, Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignLeft)
        End Select
        xRange.VerticalAlignment = Microsoft.Office.Interop.Excel.XlVAlign.xlVAlignCenter
        xRange.Value() = NVL(cell.Value, "")
        ' -1 means no fixed row height, so Excel's own row height is left in place.
        If cell.Row.Table.RowHeight > -1 Then xRange.RowHeight = cell.Row.Table.RowHeight
        xRange.WrapText = cell.Column.WordWrap
        ' When a preview line follows in column layout, the record's bottom edge is removed so the
        ' record and its preview are not split by a border.
        If cell.Row.PreviewRowVisible And cell.Row.Table.CellLayoutMode = CellLayoutMode.UseColumns Then
            xRange.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom).LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlLineStyleNone
        End If
    End Sub
    ''' <summary>
    ''' Fills the merged preview range with the row's PreviewRowText. GetConditionFormatStyle is
    ''' called with the first cell and True, and its result is passed ahead of the grid and table
    ''' preview styles.
    ''' </summary>
    Public Shared Sub GetPreviewRowStyle(ByRef row As GridEXRow, ByRef xRange As Microsoft.Office.Interop.Excel.Range)
        Dim tFormatStyle As GridEXFormatStyle
        xRange.Merge()
        tFormatStyle = ExtractExcelStyle(row.GridEX, xRange, True, GetConditionFormatStyle(row.Cells(0), True), row.GridEX.PreviewRowFormatStyle, row.Table.PreviewRowFormatStyle)
        xRange.Value() = row.PreviewRowText
        If row.Table.RowHeight > -1 Then xRange.RowHeight = row.Table.RowHeight
        xRange.WrapText = False
    End Sub
    ''' <summary>
    ''' Writes InnerText into a group-row styled range. BorderBottom and BorderRight remove those
    ''' edges rather than drawing them, which lets indent cells join visually with the lines above
    ''' and beside them.
    ''' </summary>
    Public Shared Sub GetGroupStyle(ByRef grp As GridEXGroup, ByVal InnerText As String, ByRef xRange As Microsoft.Office.Interop.Excel.Range, Optional ByVal BorderBottom As Boolean = False, Optional ByVal BorderRight As Boolean = False)
        Dim tFormatStyle As GridEXFormatStyle
        xRange.Merge()
        tFormatStyle = ExtractExcelStyle(grp.Table.GridEX, xRange, False, grp.Table.GridEX.GroupRowFormatStyle, grp.Table.GroupRowFormatStyle, grp.Column.GroupRowStyle)
        xRange.Value() = InnerText
        If grp.Table.RowHeight > -1 Then xRange.RowHeight = grp.Table.RowHeight
        xRange.WrapText = False
        If BorderBottom Then
            xRange.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom).LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlLineStyleNone
        End If
        If BorderRight Then
            xRange.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeRight).LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlLineStyleNone
        End If
    End Sub
End Class
