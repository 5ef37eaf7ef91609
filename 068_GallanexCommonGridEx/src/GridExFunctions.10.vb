' Exports a Janus GridEX table to an Excel worksheet through Office interop, writing and styling
' each cell in turn. Both layout routines move one ExcelCell cursor along a row with NextCol and
' down to a new row with CrLf. They write the header rows first and then each grid row, and every
' row starts with one indent column per group of the table. Formatting is handed to the
' Get...Style helpers, which receive the exact Range to fill; GetColumnSetHeaderStyle is the one
' used for column set captions. A progress dialog is shown for the row loop and closed in a
' Finally block.
Imports System.Runtime.InteropServices

Imports System.Text.RegularExpressions

Imports Gallanex.Common
Imports Gallanex.Common.Utilities

Imports Janus.Data
Imports Janus.Windows
Imports Janus.Windows.EditControls
Imports Janus.Windows.GridEX
Imports Janus.Windows.Common
Imports Janus.Windows.CalendarCombo

Imports DevExpress.XtraEditors
Imports TextAlignment = Janus.Windows.GridEX.TextAlignment


Partial Public Class GridExFunctions

    ''' <summary>
    ''' Writes the table in its plain column layout. Header and total rows merge their first cell
    ''' over the group indent columns plus one. Group header captions merge across all the remaining
    ''' columns, so every kind of row ends in the same worksheet column. With SelectionOnly set,
    ''' only selected rows are exported.
    ''' </summary>
    Public Shared Sub BuildColumnLayout(ByRef tbl As GridEXTable, _
                                        ByRef xWorksheet As Microsoft.Office.Interop.Excel.Worksheet, _
                                        Optional ByVal SelectionOnly As Boolean = False)
        '------------------------------------------------------------------------
        Dim dlgProgress As frmProgressBar = New frmProgressBar
        dlgProgress.Text = "Export to Excel Spreadsheet"
        ' The maximum is the full grid row count, and the bar steps once for every row, exported
        ' or not, so it reaches the end when the loop does.
        dlgProgress.ProgressBar1.Maximum = tbl.GridEX.RowCount
        dlgProgress.Visible = True
        dlgProgress.Show()
        dlgProgress.Refresh()
        ' The Finally block closes the dialog even when an interop call throws partway through.
        ' Cells written before the failure stay in the worksheet.
        Try
        '------------------------------------------------------------------------
        Dim col As GridEXColumn
        Dim cell As GridEXCell
        Dim row As GridEXRow
        Dim grp As GridEXGroup
        Dim C As Integer
        Dim r As Integer
        '------------------------------------------------------------------------
        Dim xcl As ExcelCell = New ExcelCell
        Dim FirstIteration As Boolean
        ' Holds the width of the data area in worksheet columns, without the indent columns. Group
        ' caption merges and preview merges use it.
        Dim ColCount As Long = 0
        '------------------------------------------------------------------------
        For Each col In tbl.Columns
            ' Hidden columns and columns with a negative position are left out here and in every
            ' later pass, so the count matches the cells that are actually written.
            If Not IsNothing(col) Then
                If col.Visible And col.Position >= 0 Then ColCount += 1
            End If
        Next
        '------------------------------------------------------------------------
        If (tbl.GridEX.ColumnHeaders <> InheritableBoolean.False) Then
            FirstIteration = True
            ' Walking by position rather than collection order writes the columns in the order the
            ' grid shows them. A position can yield Nothing, which is why the result is checked.
            For C = 0 To tbl.Columns.Count - 1
                col = tbl.Columns.GetColumnInPosition(C)
                If Not IsNothing(col) Then
                    If col.Visible And col.Position >= 0 Then
                        If FirstIteration Then
                            ' With two groups, the first visible header merges three cells (two
                            ' indent columns plus its own), and the cursor then moves three
                            ' columns.
                            GetHeaderStyle(col, xWorksheet.Range(xcl.Cell, xcl.GetRange(col.Table.Groups.Count + 1, 1)), FirstIteration)
                            ' The indent columns are narrowed to width 2 here. Every later row
                            ' writes into those same worksheet columns.
                            If col.Table.Groups.Count > 0 Then xWorksheet.Range(xcl.Cell, xcl.GetRange(col.Table.Groups.Count, 1)).ColumnWidth = 2
                            xcl.NextCol(col.Table.Groups.Count + 1)
                        Else
                            GetHeaderStyle(col, xWorksheet.Range(xcl.Cell), FirstIteration)
                            xcl.NextCol()
                        End If
                        FirstIteration = False
                    End If
                End If
            Next
        End If
        ' Runs whether or not a header row was written, so the record rows start from the same
        ' cursor row in both cases.
        xcl.CrLf()
        '------------------------------------------------------------------------
        For r = 0 To tbl.GridEX.RowCount - 1
            ' Steps before any filtering, so rows skipped by selection or by table key still
            ' advance the bar.
            dlgProgress.ProgressBar1.PerformStep()
            row = tbl.GridEX.GetRow(r)
            ' When SelectionOnly is False every row passes. When it is True, only rows with
            ' Selected set are written.
            If Not SelectionOnly Or (SelectionOnly And row.Selected) Then
                '------------------------------------------------------------------------
                ' Apply table related filters...
                '------------------------------------------------------------------------
                If row.Table.Key = tbl.Key Then
                    Select Case row.RowType
                        '------------------------------------------------------------------------
                        ' Group Caption
                        '------------------------------------------------------------------------
                        Case RowType.GroupHeader
                            ' A group header gets one indent cell for each outer group (lower
                            ' Index), then one cell for its own group, then the caption.
                            For Each grp In row.Table.Groups
                                If grp.Index < row.Group.Index Then
                                    GetGroupStyle(grp, "", xWorksheet.Range(xcl.Cell), True, False)
                                    xcl.NextCol()
                                End If
                            Next
                            GetGroupStyle(row.Group, "", xWorksheet.Range(xcl.Cell), True, True)
                            xcl.NextCol()
                            ' The caption spans the groups after this one plus ColCount. Take two
                            ' groups and ColCount 5: a header of group 0 writes 1 cell and then a
                            ' caption 2-1+5 = 6 wide, 7 in all. A header of group 1 writes 2 cells
                            ' and then a caption 2-2+5 = 5 wide, also 7. Both match a record row
                            ' of 2 indent cells plus 5 data cells.
                            GetGroupStyle(row.Group, row.Group.HeaderCaption & ": " & row.GroupCaption, _
                                          xWorksheet.Range(xcl.Cell, xcl.GetRange(row.Table.Groups.Count - (row.Group.Index + 1) + ColCount, 1)), False, False)
                            '------------------------------------------------------------------------
                            ' Column Records
                            '------------------------------------------------------------------------
                        Case RowType.Record
                            ' A record fills every indent column with the group style before its
                            ' data cells, so the data lines up under the headers.
                            For Each grp In row.Table.Groups
                                GetGroupStyle(grp, "", xWorksheet.Range(xcl.Cell), True, False)
                                xcl.NextCol()
                            Next
                            '---------------------------
                            For C = 0 To row.Table.Columns.Count - 1
                                ' The cell is looked up through the column that sits at that
                                ' position. A missing cell writes nothing and does not move the
                                ' cursor.
                                cell = row.Cells(row.Table.Columns.GetColumnInPosition(C))
                                If Not IsNothing(cell) Then
                                    If cell.Column.Visible And cell.Column.Position >= 0 Then
                                        GetRecordStyle(cell, xWorksheet.Range(xcl.Cell))
                                        xcl.NextCol()
                                    End If
                                End If
                            Next
                            '---------------------------
                            ' Preview Row
                            '----------------------------------
                            If row.PreviewRowVisible Then
                                xcl.CrLf()
                                For Each grp In row.Table.Groups
                                    GetGroupStyle(grp, "", xWorksheet.Range(xcl.Cell), True, False)
                                    xcl.NextCol()
                                Next
                                GetPreviewRowStyle(row, xWorksheet.Range(xcl.Cell, xcl.GetRange(ColCount, 1)))
                            End If
                            '------------------------------------------------------------------------
                            ' Group Totals...
                            '------------------------------------------------------------------------
                        Case RowType.GroupFooter
                            ' Groups up to and including the footer's own group get the group
                            ' style: outer groups with True, the footer's own group with False.
                            ' Deeper groups' indent columns take the group total style instead.
                            For Each grp In row.Table.Groups
                                If grp.Index <= row.Group.Index Then
                                    GetGroupStyle(grp, "", xWorksheet.Range(xcl.Cell), (grp.Index < row.Group.Index), False)
                                Else
                                    ' The first cell of the footer row is passed only to style the
                                    ' indent columns of deeper groups.
                                    cell = row.Cells(0)
                                    GetGroupTotalStyle(cell, xWorksheet.Range(xcl.Cell), True, False)
                                End If
                                xcl.NextCol()
                            Next
                            '----------------------------------
                            ' Group Totals related by column...
                            '----------------------------------
                            For C = 0 To row.Table.Columns.Count - 1
                                cell = row.Cells(row.Table.Columns.GetColumnInPosition(C))
                                If Not IsNothing(cell) Then
                                    If cell.Column.Visible And cell.Column.Position >= 0 Then
                                        GetGroupTotalStyle(cell, xWorksheet.Range(xcl.Cell), False, False)
                                        xcl.NextCol()
                                    End If
                                End If
                            Next
                            '------------------------------------------------------------------------
                            ' Column Totals...
                            '------------------------------------------------------------------------
                        Case RowType.TotalRow

                            ' The total row repeats the header's pattern: its first visible cell
                            ' merges across the indent columns plus its own column.
                            FirstIteration = True
                            For C = 0 To row.Table.Columns.Count - 1
                                cell = row.Cells(row.Table.Columns.GetColumnInPosition(C))
                                If Not IsNothing(cell) Then
                                    If cell.Column.Visible And cell.Column.Position >= 0 Then
                                        If FirstIteration Then
                                            GetTotalStyle(cell, xWorksheet.Range(xcl.Cell, xcl.GetRange(cell.Column.Table.Groups.Count + 1, 1)), FirstIteration)
                                            If cell.Column.Table.Groups.Count > 0 Then xWorksheet.Range(xcl.Cell, xcl.GetRange(cell.Column.Table.Groups.Count, 1)).ColumnWidth = 2
                                            xcl.NextCol(cell.Column.Table.Groups.Count + 1)
                                        Else
                                            GetTotalStyle(cell, xWorksheet.Range(xcl.Cell), FirstIteration)
                                            xcl.NextCol()
                                        End If
                                        FirstIteration = False
                                    End If
                                End If
                            Next
                    End Select
                    ' This sits after End Select, so a row of any other type still moves the
                    ' cursor down and leaves an empty worksheet row.
                    xcl.CrLf()
                End If
            End If
        Next
        Finally
        ' Runs whether the export finished or an exception left the loop.
        dlgProgress.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Writes the table in its column-set layout. Each grid record takes ColumnSetRowCount
    ''' worksheet rows, and each column fills a ColSpan by RowSpan block. cs(r, c) gives the column
    ''' at set row r, slot c, and a column that spans slots comes back for each of them. Comparing a
    ''' slot with its left and upper neighbours is how the code writes each block only once and
    ''' skips the columns it already covers.
    ''' </summary>
    Public Shared Sub BuildColumnSetLayout(ByRef tbl As GridEXTable, _
                                           ByRef xWorksheet As Microsoft.Office.Interop.Excel.Worksheet, _
                                           Optional ByVal SelectionOnly As Boolean = False)
        '------------------------------------------------------------------------
        Dim dlgProgress As frmProgressBar = New frmProgressBar
        dlgProgress.Text = "Export to Excel Spreadsheet"
        dlgProgress.ProgressBar1.Maximum = tbl.GridEX.RowCount
        dlgProgress.Visible = True
        dlgProgress.Show()
        dlgProgress.Refresh()
        Try
        '------------------------------------------------------------------------
        Dim cs As GridEXColumnSet = New GridEXColumnSet
        Dim col As GridEXColumn
        Dim cell As GridEXCell
        Dim row As GridEXRow
        Dim grp As GridEXGroup
        Dim R As Integer
        Dim i As Integer
        Dim r2 As Integer
        Dim c2 As Integer
        '------------------------------------------------------------------------
        Dim xcl As ExcelCell = New ExcelCell
        Dim FirstIteration As Boolean
        Dim ColCount As Long = 0
        '------------------------------------------------------------------------
        ' Set the initial value for ColCount
        '------------------------------------------------------------------------
        For Each cs In tbl.ColumnSets
            If Not IsNothing(cs) Then
                If cs.Visible And cs.Position >= 0 Then
                    ColCount += cs.ColumnCount
                End If
            End If
        Next
        '------------------------------------------------------------------------
        If (tbl.GridEX.ColumnHeaders <> InheritableBoolean.False) Then
            FirstIteration = True
            '------------------------------------------------------------------------
            ' ColumnSet Captions
            '------------------------------------------------------------------------
            For R = 0 To tbl.ColumnSets.Count - 1
                cs = tbl.ColumnSets.GetColumnSetInPosition(R)
                If Not IsNothing(cs) Then
                    If cs.Visible And cs.Position >= 0 Then
                        '------------------------------------------------------------------------
                        ' Condition for groups + column set...
                        '------------------------------------------------------------------------
                        GetColumnSetHeaderStyle(cs, xWorksheet.Range(xcl.Cell, xcl.GetRange(cs.ColumnCount + IIf(FirstIteration, cs.Table.Groups.Count, 0), 1)), FirstIteration)
                        xcl.NextCol(cs.ColumnCount + IIf(FirstIteration, cs.Table.Groups.Count, 0))
                        FirstIteration = False
                    End If
                End If
            Next

            '------------------------------------------------------------------------
            ' Columns inside the ColumnSets
            '------------------------------------------------------------------------
            xcl.CrLf()
            ' There is one worksheet header row per set row. FirstIteration resets on each one, so
            ' the first block of every row also takes in the indent columns.
            For r2 = 0 To tbl.ColumnSetRowCount - 1
                FirstIteration = True
                For R = 0 To tbl.ColumnSets.Count - 1
                    cs = tbl.ColumnSets.GetColumnSetInPosition(R)
                    If Not IsNothing(cs) Then
                        If cs.Visible And cs.Position >= 0 Then
                            For c2 = 0 To cs.ColumnCount - 1
                                col = cs(r2, c2)
                                ' A slot that continues a block from its left neighbour is skipped
                                ' without moving the cursor. The block's ColSpan already moved the
                                ' cursor past it.
                                If c2 = 0 OrElse col IsNot cs(r2, c2 - 1) Then
                                    ' Only the column's top row writes the merged block,
                                    ' ColSpan columns wide and RowSpan rows tall. In a later
                                    ' row the cell is already inside that merge, so nothing is
                                    ' written and the cursor moves past its ColSpan columns,
                                    ' and past the group indent columns where it was first.
                                    If r2 = 0 OrElse col IsNot cs(r2 - 1, c2) Then
                                        If FirstIteration Then
                                            GetHeaderStyle(col, xWorksheet.Range(xcl.Cell, xcl.GetRange(col.Table.Groups.Count + col.ColSpan, col.RowSpan)), FirstIteration)
                                            If col.Table.Groups.Count > 0 Then xWorksheet.Range(xcl.Cell, xcl.GetRange(col.Table.Groups.Count, 1)).ColumnWidth = 2
                                            xcl.NextCol(col.ColSpan + col.Table.Groups.Count)
                                        Else
                                            GetHeaderStyle(col, xWorksheet.Range(xcl.Cell, xcl.GetRange(col.ColSpan, col.RowSpan)), FirstIteration)
                                            xcl.NextCol(col.ColSpan)
                                        End If
                                        FirstIteration = False
                                    Else
                                        xcl.NextCol(col.ColSpan + IIf(FirstIteration, col.Table.Groups.Count, 0))
                                        FirstIteration = False
                                    End If
                                End If
                            Next
                        End If
                    End If
                Next
                xcl.CrLf()
            Next
        End If
        '------------------------------------------------------------------------
        For R = 0 To tbl.GridEX.RowCount - 1
            dlgProgress.ProgressBar1.PerformStep()
            row = tbl.GridEX.GetRow(R)
            If Not SelectionOnly Or (SelectionOnly And row.Selected) Then
                '------------------------------------------------------------------------
                ' Apply table related filters...
                '------------------------------------------------------------------------
                If row.Table.Key = tbl.Key Then
                    Select Case row.RowType
                        '------------------------------------------------------------------------
                        ' Group Caption
                        '------------------------------------------------------------------------
                        Case RowType.GroupHeader
                            For Each grp In row.Table.Groups
                                If grp.Index < row.Group.Index Then
                                    GetGroupStyle(grp, "", xWorksheet.Range(xcl.Cell), True, False)
                                    xcl.NextCol()
                                End If
                            Next
                            GetGroupStyle(row.Group, "", xWorksheet.Range(xcl.Cell), True, True)
                            xcl.NextCol()
                            ' The caption width is worked out as in the plain layout, with
                            ' ColCount here being the total slot width of the visible sets.
                            GetGroupStyle(row.Group, row.Group.HeaderCaption & ": " & row.GroupCaption, _
                                          xWorksheet.Range(xcl.Cell, xcl.GetRange(row.Table.Groups.Count - (row.Group.Index + 1) + ColCount, 1)), False, False)
                            xcl.CrLf()
                            '------------------------------------------------------------------------
                            ' Column Records
                            '------------------------------------------------------------------------
                        Case RowType.Record
                            ' A record is written as ColumnSetRowCount worksheet rows. Each row
                            ' starts with its own full set of indent cells, so no FirstIteration
                            ' offset is needed.
                            For r2 = 0 To row.Table.ColumnSetRowCount - 1
                                For Each grp In row.Table.Groups
                                    GetGroupStyle(grp, "", xWorksheet.Range(xcl.Cell), True, False)
                                    xcl.NextCol()
                                Next
                                '---------------------------
                                For i = 0 To row.Table.ColumnSets.Count - 1
                                    cs = row.Table.ColumnSets.GetColumnSetInPosition(i)
                                    If Not IsNothing(cs) Then
                                        If cs.Visible And cs.Position >= 0 Then
                                            For c2 = 0 To cs.ColumnCount - 1
                                                col = cs(r2, c2)
                                                ' The cell is looked up for every slot, but only the
                                                ' block's top-left slot writes it.
                                                cell = row.Cells(col)
                                                If c2 = 0 OrElse col IsNot cs(r2, c2 - 1) Then
                                                    If r2 = 0 OrElse col IsNot cs(r2 - 1, c2) Then
                                                        ' The range is merged ColSpan columns by RowSpan
                                                        ' rows, so it also fills the same columns in the set
                                                        ' rows below.
                                                        GetRecordStyle(cell, xWorksheet.Range(xcl.Cell, xcl.GetRange(col.ColSpan, col.RowSpan)))
                                                        xcl.NextCol(col.ColSpan)
                                                    Else
                                                        ' For a slot covered by a block from an upper set
                                                        ' row, the cursor only skips the columns that block
                                                        ' already takes up in this worksheet row.
                                                        xcl.NextCol(col.ColSpan)
                                                    End If
                                                End If
                                            Next
                                        End If
                                    End If
                                Next
                                xcl.CrLf()
                            Next
                            ' The last set row already ended with CrLf, so the preview starts on a
                            ' fresh row without another CrLf before it.
                            If row.PreviewRowVisible Then
                                For Each grp In row.Table.Groups
                                    GetGroupStyle(grp, "", xWorksheet.Range(xcl.Cell), True, False)
                                    xcl.NextCol()
                                Next
                                GetPreviewRowStyle(row, xWorksheet.Range(xcl.Cell, xcl.GetRange(ColCount, 1)))
                                xcl.CrLf()
                            End If
                            '------------------------------------------------------------------------
                            ' Group Totals...
                            '------------------------------------------------------------------------
                        Case RowType.GroupFooter

                            For r2 = 0 To row.Table.ColumnSetRowCount - 1
                                For Each grp In row.Table.Groups
                                    If grp.Index <= row.Group.Index Then
                                        ' The flag is True for outer groups, and for the footer's
                                        ' own group on every set row except the last. With 3 set
                                        ' rows, the own group gets True, True, then False.
                                        GetGroupStyle(grp, "", xWorksheet.Range(xcl.Cell), (grp.Index < row.Group.Index) Or r2 < row.Table.ColumnSetRowCount - 1, False)
                                    Else
                                        cell = row.Cells(0)
                                        ' Indent columns of deeper groups get True as the last
                                        ' argument on every set row except the last one.
                                        GetGroupTotalStyle(cell, xWorksheet.Range(xcl.Cell), True, r2 < row.Table.ColumnSetRowCount - 1)
                                    End If
                                    xcl.NextCol()
                                Next

                                For i = 0 To row.Table.ColumnSets.Count - 1
                                    cs = row.Table.ColumnSets.GetColumnSetInPosition(i)
                                    If Not IsNothing(cs) Then
                                        If cs.Visible And cs.Position >= 0 Then
                                            For c2 = 0 To cs.ColumnCount - 1
                                                col = cs(r2, c2)
                                                cell = row.Cells(col)
                                                If c2 = 0 OrElse col IsNot cs(r2, c2 - 1) Then
                                                    If r2 = 0 OrElse col IsNot cs(r2 - 1, c2) Then
                                                        ' The last argument is True when the block ends
                                                        ' above the final set row. With 3 set rows, a column
                                                        ' at row 0 with RowSpan 2 gives 0+2<3, True; a
                                                        ' column at row 1 with RowSpan 2 gives 3<3, False.
                                                        GetGroupTotalStyle(cell, xWorksheet.Range(xcl.Cell, xcl.GetRange(col.ColSpan, col.RowSpan)), False, col.ColumnSetRow + col.RowSpan < col.Table.ColumnSetRowCount)
                                                        xcl.NextCol(col.ColSpan)
                                                    Else
                                                        xcl.NextCol(col.ColSpan)
                                                    End If
                                                End If
                                            Next
                                        End If
                                    End If
                                Next
                                xcl.CrLf()
                            Next

                            '------------------------------------------------------------------------
                            ' Column Totals...
                            '------------------------------------------------------------------------
                        Case RowType.TotalRow
                            ' The total row writes no separate indent cells. In each set row, the
                            ' first block written merges across the indent columns, just as in the
                            ' header.
                            For r2 = 0 To row.Table.ColumnSetRowCount - 1

                                FirstIteration = True
                                For i = 0 To row.Table.ColumnSets.Count - 1
                                    cs = row.Table.ColumnSets.GetColumnSetInPosition(i)
                                    If Not IsNothing(cs) Then
                                        If cs.Visible And cs.Position >= 0 Then
                                            For c2 = 0 To cs.ColumnCount - 1
                                                col = cs(r2, c2)
                                                cell = row.Cells(col)
                                                If c2 = 0 OrElse col IsNot cs(r2, c2 - 1) Then
                                                    If r2 = 0 OrElse col IsNot cs(r2 - 1, c2) Then
                                                        If FirstIteration Then
                                                            GetTotalStyle(cell, xWorksheet.Range(xcl.Cell, xcl.GetRange(col.Table.Groups.Count + col.ColSpan, col.RowSpan)), FirstIteration)
                                                            xcl.NextCol(col.ColSpan + col.Table.Groups.Count)
                                                        Else
                                                            GetTotalStyle(cell, xWorksheet.Range(xcl.Cell, xcl.GetRange(col.ColSpan, col.RowSpan)), FirstIteration)
                                                            xcl.NextCol(col.ColSpan)
                                                        End If
                                                        FirstIteration = False
                                                    Else
                                                        ' When the row's first slot continues a block from
                                                        ' above, the cursor also skips the indent columns,
                                                        ' so later blocks in the row stay aligned with the
                                                        ' header.
                                                        xcl.NextCol(col.ColSpan + IIf(FirstIteration, col.Table.Groups.Count, 0))
                                                        FirstIteration = False
                                                    End If
                                                End If
                                            Next
                                        End If
                                    End If
                                Next
                                xcl.CrLf()
                            Next
                    End Select
                End If
            End If
        Next
        Finally
        ' Runs whether the export finished or an exception left the loop.
        dlgProgress.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Writes one column set caption into the given range. The range is merged first, so the
    ''' styling, the text and the row height all apply to the whole block.
    ''' </summary>
    Public Shared Sub GetColumnSetHeaderStyle(ByRef cs As GridEXColumnSet, _
                                              ByRef xRange As Microsoft.Office.Interop.Excel.Range, _
                                              Optional ByVal FirstColumnSet As Boolean = False)

        xRange.Merge()

        ' The grid-wide header style, the table's header style and the set's own style are passed
        ' together, and ExtractExcelStyle applies them to the merged range.
        ExtractExcelStyle(cs.Table.GridEX, xRange, False, _
                          {cs.Table.GridEX.HeaderFormatStyle, _
                           cs.Table.HeaderFormatStyle, _
                           cs.HeaderStyle})
        ' Far and Near are mirrored whenever RightToLeft is anything other than No, Inherit
        ' included. General is handled the same way as Near. Any other value leaves the horizontal
        ' alignment unchanged here.
        Select Case cs.HeaderAlignment
            Case TextAlignment.Center
                xRange.HorizontalAlignment = Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignCenter
            Case TextAlignment.Far
                xRange.HorizontalAlignment = IIf(cs.Table.GridEX.RightToLeft <> RightToLeft.No, Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignLeft, Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignRight)
            Case TextAlignment.Near
                xRange.HorizontalAlignment = IIf(cs.Table.GridEX.RightToLeft <> RightToLeft.No, Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignRight, Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignLeft)
            Case TextAlignment.General
                xRange.HorizontalAlignment = IIf(cs.Table.GridEX.RightToLeft <> RightToLeft.No, Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignRight, Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignLeft)
        End Select
        xRange.VerticalAlignment = Microsoft.Office.Interop.Excel.XlVAlign.xlVAlignCenter
        xRange.Value = cs.Caption
        xRange.WrapText = True
        ' A RowHeight of -1 is replaced by 15. The result is multiplied by HeaderLines, so -1 with
        ' 2 lines gives 30, and 18 with 1 line gives 18. Excel applies this height to every
        ' worksheet row in the range.
        xRange.RowHeight = IIf(cs.Table.RowHeight = -1, 15, cs.Table.RowHeight) * cs.Table.HeaderLines
    End Sub

End Class
