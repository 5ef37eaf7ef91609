' Exports one grid table into an Excel worksheet, keeping its on-screen column order, group
' indentation and row kinds. BuildColumnLayout writes a header line first, then walks the grid's
' rows once and writes one worksheet line per group header, record, preview, group footer or total
' row. Cell formatting is handed to the Get...Style helpers. Every line is laid out as
' Groups.Count indent columns followed by the visible data columns, so values line up across row
' kinds. A progress form follows the rows and is closed however the export ends.
Imports System
Imports System.Drawing
Imports System.Web.Mail
Imports System.Windows.Forms
Imports System.Drawing.Printing
Imports System.Data.OleDb
Imports Microsoft.VisualBasic

Imports System.Runtime.InteropServices

Imports Janus.Data
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports Janus.Windows.UI
Imports Janus.Windows.UI.CommandBars
Imports Janus.Windows.UI.Dock
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Act.Utilities

Imports Excel = Microsoft.Office.Interop.Excel

Partial Public Class GridExFunctions

#Region " EXCEL HELPER FUNCTIONS "

    ''' <summary>
    ''' Writes the layout of the given grid table into the Excel worksheet, row by row.
    ''' </summary>
    ''' <param name="tbl">The GridEX table to export.</param>
    ''' <param name="xWorksheet">The Excel worksheet that receives the layout.</param>
    ''' <param name="SelectionOnly">When True only the selected rows are exported.</param>
    ''' <remarks></remarks>
    Public Shared Sub BuildColumnLayout(ByRef tbl As GridEXTable, ByRef xWorksheet As Excel.Worksheet, Optional ByVal SelectionOnly As Boolean = False)
        Dim Cell As GridEXCell
        Dim Col As GridEXColumn
        Dim FirstCol As Boolean
        Dim Grp As GridEXGroup
        Dim i, j As Integer
        ' The progress maximum is the grid's full row count, because a step is taken for every
        ' row, exported or not.
        Dim frm As New frmProgressBar
        frm.Text = "Export to Excel Spreadsheet"
        frm.ProgressBar1.Maximum = tbl.GridEX.RowCount
        frm.Visible = True
        frm.Show()
        frm.Refresh()
        ' The Finally block closes the progress form even when an Excel call throws part way
        ' through.
        Try
        Dim Row As GridEXRow
        Dim ColCount As Long
        ' xCell is the current write position: NextCol moves it after each written cell and CrLf
        ' moves it to the next line.
        Dim xCell As New ExcelCell
        ColCount = 0
        Dim xRange As Excel.Range

        ' ColCount holds the number of visible, positioned columns. It sets the width of the
        ' caption and preview spans below.
        For Each Col In tbl.Columns
            If Not IsNothing(Col) AndAlso (Col.Visible And Col.Position >= 0) Then ColCount += 1
        Next

        ' Without column headers no header cells are written, but the CrLf below still leaves the
        ' first line empty.
        If tbl.GridEX.ColumnHeaders Then
            FirstCol = True
            For i = 0 To tbl.Columns.Count - 1
                ' Columns are read by display position, not collection order, so the sheet matches
                ' what the user sees. Positions with no column are skipped.
                Col = tbl.Columns.GetColumnInPosition(i)
                If Not IsNothing(Col) AndAlso (Col.Visible And Col.Position >= 0) Then
                    If FirstCol Then
                        ' The first header cell spans the group indent columns plus its own
                        ' column. For 2 groups it covers 3 cells.
                        xRange = xWorksheet.Range(xCell.Cell, xCell.GetRange(Col.Table.Groups.Count + 1, 1))
                        GetHeaderStyle(Col, xRange, FirstCol)
                        ' The indent columns are narrowed to width 2 so they act as gutters.
                        If Col.Table.Groups.Count > 0 Then xWorksheet.Range(xCell.Cell, xCell.GetRange(Col.Table.Groups.Count, 1)).ColumnWidth = 2
                        xCell.NextCol(Col.Table.Groups.Count + 1)
                    Else
                        xRange = xWorksheet.Range(xCell.Cell)
                        GetHeaderStyle(Col, xRange, FirstCol)
                        xCell.NextCol(1)
                    End If
                    FirstCol = False
                End If
            Next
        End If
        xCell.CrLf()

        For i = 0 To tbl.GridEX.RowCount - 1
            frm.ProgressBar1.PerformStep()
            Row = tbl.GridEX.GetRow(i)
            ' When SelectionOnly is False every row passes. Otherwise only selected rows are
            ' written.
            If Not SelectionOnly Or SelectionOnly And Row.Selected Then
                ' Only rows of the exported table are written. Rows whose table key differs, such
                ' as child-table rows, are skipped.
                If Row.Table.Key = tbl.Key Then
                    Select Case Row.RowType
                        Case RowType.GroupHeader
                            ' Each outer group gets one indent cell, then this group's marker
                            ' cell, then a caption span. For 2 groups and the inner header (index
                            ' 1): 1 indent cell, 1 marker cell, and a span of 2 - 2 + ColCount =
                            ' ColCount cells. For the outer header (index 0): 0 indent cells, 1
                            ' marker cell, and a span of ColCount + 1. Either way the line is
                            ' Groups.Count + ColCount wide.
                            For Each Grp In Row.Table.Groups
                                If Grp.Index < Row.Group.Index Then
                                    xRange = xWorksheet.Range(xCell.Cell)
                                    GetGroupStyle(Grp, "", xRange, True, False)
                                    xCell.NextCol(1)
                                End If
                            Next
                            xRange = xWorksheet.Range(xCell.Cell)
                            GetGroupStyle(Row.Group, "", xRange, True, True)
                            xCell.NextCol(1)
                            xRange = xWorksheet.Range(xCell.Cell, xCell.GetRange(Row.Table.Groups.Count - (Row.Group.Index + 1) + ColCount, 1))
                            GetGroupStyle(Row.Group, Row.Group.HeaderCaption & ": " & Row.GroupCaption, xRange, False, False)
                        Case RowType.Record
                            ' A record is indented by one cell per group, so its first value sits
                            ' under the first column header.
                            For Each Grp In Row.Table.Groups
                                xRange = xWorksheet.Range(xCell.Cell)
                                GetGroupStyle(Grp, "", xRange, True, False)
                                xCell.NextCol(1)
                            Next
                            For j = 0 To Row.Table.Columns.Count - 1
                                Cell = Row.Cells(Row.Table.Columns.GetColumnInPosition(j))
                                If Not IsNothing(Cell) AndAlso (Cell.Column.Visible And Cell.Column.Position >= 0) Then
                                    xRange = xWorksheet.Range(xCell.Cell)
                                    GetRecordStyle(Cell, xRange)
                                    xCell.NextCol(1)
                                End If
                            Next
                            ' The preview text goes on its own worksheet line, indented like the
                            ' record, and spans all ColCount data columns.
                            If Row.PreviewRowVisible Then
                                xCell.CrLf()
                                For Each Grp In Row.Table.Groups
                                    xRange = xWorksheet.Range(xCell.Cell)
                                    GetGroupStyle(Grp, "", xRange, True, False)
                                    xCell.NextCol(1)
                                Next
                                xRange = xWorksheet.Range(xCell.Cell, xCell.GetRange(ColCount, 1))
                                GetPreviewRowStyle(Row, xRange)
                            End If
                        Case RowType.GroupFooter
                            For Each Grp In Row.Table.Groups
                                ' Groups up to the footer's own level get group-style cells. Only
                                ' strictly outer groups get the flag set. Deeper levels are filled
                                ' with total styling taken from the row's first cell.
                                If Grp.Index <= Row.Group.Index Then
                                    xRange = xWorksheet.Range(xCell.Cell)
                                    GetGroupStyle(Grp, "", xRange, (Grp.Index < Row.Group.Index), False)
                                Else
                                    xRange = xWorksheet.Range(xCell.Cell)
                                    GetGroupTotalStyle(Row.Cells(0), xRange, True, False)
                                End If
                                xCell.NextCol(1)
                            Next
                            For j = 0 To Row.Table.Columns.Count - 1
                                Cell = Row.Cells(Row.Table.Columns.GetColumnInPosition(j))
                                If Not IsNothing(Cell) AndAlso (Cell.Column.Visible And Cell.Column.Position >= 0) Then
                                    xRange = xWorksheet.Range(xCell.Cell)
                                    GetGroupTotalStyle(Cell, xRange, False, False)
                                    xCell.NextCol(1)
                                End If
                            Next
                        ' The grand total row mirrors the header line: its first visible cell
                        ' spans the indent columns plus one column, and the rest take one cell
                        ' each.
                        Case RowType.TotalRow
                            FirstCol = True
                            For j = 0 To Row.Table.Columns.Count - 1
                                Cell = Row.Cells(Row.Table.Columns.GetColumnInPosition(j))
                                If Not IsNothing(Cell) AndAlso (Cell.Column.Visible And Cell.Column.Position >= 0) Then
                                    If FirstCol Then
                                        xRange = xWorksheet.Range(xCell.Cell, xCell.GetRange(Cell.Column.Table.Groups.Count + 1, 1))
                                        GetTotalStyle(Cell, xRange, FirstCol)
                                        If Cell.Column.Table.Groups.Count > 0 Then xWorksheet.Range(xCell.Cell, xCell.GetRange(Cell.Column.Table.Groups.Count, 1)).ColumnWidth = 2
                                        xCell.NextCol(Cell.Column.Table.Groups.Count + 1)
                                    Else
                                        xRange = xWorksheet.Range(xCell.Cell)
                                        GetTotalStyle(Cell, xRange, FirstCol)
                                        xCell.NextCol(1)
                                    End If
                                    FirstCol = False
                                End If
                            Next
                    End Select
                    ' Every written row, whatever its kind, ends by moving to the next worksheet
                    ' line.
                    xCell.CrLf()
                End If
            End If
        Next
        Finally
        frm.Close()
        End Try
    End Sub

#End Region

    End Class
