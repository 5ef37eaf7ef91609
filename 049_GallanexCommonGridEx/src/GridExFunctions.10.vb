' Exports a Janus GridEX to Excel in two ways. One routine hands the grid to the library's
' GridEXExporter and writes to a file chosen by the caller or through a save dialog. The other two
' walk the grid rows themselves and style cells of an Excel interop worksheet. Both layout
' routines show a progress form sized to the grid's row count, anchor every Range on an ExcelCell
' cursor that NextCol and CrLf advance, and put one group indent column per grouping level before
' the data columns. BuildColumnLayout writes one worksheet line per exported row, while
' BuildColumnSetLayout writes one line per column set row and merges blocks by ColSpan and
' RowSpan.
#Region " Imports "

Imports System
Imports System.IO
Imports System.Web
Imports System.Web.Security
Imports System.Text.RegularExpressions
Imports System.Security.Principal
Imports System.Security.Cryptography
Imports System.Windows.Forms

Imports Gallanex.Interfaces
Imports Gallanex.Views
Imports Gallanex.Services

Imports Act.UI
Imports Act.Framework

Imports Janus.Windows.GridEX

#End Region

Partial Public Class GridExFunctions

#Region "Excel Export"

    ''' <summary>
    ''' Returns the path written, or an empty string when the user declines the large-export prompt,
    ''' cancels the save dialog or a non-IO error occurs. IO failures go to a retry through the
    ''' two-argument overload. Grid is only read here, although it is passed ByRef.
    ''' </summary>
    Public Shared Function ExportToExcelGridEXExporter(ByRef Grid As Janus.Windows.GridEX.GridEX, _
                                                       ByVal OutputFile As String, _
                                                       ByVal ExportMode As Janus.Windows.GridEX.ExportMode, _
                                                       ByVal IncludeChildTables As Boolean, _
                                                       ByVal IncludeCollapsedRows As Boolean, _
                                                       ByVal IncludeExcelProcessingInstruction As Boolean, _
                                                       ByVal IncludeFormatStyle As Boolean, _
                                                       ByVal IncludeHeaders As Boolean) As String

        ' Created only after the prompt and the file choice, so a cancelled export never builds an
        ' exporter.
        Dim objXLS As Janus.Windows.GridEX.Export.GridEXExporter
        Dim ExportStream As FileStream

        ' The order of the two Catch clauses matters: IOException derives from Exception, so the
        ' IOException clause must come first or the general clause would take every IO failure and
        ' skip the retry.
        Try

            ' add a warning to the user for large amounts of data
            If Grid.RowCount > 1000 Then
                ' The prompt defaults to No (Button2), so pressing Enter cancels. The count uses
                ' the n0 format, so 25000 rows shows as "25,000" under a culture with comma
                ' grouping.
                If MessageBox.Show("Do you want to export " & _
                    Grid.RowCount.ToString("n0") & " " & _
                    "records?" & ControlChars.Cr & _
                    "" & ControlChars.Cr & _
                    "This may take a minute or two to export.", _
                    "Gallanex.UI.Impact", MessageBoxButtons.YesNo, _
                    MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = _
                    Windows.Forms.DialogResult.No Then

                    ' An empty string is what callers get on cancel; no file is created.
                    Return String.Empty

                End If

            End If

            ' Or evaluates both sides. When OutputFile is Nothing, the string comparison treats it
            ' as an empty string and does not throw. A caller passing exactly that literal path
            ' gets the save dialog, just as with Nothing, and that path is never written.
            If OutputFile Is Nothing Or OutputFile = "C:\export.xls" Then

                ' The dialog opens in the user's Personal (Documents) folder. RestoreDirectory
                ' puts the process's current directory back after the dialog closes.
                Dim dlgExport As New SaveFileDialog()
                dlgExport.Filter = "Excel (*.xls)|*.xls"
                dlgExport.InitialDirectory = _
                    System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)
                dlgExport.FilterIndex = 1
                dlgExport.RestoreDirectory = True

                ' Any result other than OK, such as Cancel, ends the export with an empty string.
                If dlgExport.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    OutputFile = dlgExport.FileName
                Else
                    Return String.Empty
                End If

            End If

            ' Each export option is copied straight from the matching parameter. The exporter
            ' reads the grid passed in, including its current rows, grouping and layout.
            objXLS = New Janus.Windows.GridEX.Export.GridEXExporter
            objXLS.GridEX = Grid
            objXLS.ExportMode = ExportMode
            objXLS.IncludeChildTables = IncludeChildTables
            objXLS.IncludeCollapsedRows = IncludeCollapsedRows
            objXLS.IncludeExcelProcessingInstruction = IncludeExcelProcessingInstruction
            objXLS.IncludeFormatStyle = IncludeFormatStyle
            objXLS.IncludeHeaders = IncludeHeaders

            ' FileMode.Create replaces an existing file or creates a new one. If the file cannot
            ' be opened, for example because another process holds it, the constructor throws an
            ' IOException that lands in the first Catch.
            ExportStream = New FileStream(OutputFile, FileMode.Create, _
                FileAccess.ReadWrite, FileShare.ReadWrite)

            ' Close runs in Finally so the file handle is released even when Export throws; that
            ' exception still reaches the outer Catch clauses afterwards.
            Try
                objXLS.Export(ExportStream)
            Finally
                ExportStream.Close()
            End Try

        Catch ex As System.IO.IOException

            ' Shown for any IOException raised while opening or writing the file. OutputFile still
            ' holds the failed path when the message is built.
            MessageBox.Show("The file " & OutputFile & _
                " is open in Excel" & ControlChars.Cr & _
                "" & ControlChars.Cr & _
                "Please save your export file to a different location.", _
                "Export", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Try

                ' The result of the two-argument overload replaces OutputFile and becomes this
                ' method's return value.
                OutputFile = ExportToExcelGridEXExporter(Grid, Nothing)

            Catch exi As Exception

                ' If the retry throws, its message is shown and the method returns an empty string
                ' through the final Return.
                MessageBox.Show(exi.Message, _
                    "Export", MessageBoxButtons.OK, MessageBoxIcon.Information)
                OutputFile = String.Empty

            End Try

        Catch ex As Exception

            ' Log the error
            Utilities.LogError.Write(ex, "ExportToExcelGridEXExporter")

            ' Return an empty string (because the output file could not be written)
            Return String.Empty

        End Try

        ' Done...
        Return OutputFile

    End Function

    ''' <summary>
    ''' A routine to render the grid column layout into an Excel spreadsheet
    ''' </summary>
    ''' <param name="SelectionOnly">False to export the complete table to excel; otherwise True to export selected rows only.</param>
    Public Shared Sub BuildColumnLayout(ByRef tbl As GridEXTable, _
                                        ByRef xWorksheet As Microsoft.Office.Interop.Excel.Worksheet, _
                                        Optional ByVal SelectionOnly As Boolean = False)

        Dim c As GridEXCell
        Dim cm As GridEXColumn
        Dim s As Boolean
        Dim ct As GridEXGroup
        Dim i As Integer
        Dim r As Integer
        ' The progress form is shown before the Try, with its maximum set to the grid's total row
        ' count. It is stepped once per grid row, whether or not that row is exported.
        Dim frm As New Utilities.frmProgressBar

        frm.Text = "Export to Excel Spreadsheet"
        frm.ProgressBar1.Maximum = tbl.GridEX.RowCount
        frm.Visible = True
        frm.Show()
        frm.Refresh()

        Dim row As GridEXRow
        ' Counts only visible columns with a non-negative Position, so group header captions and
        ' preview rows reach the last data column. For example, five columns with one hidden give
        ' 4.
        Dim columnCount As Int64
        Try
        ' A new ExcelCell is created for each call, so every export starts from the cursor's
        ' initial position. All ranges below are taken relative to .Cell. Each NextCol step must
        ' equal the width just styled, or later cells drift out of line with the header.
        With New ExcelCell
            columnCount = 0
            For Each cm In tbl.Columns
                If Not IsNothing(cm) Then
                    If cm.Visible And cm.Position >= 0 Then
                        columnCount = columnCount + 1
                    End If
                End If
            Next

            ' With column headers off, no header cells are styled, but the CrLf below still runs.
            If tbl.GridEX.ColumnHeaders Then
                ' Loop for the column headers
                s = True
                For i = 0 To tbl.Columns.Count - 1
                    ' Walking by position rather than collection order makes the sheet follow the
                    ' column order shown in the grid.
                    cm = tbl.Columns.GetColumnInPosition(i)

                    If Not IsNothing(cm) Then
                        If cm.Visible And cm.Position >= 0 Then

                            ' s is True only for the first visible column. Its header is widened
                            ' over the group indent columns so the header line is as wide as data
                            ' lines, which start with one indent cell per group. With 2 groups,
                            ' the first header spans 3 cells, the 2 indent columns get width 2,
                            ' and the cursor moves 3.
                            If s Then
                                Dim cell_range As Microsoft.Office.Interop.Excel.Range = xWorksheet.Range(.Cell, .GetRange(((cm.Table.Groups.Count) + 1), 1))

                                GetHeaderStyle(cm, cell_range, s)

                                If cm.Table.Groups.Count > 0 Then
                                    xWorksheet.Range(.Cell, _
                                                     .GetRange(cm.Table.Groups.Count, 1)) _
                                        .ColumnWidth = 2
                                End If

                                .NextCol((cm.Table.Groups.Count) + 1)
                            Else
                                Dim cell_range As Microsoft.Office.Interop.Excel.Range = xWorksheet.Range(.Cell)

                                GetHeaderStyle(cm, cell_range, s)

                                .NextCol(1)
                            End If
                            s = False
                        End If
                    End If
                Next i
            End If 'If .GridEX.ColumnHeaders

            .CrLf()

            ' Loop for the rows
            For r = 0 To tbl.GridEX.RowCount - 1
                ' Steps for every grid row, including rows the filters below skip, so the bar
                ' reaches its maximum.
                frm.ProgressBar1.PerformStep()
                ' Rows come in several types, and the Select Case below sends each type to its own
                ' styling helper.
                row = tbl.GridEX.GetRow(r)

                ' Reduces to "not SelectionOnly, or the row is selected", so with SelectionOnly
                ' False every row passes.
                If Not SelectionOnly Or (SelectionOnly And row.Selected) Then
                    ' Rows belonging to any table other than tbl are skipped and write no line.
                    If row.Table.Key = tbl.Key Then
                        Select Case row.RowType
                            ' A group header writes indent cells for outer levels (lower Index),
                            ' then the group's own marker cell, then a caption. The caption width
                            ' Groups.Count - (Group.Index + 1) + columnCount gives every header
                            ' line the same width. With 3 groups and 4 columns, a level-0 header
                            ' gets 0 + 1 + 6 cells and a level-2 header gets 2 + 1 + 4, both 7.
                            Case RowType.GroupHeader
                                For Each ct In row.Table.Groups
                                    If ct.Index < row.Group.Index Then
                                        Dim c_range As Microsoft.Office.Interop.Excel.Range = xWorksheet.Range(.Cell)
                                        GetGroupStyle(ct, "", c_range, True, False)

                                        .NextCol(1)
                                    End If
                                Next
                                Dim c_range_g As Microsoft.Office.Interop.Excel.Range = xWorksheet.Range(.Cell)
                                GetGroupStyle(row.Group, "", c_range_g, True, True)

                                .NextCol(1)

                                ' The cursor is not moved past the caption, because the CrLf after
                                ' the Select Case starts the next line.
                                Dim c_range_t As Microsoft.Office.Interop.Excel.Range = xWorksheet.Range(.Cell, _
                                                 .GetRange((row.Table.Groups.Count - (row.Group.Index + 1) + columnCount), 1))
                                GetGroupStyle(row.Group, ((row.Group.HeaderCaption) & ": " & row.GroupCaption), c_range_t, False, False)

                            ' Records get one indent cell for every group level, then one cell per
                            ' visible column in display order, which matches the header line's
                            ' width.
                            Case RowType.Record
                                For Each ct In row.Table.Groups
                                    Dim c_range As Microsoft.Office.Interop.Excel.Range = xWorksheet.Range(.Cell)
                                    GetGroupStyle(ct, "", c_range, True, False)

                                    .NextCol(1)
                                Next

                                For i = 0 To row.Table.Columns.Count - 1
                                    ' Cells is indexed by the column found at position i, so each
                                    ' value lands under the header of the same position.
                                    c = row.Cells(row.Table.Columns.GetColumnInPosition(i)) '0-based
                                    If Not IsNothing(c) Then
                                        If c.Column.Visible And c.Column.Position >= 0 Then
                                            Dim c_range As Microsoft.Office.Interop.Excel.Range = xWorksheet.Range(.Cell)
                                            GetRecordStyle(c, c_range)

                                            .NextCol(1)
                                        End If
                                    End If
                                Next

                                ' The preview row goes on its own line below the record. It
                                ' repeats the indent cells, then spans columnCount cells, and the
                                ' CrLf after the Select Case ends it.
                                If row.PreviewRowVisible Then
                                    .CrLf()

                                    For Each ct In row.Table.Groups
                                        Dim c_range As Microsoft.Office.Interop.Excel.Range = xWorksheet.Range(.Cell)
                                        GetGroupStyle(ct, "", c_range, True, False)

                                        .NextCol(1)
                                    Next

                                    ' Preview Row
                                    Dim c_range_t As Microsoft.Office.Interop.Excel.Range = xWorksheet.Range(.Cell, _
                                                 .GetRange((columnCount), 1))
                                    GetPreviewRowStyle(row, c_range_t)
                                End If
                            Case RowType.GroupFooter
                                For Each ct In row.Table.Groups
                                    ' A footer line has one cell per group level. Levels up to the
                                    ' footer's own group use GetGroupStyle, with the flag True for
                                    ' outer levels and False for the footer's own level. Deeper
                                    ' levels use GetGroupTotalStyle on the row's first cell. For
                                    ' example, with 3 groups and a footer at level 1, level 0 gets
                                    ' True, level 1 gets False and level 2 gets the total style.
                                    If ct.Index <= row.Group.Index Then
                                        Dim c_range As Microsoft.Office.Interop.Excel.Range = xWorksheet.Range(.Cell)
                                        GetGroupStyle(ct, "", c_range, (ct.Index < row.Group.Index), False)
                                    Else
                                        Dim ce As GridEXCell = row.Cells(0)
                                        Dim c_range As Microsoft.Office.Interop.Excel.Range = xWorksheet.Range(.Cell)
                                        GetGroupTotalStyle(ce, c_range, True, False)
                                    End If

                                    .NextCol(1)
                                Next

                                For i = 0 To row.Table.Columns.Count - 1
                                    c = row.Cells(row.Table.Columns.GetColumnInPosition(i)) '0-based
                                    If Not IsNothing(c) Then
                                        If c.Column.Visible And c.Column.Position >= 0 Then
                                            Dim c_range As Microsoft.Office.Interop.Excel.Range = xWorksheet.Range(.Cell)
                                            GetGroupTotalStyle(c, c_range, False, False)

                                            .NextCol(1)
                                        End If
                                    End If
                                Next
                            ' The total row writes no separate indent cells. As in the header
                            ' line, its first visible cell is widened over the indent columns, and
                            ' those columns are set to width 2.
                            Case RowType.TotalRow
                                ' s must be reset here because the header loop left it False.
                                s = True
                                For i = 0 To row.Table.Columns.Count - 1
                                    c = row.Cells(row.Table.Columns.GetColumnInPosition(i)) '0-based
                                    If Not IsNothing(c) Then
                                        If c.Column.Visible And c.Column.Position >= 0 Then
                                            If s Then
                                                Dim cell_range As Microsoft.Office.Interop.Excel.Range = xWorksheet.Range(.Cell, _
                                                     .GetRange(c.Column.Table.Groups.Count + 1, 1))

                                                GetTotalStyle(c, cell_range, s)

                                                If c.Column.Table.Groups.Count > 0 Then
                                                    xWorksheet.Range(.Cell, _
                                                                     .GetRange(c.Column.Table.Groups.Count, 1)) _
                                                        .ColumnWidth = 2
                                                End If

                                                .NextCol(c.Column.Table.Groups.Count + 1)
                                            Else
                                                Dim cell_range As Microsoft.Office.Interop.Excel.Range = xWorksheet.Range(.Cell)
                                                GetTotalStyle(c, cell_range, s)

                                                .NextCol(1)
                                            End If
                                            s = False
                                        End If
                                    End If
                                Next
                        End Select

                        ' Ends the line of every exported row, whatever its type. Filtered-out
                        ' rows add no line.
                        .CrLf()
                    End If
                End If
            Next r
        End With
        Finally
        ' Runs after success or failure. With no Catch, any interop exception still reaches the
        ' caller after the form closes.
        frm.Close()
        End Try
    End Sub

    ''' <summary>
    ''' A routine to render the grid column set layout into an Excel spreadsheet
    ''' </summary>
    ''' <param name="SelectionOnly">False to export the complete table to excel; otherwise True to export selected rows only.</param>
    Public Shared Sub BuildColumnSetLayout(ByRef tbl As GridEXTable, _
                                           ByRef xWorksheet As Microsoft.Office.Interop.Excel.Worksheet, _
                                            Optional ByVal SelectionOnly As Boolean = False)

        Dim c As GridEXCell
        Dim cm As GridEXColumn
        Dim i As Integer
        Dim d As GridEXColumnSet
        Dim s As Boolean
        Dim ct As GridEXGroup
        Dim r As Integer
        Dim rn As Integer
        Dim cn As Integer
        ' Uses the same progress form handling as BuildColumnLayout: the maximum is the grid row
        ' count, the bar steps once per row, and the form is closed in Finally.
        Dim frm As New Utilities.frmProgressBar

        frm.Text = "Export to Excel Spreadsheet"
        frm.ProgressBar1.Maximum = tbl.GridEX.RowCount
        frm.Visible = True
        frm.Show()
        frm.Refresh()

        d = New GridEXColumnSet
        Dim row As GridEXRow
        Dim columnCount As Int64
        Try
        With New ExcelCell
            columnCount = 0
            ' Sums ColumnCount over the visible sets, which is the number of cells across one set
            ' row. Sets of 3 and 2 columns give 5. Captions and preview rows use this as the data
            ' width.
            For Each d In tbl.ColumnSets
                If Not IsNothing(d) Then
                    If d.Visible And d.Position >= 0 Then
                        columnCount = columnCount + d.ColumnCount
                    End If
                End If
            Next

            ' Headers take 1 + ColumnSetRowCount lines: one line of set captions, then one line of
            ' column headers per set row.
            If tbl.GridEX.ColumnHeaders Then
                ' Loop for the column headers
                s = True
                For i = 0 To tbl.ColumnSets.Count - 1
                    d = tbl.ColumnSets.GetColumnSetInPosition(i)

                    If Not IsNothing(d) Then
                        If d.Visible And d.Position >= 0 Then

                            ' A set caption spans the set's ColumnCount. The first visible set is
                            ' widened by Groups.Count to cover the indent columns, so with 2
                            ' groups a first set of 3 columns gets a 5-wide caption and the cursor
                            ' moves 5.
                            Dim cell_range As Microsoft.Office.Interop.Excel.Range = xWorksheet.Range(.Cell, _
                                                 .GetRange((d.ColumnCount + IIf(s, d.Table.Groups.Count, 0)), 1))
                            GetColumnSetHeaderStyle(d, cell_range, s)

                            .NextCol(d.ColumnCount + IIf(s, d.Table.Groups.Count, 0))
                            s = False
                        End If
                    End If
                Next i

                .CrLf()

                ' s is reset for each set row, so the first block written on every header line
                ' carries the indent columns.
                For rn = 0 To tbl.ColumnSetRowCount - 1
                    s = True
                    For i = 0 To tbl.ColumnSets.Count - 1
                        d = tbl.ColumnSets.GetColumnSetInPosition(i)

                        If Not IsNothing(d) Then
                            If d.Visible And d.Position >= 0 Then

                                For cn = 0 To d.ColumnCount - 1
                                    cm = d(rn, cn)

                                    ' A column occupying several cells of the set grid is
                                    ' styled once, at the first cell where it differs from
                                    ' both its left and upper neighbour. A cell repeating its
                                    ' left neighbour adds no step, because the earlier
                                    ' NextCol(cm.ColSpan) already moved past it. A cell
                                    ' repeating the one above moves cm.ColSpan columns (plus the
                                    ' group indent columns when it is the row's first), stepping
                                    ' over the block merged down from the set row above.
                                    If cn = 0 OrElse cm IsNot d(rn, cn - 1) Then
                                        If rn = 0 OrElse cm IsNot d(rn - 1, cn) Then

                                            If s Then
                                                ' The line's first block spans Groups.Count +
                                                ' ColSpan columns and RowSpan lines. With 1 group,
                                                ' ColSpan 2 and RowSpan 2, that is 3 by 2 cells, and
                                                ' the cursor moves 3.
                                                Dim cell_range As Microsoft.Office.Interop.Excel.Range = xWorksheet.Range(.Cell, _
                                                    .GetRange(((cm.Table.Groups.Count) + cm.ColSpan), cm.RowSpan))

                                                GetHeaderStyle(cm, cell_range, s)

                                                If cm.Table.Groups.Count > 0 Then
                                                    xWorksheet.Range(.Cell, _
                                                                     .GetRange(cm.Table.Groups.Count, 1)) _
                                                        .ColumnWidth = 2
                                                End If

                                                .NextCol((cm.ColSpan) + (cm.Table.Groups.Count))
                                            Else
                                                Dim cell_range As Microsoft.Office.Interop.Excel.Range = xWorksheet.Range(.Cell, _
                                                    .GetRange(cm.ColSpan, cm.RowSpan))

                                                GetHeaderStyle(cm, cell_range, s)

                                                .NextCol(cm.ColSpan)
                                            End If
                                            s = False
                                        Else
                                            .NextCol(cm.ColSpan + IIf(s, cm.Table.Groups.Count, 0))
                                            s = False
                                        End If
                                    End If
                                Next cn
                            End If
                        End If
                    Next i

                    ' Ends the header line for set row rn; the next set row starts again at the
                    ' left edge.
                    .CrLf()
                Next rn
            End If 'If .GridEX.ColumnHeaders

            ' Loop for the rows
            For r = 0 To tbl.GridEX.RowCount - 1
                frm.ProgressBar1.PerformStep()
                row = tbl.GridEX.GetRow(r)

                ' Uses the same selection and table filters as BuildColumnLayout. Every grid row
                ' still steps the progress bar.
                If Not SelectionOnly Or (SelectionOnly And row.Selected) Then
                    ' No CrLf follows this Select Case, so each Case ends its own lines. A record
                    ' takes ColumnSetRowCount lines, plus one for a preview, and an unlisted row
                    ' type writes nothing.
                    If row.Table.Key = tbl.Key Then
                        Select Case row.RowType
                            Case RowType.GroupHeader
                                For Each ct In row.Table.Groups
                                    If ct.Index < row.Group.Index Then
                                        Dim c_range As Microsoft.Office.Interop.Excel.Range = xWorksheet.Range(.Cell)
                                        GetGroupStyle(ct, "", c_range, True, False)

                                        .NextCol(1)
                                    End If
                                Next
                                Dim c_range_g As Microsoft.Office.Interop.Excel.Range = xWorksheet.Range(.Cell)
                                GetGroupStyle(row.Group, "", c_range_g, True, True)

                                .NextCol(1)

                                ' Uses the same width formula as in BuildColumnLayout, with
                                ' columnCount taken from the set widths. A header line therefore
                                ' spans Groups.Count + columnCount cells.
                                Dim c_range_t As Microsoft.Office.Interop.Excel.Range = xWorksheet.Range(.Cell, _
                                                 .GetRange((row.Table.Groups.Count - (row.Group.Index + 1) + columnCount), 1))
                                GetGroupStyle(row.Group, ((row.Group.HeaderCaption) & ": " & row.GroupCaption), c_range_t, False, False)

                                ' A group header is always a single line.
                                .CrLf()

                            Case RowType.Record
                                ' handle column sets...
                                For rn = 0 To row.Table.ColumnSetRowCount - 1
                                    ' Every set row line of a record starts with one indent cell
                                    ' per group. This keeps record blocks under the header blocks,
                                    ' which were widened by the same count.
                                    For Each ct In row.Table.Groups
                                        Dim c_range As Microsoft.Office.Interop.Excel.Range = xWorksheet.Range(.Cell)
                                        GetGroupStyle(ct, "", c_range, True, False)

                                        .NextCol(1)
                                    Next

                                    For i = 0 To row.Table.ColumnSets.Count - 1
                                        d = row.Table.ColumnSets.GetColumnSetInPosition(i)
                                        If Not IsNothing(d) Then
                                            If d.Visible And d.Position >= 0 Then
                                                For cn = 0 To d.ColumnCount - 1
                                                    cm = d(rn, cn)
                                                    ' The cell is fetched for every set grid position,
                                                    ' including positions covered by a merged block, but
                                                    ' only each block's top-left position is styled.
                                                    c = row.Cells(cm)
                                                    ' The same top-left rule as the header grid: each
                                                    ' column's cell is styled once over its ColSpan by
                                                    ' RowSpan block, and cells covered by a block from
                                                    ' the set row above are stepped over a whole block at a time.
                                                    If cn = 0 OrElse cm IsNot d(rn, cn - 1) Then
                                                        If rn = 0 OrElse cm IsNot d(rn - 1, cn) Then
                                                            ' The range covers ColSpan by RowSpan cells. A block
                                                            ' spanning several set rows is styled once, on its
                                                            ' first line, and the lines below only step over it.
                                                            Dim c_range As Microsoft.Office.Interop.Excel.Range = xWorksheet.Range(.Cell, _
                                                                     .GetRange(cm.ColSpan, cm.RowSpan))
                                                            GetRecordStyle(c, c_range)

                                                            .NextCol(cm.ColSpan)
                                                        Else
                                                            .NextCol(cm.ColSpan)
                                                        End If
                                                    End If
                                                Next
                                            End If
                                        End If
                                    Next
                                    ' Ends set row rn of this record, so the next set row starts a
                                    ' new worksheet line.
                                    .CrLf()
                                Next rn

                                ' The preview goes on its own line after all set row lines, with
                                ' indent cells and then a columnCount-wide span.
                                If row.PreviewRowVisible Then
                                    ' Preview Row
                                    For Each ct In row.Table.Groups
                                        Dim c_range As Microsoft.Office.Interop.Excel.Range = xWorksheet.Range(.Cell)
                                        GetGroupStyle(ct, "", c_range, True, False)

                                        .NextCol(1)
                                    Next

                                    Dim c_range_t As Microsoft.Office.Interop.Excel.Range = xWorksheet.Range(.Cell, _
                                                 .GetRange((columnCount), 1))
                                    GetPreviewRowStyle(row, c_range_t)
                                    .CrLf()
                                End If
                            Case RowType.GroupFooter
                                For rn = 0 To row.Table.ColumnSetRowCount - 1
                                    For Each ct In row.Table.Groups
                                        If ct.Index <= row.Group.Index Then
                                            Dim c_range As Microsoft.Office.Interop.Excel.Range = xWorksheet.Range(.Cell)
                                            ' The flag is True for outer levels on every line, and
                                            ' True for the footer's own level on every line but
                                            ' the last. With 3 set rows, the own level gets True,
                                            ' True, False.
                                            GetGroupStyle(ct, "", c_range, ((ct.Index < row.Group.Index) Or (rn < row.Table.ColumnSetRowCount - 1)), False)
                                        Else
                                            Dim ce As GridEXCell = row.Cells(0)
                                            Dim c_range As Microsoft.Office.Interop.Excel.Range = xWorksheet.Range(.Cell)
                                            ' Deeper levels pass rn < ColumnSetRowCount - 1, so
                                            ' only the footer's last line gets False.
                                            GetGroupTotalStyle(ce, c_range, True, ((rn < row.Table.ColumnSetRowCount - 1)))
                                        End If
                                        .NextCol(1)
                                    Next

                                    For i = 0 To row.Table.ColumnSets.Count - 1
                                        d = row.Table.ColumnSets.GetColumnSetInPosition(i)
                                        If Not IsNothing(d) Then
                                            If d.Visible And d.Position >= 0 Then
                                                For cn = 0 To d.ColumnCount - 1
                                                    cm = d(rn, cn)
                                                    c = row.Cells(cm)
                                                    If cn = 0 OrElse cm IsNot d(rn, cn - 1) Then
                                                        If rn = 0 OrElse cm IsNot d(rn - 1, cn) Then

                                                            Dim c_range As Microsoft.Office.Interop.Excel.Range = xWorksheet.Range(.Cell, _
                                                                      .GetRange(cm.ColSpan, cm.RowSpan))
                                                            ' The last argument is True when the block ends
                                                            ' above the last set row. With 3 set rows,
                                                            ' ColumnSetRow 0 and RowSpan 2 give 2 < 3, True;
                                                            ' ColumnSetRow 1 and RowSpan 2 give 3 < 3, False.
                                                            GetGroupTotalStyle(c, c_range, False, (cm.ColumnSetRow + cm.RowSpan < cm.Table.ColumnSetRowCount))

                                                            .NextCol(cm.ColSpan)
                                                        Else
                                                            .NextCol(cm.ColSpan)
                                                        End If
                                                    End If
                                                Next
                                            End If
                                        End If
                                    Next
                                    .CrLf()
                                Next rn
                            Case RowType.TotalRow
                                For rn = 0 To row.Table.ColumnSetRowCount - 1
                                    ' Total rows follow the header set row pattern. s is reset for
                                    ' each set row, and the first block on each line is widened by
                                    ' Groups.Count instead of writing separate indent cells.
                                    s = True
                                    For i = 0 To row.Table.ColumnSets.Count - 1
                                        d = row.Table.ColumnSets.GetColumnSetInPosition(i)
                                        If Not IsNothing(d) Then
                                            If d.Visible And d.Position >= 0 Then
                                                For cn = 0 To d.ColumnCount - 1
                                                    cm = d(rn, cn)
                                                    c = row.Cells(cm)
                                                    If cn = 0 OrElse cm IsNot d(rn, cn - 1) Then
                                                        If rn = 0 OrElse cm IsNot d(rn - 1, cn) Then

                                                            If s Then
                                                                ' With 2 groups and a block of ColSpan 1 and RowSpan
                                                                ' 1, this range is 3 by 1 and the cursor then moves
                                                                ' 3.
                                                                Dim cell_range As Microsoft.Office.Interop.Excel.Range = xWorksheet.Range(.Cell, _
                                                                     .GetRange(((cm.Table.Groups.Count) + cm.ColSpan), cm.RowSpan))

                                                                GetTotalStyle(c, cell_range, s)

                                                                .NextCol((cm.ColSpan) + (cm.Table.Groups.Count))
                                                            Else
                                                                Dim cell_range As Microsoft.Office.Interop.Excel.Range = xWorksheet.Range(.Cell, _
                                                                     .GetRange(cm.ColSpan, cm.RowSpan))
                                                                GetTotalStyle(c, cell_range, s)

                                                                .NextCol(cm.ColSpan)
                                                            End If
                                                            s = False
                                                        Else
                                                            .NextCol(cm.ColSpan + IIf(s, cm.Table.Groups.Count, 0))
                                                            s = False
                                                        End If
                                                    End If
                                                Next cn
                                            End If
                                        End If
                                    Next i

                                    ' Ends the total line for set row rn, so a total row takes
                                    ' ColumnSetRowCount lines.
                                    .CrLf()
                                Next rn
                        End Select

                    End If
                End If
            Next r
        End With
        Finally
        ' Closes the progress form after success or failure; any exception still reaches the
        ' caller.
        frm.Close()
        End Try
    End Sub

#End Region

End Class
