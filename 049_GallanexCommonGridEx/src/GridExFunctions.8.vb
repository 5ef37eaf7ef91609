' Exports the root table of a Janus GridEX grid to an HTML file that declares the Office and Excel
' XML namespaces. ExportToHTML settles the target path, asking through a save dialog when needed,
' and deletes any existing file. It then picks BuildColumnLayout or BuildColumnSetLayout from the
' root table's cell layout mode. The chosen builder appends a whole HTML document to one
' StringBuilder, which is written to the file in a single FilePut. Both builders walk the grid's
' rows in order, add one indent cell per grouping level, and append the HTMLOutput of the style
' helpers for each cell. Any failure is logged and turns the result into an empty string.
Option Strict Off
Option Explicit On

Imports System.Text
Imports System.Drawing
Imports System.Windows.Forms
Imports Janus.Windows.GridEX
Imports System.IO
Imports Gallanex.Common.Utilities

Partial Public Class GridExFunctions

    ''' <summary>
    ''' Row delimiters indented by three tabs so the generated table markup nests under the two-tab
    ''' TABLE tag.
    ''' </summary>
    Private Const OpenRow As String = vbTab & vbTab & vbTab & "<TR>" & vbNewLine
    Private Const CloseRow As String = vbTab & vbTab & vbTab & "</TR>" & vbNewLine

    ''' <summary>
    ''' Returns the path written on success, or String.Empty when the user cancels the dialog or any
    ''' step throws. Every error is logged through LogError rather than rethrown.
    ''' </summary>
    Public Shared Function ExportToHTML(ByRef Grid As Janus.Windows.GridEX.GridEX, Optional ByVal OutputFile As String = Nothing) As String

        ' Stays 0 if a failure happens before FreeFile runs; the Finally block still calls
        ' FileClose with it.
        Dim file As Integer
        Try
            ' File.Exists returns False for Nothing, so a missing OutputFile falls through to the
            ' dialog below without an exception.
            If (System.IO.File.Exists(OutputFile)) Then
                System.IO.File.Delete(OutputFile)
            End If
        Catch ex As Exception
            LogError.Write(ex, "")
            Return String.Empty
        End Try

        Try

            ' A save dialog is shown when no path is given or when the path equals this exact
            ' literal; any other path is used as passed.
            If OutputFile Is Nothing = True Or OutputFile = "C:\export.xls" Then
                ' Ask for the output file.
                Dim dlgfile As New SaveFileDialog
                dlgfile.Filter = "Web Pages (*.htm; *.html)|*.htm;*.html"
                dlgfile.DefaultExt = "htm"
                dlgfile.AddExtension = True
                If (dlgfile.ShowDialog() = DialogResult.OK) Then
                    OutputFile = dlgfile.FileName
                Else
                    ' Cancelling returns before any file is created, and the Finally block still
                    ' runs.
                    Return String.Empty
                End If
            End If

            Try

                ' The path chosen in the dialog may differ from the one checked above, so any
                ' existing file is deleted again before it is opened.
                If (System.IO.File.Exists(OutputFile)) Then
                    System.IO.File.Delete(OutputFile)

                End If

                ' Create file.
                file = FreeFile()
                ' Binary mode writes the content passed to FilePut with no record structure.
                FileOpen(file, OutputFile, OpenMode.Binary, OpenAccess.Default)

                Dim sb As New System.Text.StringBuilder

                ' Only the two layout modes are handled; for any other mode sb stays empty and an
                ' empty file is written, while the path is still returned.
                Select Case Grid.RootTable.CellLayoutMode
                    Case CellLayoutMode.UseColumns
                        Try
                            BuildColumnLayout(Grid.RootTable, sb, False)
                        Catch ex As Exception
                            ' A builder failure returns at once, so nothing is written, though the
                            ' file has already been created.
                            LogError.Write(ex, "ExportToHTML:BuildColumnLayout")
                            Return String.Empty
                        End Try
                    Case CellLayoutMode.UseColumnSets
                        Try
                            BuildColumnSetLayout(Grid.RootTable, sb, False)
                        Catch ex As Exception
                            LogError.Write(ex, "ExportToHTML:BuildColumnSetLayout")
                            Return String.Empty
                        End Try
                End Select

                ' The whole document is built in memory first, so the file is written once, only
                ' after the builder has finished.
                FilePut(file, sb.ToString)


            Catch ex As Exception
                LogError.Write(ex, "ExportToHTML:FileOpen")
                Return String.Empty
            End Try

        Catch ex As Exception
            LogError.Write(ex, "ExportToHTML")
            Return String.Empty
        Finally

            Try
                ' Errors from closing are swallowed so they cannot replace the value already being
                ' returned.
                FileClose(file)
            Catch ex As Exception

            End Try

        End Try

        Return OutputFile
    End Function

    ''' <summary>
    ''' Writes one HTML table row per grid line, in GetRow order. Each row has one leading cell per
    ''' grouping level plus one cell per visible column, so every full-width row is Groups.Count +
    ''' VisColCount cells wide. Only ExportToHTML calls it, and always with SelectionOnly False.
    ''' </summary>
    Private Shared Sub BuildColumnLayout(ByRef tbl As GridEXTable, ByRef HTMLStream As StringBuilder, Optional ByVal SelectionOnly As Boolean = False)

        ' The progress form is closed in the Finally block below, even if building the table
        ' throws.
        Dim progress As New frmProgressBar
        progress.Text = "Export to Excel Spreadsheet"
        ' The maximum is set from the grid's total row count, and the bar is stepped once for
        ' every row visited, including rows that are skipped.
        progress.ProgressBar1.Maximum = tbl.GridEX.RowCount
        progress.Visible = True
        progress.Show()
        progress.Refresh()
        Try

        Dim c As GridEXCell
        Dim col As GridEXColumn
        Dim FirstCol As Boolean
        Dim grp As GridEXGroup

        Dim row As GridEXRow

        Dim VisColCount As Long = 0

        ' Counts only visible columns that have a position. The count sets the colspan of the
        ' separator, group caption and preview cells; for example, three such columns give
        ' VisColCount = 3.
        For Each col In tbl.Columns
            If Not IsNothing(col) Then
                If col.Visible And col.Position >= 0 Then
                    VisColCount += 1
                End If
            End If

        Next

        ' Write top of table tags.
        HTMLStream.Append(String.Format("<HTML xmlns:o='urn:schemas-microsoft-com:office:office' xmlns:x='urn:schemas-microsoft-com:office:excel' xmlns='http://www.w3.org/TR/REC-html40' >{0}{1}<HEAD>{0}", Constants.vbNewLine, vbTab))
        ' The table key becomes the page title.
        HTMLStream.Append(String.Format("{2}{2}<TITLE>HTML Export of {0}</TITLE>{1}", tbl.Key, Constants.vbNewLine, vbTab))

        HTMLStream.Append(String.Format("{1}</HEAD>{0}{1}<BODY>{0}", Constants.vbNewLine, vbTab))
        ' The border colour comes from the grid's line colour, so Color.Empty becomes #FFFFFF.
        HTMLStream.Append(String.Format("{2}{2}<TABLE CELLSPACING=0 CELLPADDING=2 BORDER=1PX BORDERCOLOR={0} STYLE=""BORDER-COLLAPSE: COLLAPSE;"">{1}", ExtractColorString(tbl.GridEX.GridLineColor), Constants.vbNewLine, vbTab))

        ' Write column header, if necessary.
        If tbl.GridEX.ColumnHeaders Then
            HTMLStream.Append(OpenRow)


            FirstCol = True
            ' Columns are read by display position rather than collection order, so the HTML
            ' follows the on-screen column order.
            For i As Integer = 0 To tbl.Columns.Count - 1
                col = tbl.Columns.GetColumnInPosition(i)

                If (Not IsNothing(col)) Then
                    If col.Visible And col.Position >= 0 Then

                        ' FirstCol is True only for the first emitted header, letting
                        ' GetHeaderStyle treat the leftmost cell differently.
                        HTMLStream.Append(GetHeaderStyle(col, FirstCol).HTMLOutput)
                        FirstCol = False

                    End If
                End If

            Next


            ' End header line.
            HTMLStream.Append(CloseRow)
            ' Insert a blank line.
            HTMLStream.Append(String.Format("{2}{2}{2}<TR>{1}{2}{2}{2}{2}<TD COLSPAN={0} HEIGHT=2 BGCOLOR=#FFFFFF></TD>{1}{2}{2}{2}</TR>{1}", VisColCount + tbl.Groups.Count, Constants.vbNewLine, vbTab))
        End If
        ' Write data.
        For i As Integer = 0 To tbl.GridEX.RowCount - 1
            ' GetRow walks the grid's flat row list, which holds group headers, records, footers
            ' and the total row alike.
            row = tbl.GridEX.GetRow(i)
            progress.ProgressBar1.PerformStep()
            ' Output if we are displaying all or only selected rows.
            If (SelectionOnly = False Or (SelectionOnly And row.Selected = True)) AndAlso row.Table.Key = tbl.Key Then
                If row.RowType = RowType.GroupHeader Then
                    ' Group Header
                    HTMLStream.Append(OpenRow)
                    ' Outer groups, those with a lower index, get a plain indent cell each; this
                    ' header's own group gets a marker cell (fourth argument True) next.
                    For Each grp In row.Table.Groups
                        If grp.Index < row.Group.Index Then
                            HTMLStream.Append(GetGroupStyle(grp, "&nbsp;", True, False, 1).HTMLOutput)
                        End If

                    Next


                    HTMLStream.Append(GetGroupStyle(row.Group, "&nbsp;", True, True, 1).HTMLOutput)

                    ' The caption spans the remaining width. With 2 groups and 3 visible columns,
                    ' a header for group index 0 spans (2-0-1)+3 = 4 cells, which after its one
                    ' marker cell gives 5 = Groups.Count + VisColCount.
                    HTMLStream.Append(GetGroupStyle(row.Group, row.Group.HeaderCaption & ": " & row.GroupCaption, False, False, (row.Table.Groups.Count - row.Group.Index - 1) + VisColCount).HTMLOutput)

                    HTMLStream.Append(CloseRow)

                ElseIf row.RowType = RowType.Record Then
                    'Record
                    HTMLStream.Append(OpenRow)
                    ' Records are indented by every grouping level, so their data cells line up
                    ' under the deepest group caption.
                    For Each grp In row.Table.Groups
                        HTMLStream.Append(GetGroupStyle(grp, "&nbsp;", True, False, 1).HTMLOutput)
                    Next
                    For j As Integer = 0 To row.Table.Columns.Count - 1
                        ' Null cells and hidden or unpositioned columns are skipped, which keeps
                        ' the cell count equal to VisColCount.
                        c = row.Cells(row.Table.Columns.GetColumnInPosition(j))
                        ' Write text.
                        If Not IsNothing(c) Then
                            If c.Column.Visible And c.Column.Position >= 0 Then


                                HTMLStream.Append(GetRecordStyle(c).HTMLOutput)

                            End If
                        End If


                    Next
                    HTMLStream.Append(CloseRow)

                    ' The preview text gets its own row, with the same group indent and
                    ' VisColCount passed as its span.
                    If row.PreviewRowVisible Then
                        HTMLStream.Append(OpenRow)
                        For Each grp In row.Table.Groups
                            HTMLStream.Append(GetGroupStyle(grp, "&nbsp;", True, False, 1).HTMLOutput)
                        Next
                        HTMLStream.Append(GetPreviewRowStyle(row, VisColCount).HTMLOutput)
                        HTMLStream.Append(CloseRow)

                    End If

                ElseIf row.RowType = RowType.GroupFooter Then
                    'Group Total
                    HTMLStream.Append(OpenRow)
                    ' Groups up to and including the footer's own group get indent cells, flagged
                    ' True only for strictly outer groups. Deeper levels get a total-style filler
                    ' built from the first cell, so the row keeps Groups.Count leading cells.
                    For Each grp In row.Table.Groups
                        If grp.Index <= row.Group.Index Then
                            HTMLStream.Append(GetGroupStyle(grp, "&nbsp;", grp.Index < row.Group.Index, False, 1).HTMLOutput)
                        Else
                            HTMLStream.Append(GetGroupTotalStyle(row.Cells(0), True, False).HTMLOutput)
                        End If
                    Next
                    For j As Integer = 0 To row.Table.Columns.Count - 1
                        c = row.Cells(row.Table.Columns.GetColumnInPosition(j))
                        ' Write total text.
                        If Not IsNothing(c) Then
                            If c.Column.Visible And c.Column.Position >= 0 Then

                                HTMLStream.Append(GetGroupTotalStyle(c, False, False).HTMLOutput)
                            End If
                        End If
                    Next
                    HTMLStream.Append(CloseRow)

                ElseIf row.RowType = RowType.TotalRow Then
                    ' Total.
                    ' Insert a blank line.
                    HTMLStream.Append(String.Format("{2}{2}{2}<TR>{1}{2}{2}{2}{2}<TD COLSPAN={0} HEIGHT=4 BGCOLOR=#C0C0C0></TD>{1}{2}{2}{2}</TR>{1}", VisColCount + row.Table.Groups.Count, Constants.vbNewLine, vbTab))

                    ' Totals line.
                    HTMLStream.Append(OpenRow)
                    ' No group indent cells come before the total cells; FirstCol marks the first
                    ' visible column for GetTotalStyle.
                    FirstCol = True
                    For j As Integer = 0 To row.Table.Columns.Count - 1
                        c = row.Cells(row.Table.Columns.GetColumnInPosition(j))
                        ' Write total text.
                        If Not IsNothing(c) Then
                            If c.Column.Visible And c.Column.Position >= 0 Then

                                HTMLStream.Append(GetTotalStyle(c, FirstCol).HTMLOutput)
                                FirstCol = False
                            End If
                        End If

                    Next
                    HTMLStream.Append(CloseRow)
                End If
            End If
        Next
        HTMLStream.Append(vbTab & vbTab & "</TABLE>" & Constants.vbNewLine)
        HTMLStream.Append(String.Format("{1}{1}<BR>{0}{1}{1}<FONT FACE=""ARIAL"" SIZE=""2"">", Constants.vbNewLine, vbTab))
        ' Stamps the export with the local day name, long date and long time at the moment the
        ' footer is written.
        HTMLStream.Append(String.Format("Exported on {0}, {1} at {2}", Now.DayOfWeek, Now.ToLongDateString, Now.ToLongTimeString()))
        HTMLStream.Append(String.Format("{0}{1}</BODY>{0}</HTML>", Constants.vbNewLine, vbTab))
        Finally
        ' Closes the progress form on both success and failure.
        progress.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Same row walk as BuildColumnLayout for tables laid out in column sets, but with no progress
    ''' form. Each grid record becomes ColumnSetRowCount HTML rows. The width here is the sum of the
    ''' visible sets' ColumnCount values plus one cell per group.
    ''' </summary>
    Public Shared Sub BuildColumnSetLayout(ByRef tbl As GridEXTable, ByRef HTMLStream As StringBuilder, Optional ByVal SelectionOnly As Boolean = False)


        Dim c As GridEXCell
        Dim con As Integer
        Dim set1 As New GridEXColumnSet
        Dim col As New GridEXColumn
        Dim FirstCol As Boolean
        Dim i As Integer, r As Integer


        Dim row As GridEXRow

        Dim VisColCount As Long = 0

        ' Each visible set contributes all of its slot columns; for example, sets of 2 and 3 slots
        ' give VisColCount = 5.
        For Each set1 In tbl.ColumnSets
            If Not IsNothing(set1) Then
                If set1.Visible And set1.Position >= 0 Then
                    VisColCount += set1.ColumnCount
                End If
            End If
        Next

        ' Write top of table tags.

        HTMLStream.Append(String.Format("<HTML xmlns:o='urn:schemas-microsoft-com:office:office' xmlns:x='urn:schemas-microsoft-com:office:excel' xmlns='http://www.w3.org/TR/REC-html40' >{0}{1}<HEAD>{0}", Constants.vbNewLine, vbTab))
        HTMLStream.Append(String.Format("{2}{2}<TITLE>HTML Export of {0}</TITLE>{1}", tbl.Key, Constants.vbNewLine, vbTab))

        HTMLStream.Append(String.Format("{1}</HEAD>{0}{1}<BODY>{0}", Constants.vbNewLine, vbTab))
        HTMLStream.Append(String.Format("{2}{2}<TABLE CELLSPACING=0 CELLPADDING=2 BORDER=1PX BORDERCOLOR={0} STYLE=""BORDER-COLLAPSE: COLLAPSE;"">{1}", ExtractColorString(tbl.GridEX.GridLineColor), Constants.vbNewLine, vbTab))

        ' Write column header, if necessary.
        If tbl.GridEX.ColumnHeaders Then
            FirstCol = True
            HTMLStream.Append(OpenRow)

            ' First header line: one caption cell per visible set, in display order.
            For i = 0 To tbl.ColumnSets.Count - 1
                set1 = tbl.ColumnSets.GetColumnSetInPosition(i)
                If (Not IsNothing(set1)) Then
                    If set1.Visible And set1.Position >= 0 Then
                        HTMLStream.Append(GetColumnSetHeaderStyle(set1, FirstCol).HTMLOutput)
                        FirstCol = False
                    End If
                End If

            Next

            ' End column set header line.
            HTMLStream.Append(CloseRow)


            ' Then one HTML row per column-set row, holding the column headers that start on that
            ' row.
            For r = 0 To tbl.ColumnSetRowCount - 1

                FirstCol = True
                HTMLStream.Append(OpenRow)

                For i = 0 To tbl.ColumnSets.Count - 1
                    set1 = tbl.ColumnSets.GetColumnSetInPosition(i)
                    If (Not IsNothing(set1)) Then
                        If set1.Visible And set1.Position >= 0 Then
                            For con = 0 To set1.ColumnCount - 1
                                ' set1(r, con) returns the column that covers slot con of row r,
                                ' so a column spanning several slots is returned for each of them.
                                col = set1(r, con)
                                ' A column is emitted only at its top-left slot, where it differs
                                ' from the slot to its left and the slot above it. A column
                                ' covering slots (0,0), (0,1), (1,0) and (1,1) is written once, at
                                ' (0,0).
                                If con = 0 OrElse col IsNot set1(r, con - 1) Then
                                    If r = 0 OrElse col IsNot set1(r - 1, con) Then
                                        HTMLStream.Append(GetHeaderStyle(col, FirstCol).HTMLOutput)
                                        FirstCol = False
                                    End If
                                End If

                            Next
                        End If
                    End If

                Next
                ' End header line.
                HTMLStream.Append(CloseRow)

            Next
            ' Insert a blank line.
            HTMLStream.Append(String.Format("{2}{2}{2}<TR>{1}{2}{2}{2}{2}<TD COLSPAN={0} HEIGHT=2 BGCOLOR=#FFFFFF></TD>{1}{2}{2}{2}</TR>{1}", VisColCount + tbl.Groups.Count, Constants.vbNewLine, vbTab))

        End If


        Dim group As GridEXGroup

        ' Write data.
        For i = 0 To tbl.GridEX.RowCount - 1
            row = tbl.GridEX.GetRow(i)

            ' Output if we are displaying all or only selected rows.
            If (SelectionOnly = False Or (SelectionOnly And row.Selected = True)) AndAlso row.Table.Key = tbl.Key Then
                If row.RowType = RowType.GroupHeader Then
                    ' Group Header
                    HTMLStream.Append(OpenRow)
                    For Each group In row.Table.Groups

                        If group.Index < row.Group.Index Then
                            HTMLStream.Append(GetGroupStyle(group, "&nbsp;", True, False, 1).HTMLOutput)
                        End If

                    Next

                    HTMLStream.Append(GetGroupStyle(row.Group, "&nbsp;", True, True, 1).HTMLOutput)


                    HTMLStream.Append(GetGroupStyle(row.Group, row.Group.HeaderCaption & ": " & row.GroupCaption, False, False, (row.Table.Groups.Count - row.Group.Index - 1) + VisColCount).HTMLOutput)

                    HTMLStream.Append(CloseRow)
                ElseIf row.RowType = RowType.Record Then
                    'Record
                    For r = 0 To row.Table.ColumnSetRowCount - 1
                        HTMLStream.Append(OpenRow)
                        For Each group In row.Table.Groups
                            HTMLStream.Append(GetGroupStyle(group, "&nbsp;", True, False, 1).HTMLOutput)
                        Next

                        For con1 As Integer = 0 To row.Table.ColumnSets.Count - 1
                            set1 = row.Table.ColumnSets.GetColumnSetInPosition(con1)

                            If (Not IsNothing(set1)) Then
                                If set1.Visible And set1.Position >= 0 Then
                                    For con = 0 To set1.ColumnCount - 1
                                        col = set1(r, con)
                                        ' The cell is fetched before the top-left test, but it is
                                        ' appended only for the first slot its column covers.
                                        c = row.Cells(col)

                                        If con = 0 OrElse col IsNot set1(r, con - 1) Then
                                            If r = 0 OrElse col IsNot set1(r - 1, con) Then
                                                HTMLStream.Append(GetRecordStyle(c).HTMLOutput)
                                            End If
                                        End If

                                    Next
                                End If
                            End If

                        Next
                        HTMLStream.Append(CloseRow)
                    Next

                    If row.PreviewRowVisible Then
                        HTMLStream.Append(OpenRow)
                        For Each group In row.Table.Groups
                            HTMLStream.Append(GetGroupStyle(group, "&nbsp;", True, False, 1).HTMLOutput)
                        Next
                        HTMLStream.Append(GetPreviewRowStyle(row, VisColCount).HTMLOutput)
                        HTMLStream.Append(CloseRow)

                    End If

                ElseIf row.RowType = RowType.GroupFooter Then
                    'Group Total
                    For r = 0 To row.Table.ColumnSetRowCount - 1
                        HTMLStream.Append(OpenRow)
                        For Each group In row.Table.Groups
                            If group.Index <= row.Group.Index Then
                                ' The third argument is True for outer groups and for every footer
                                ' line except the last, so the footer's own group is flagged False
                                ' only on the bottom line.
                                HTMLStream.Append(GetGroupStyle(group, "&nbsp;", group.Index < row.Group.Index Or r < row.Table.ColumnSetRowCount - 1, False, 1).HTMLOutput)
                            Else
                                HTMLStream.Append(GetGroupTotalStyle(row.Cells(0), True, r < row.Table.ColumnSetRowCount - 1).HTMLOutput)
                            End If
                        Next

                        For con1 As Integer = 0 To row.Table.ColumnSets.Count - 1
                            set1 = row.Table.ColumnSets.GetColumnSetInPosition(con1)
                            If (Not IsNothing(set1)) Then
                                If set1.Visible And set1.Position >= 0 Then
                                    For con = 0 To set1.ColumnCount - 1
                                        col = set1(r, con)
                                        c = row.Cells(col)

                                        If con = 0 OrElse col IsNot set1(r, con - 1) Then
                                            If r = 0 OrElse col IsNot set1(r - 1, con) Then
                                                ' The flag is True when the column ends above the
                                                ' last set row. With 3 set rows, a column at row 0
                                                ' with RowSpan 2 gives 2 < 3 = True, while one at
                                                ' row 1 with RowSpan 2 gives 3 < 3 = False.
                                                HTMLStream.Append(GetGroupTotalStyle(c, False, col.ColumnSetRow + col.RowSpan < col.Table.ColumnSetRowCount).HTMLOutput)
                                            End If
                                        End If

                                    Next
                                End If
                            End If

                        Next
                        HTMLStream.Append(CloseRow)
                    Next

                ElseIf row.RowType = RowType.TotalRow Then
                    ' Total.
                    ' Insert a blank line.
                    HTMLStream.Append(String.Format("{2}{2}{2}<TR>{1}{2}{2}{2}{2}<TD COLSPAN={0} HEIGHT=4 BGCOLOR=#C0C0C0></TD>{1}{2}{2}{2}</TR>{1}", VisColCount + row.Table.Groups.Count, Constants.vbNewLine, vbTab))

                    ' Totals lines.
                    For r = 0 To row.Table.ColumnSetRowCount - 1
                        FirstCol = True
                        HTMLStream.Append(OpenRow)

                        For con1 As Integer = 0 To row.Table.ColumnSets.Count - 1
                            set1 = row.Table.ColumnSets.GetColumnSetInPosition(con1)

                            If (Not IsNothing(set1)) Then
                                If set1.Visible And set1.Position >= 0 Then
                                    For con = 0 To set1.ColumnCount - 1
                                        col = set1(r, con)
                                        c = row.Cells(col)

                                        If con = 0 OrElse col IsNot set1(r, con - 1) Then
                                            If r = 0 OrElse col IsNot set1(r - 1, con) Then
                                                HTMLStream.Append(GetTotalStyle(c, FirstCol).HTMLOutput)
                                                FirstCol = False
                                            End If
                                        End If

                                    Next
                                End If
                            End If

                        Next

                        HTMLStream.Append(CloseRow)
                    Next
                End If
            End If

        Next


        HTMLStream.Append(vbTab & vbTab & "</TABLE>" & Constants.vbNewLine)
        HTMLStream.Append(String.Format("{1}{1}<BR>{0}{1}{1}<FONT FACE=""ARIAL"" SIZE=""2"">", Constants.vbNewLine, vbTab))
        HTMLStream.Append(String.Format("Exported on {0}, {1} at {2}", Now.DayOfWeek, Now.ToLongDateString, Now.ToLongTimeString()))
        HTMLStream.Append(String.Format("{0}{1}</BODY>{0}</HTML>", Constants.vbNewLine, vbTab))

    End Sub

    ''' <summary>
    ''' Converts a colour to an HTML #RRGGBB code and drops the alpha channel.
    ''' </summary>
    Public Shared Function ExtractColorString(ByVal c As Color) As String

        ' With Option Strict Off, the string "0" is converted for a numeric comparison, so an ARGB
        ' value of exactly 0 (Color.Empty or transparent black) maps to white.
        If c.ToArgb() = "0" Then
            Return "#FFFFFF"
        Else
            ' Hex gives no leading zero, so each channel is padded to two digits. For example,
            ' R=10, G=200, B=5 gives "0A", "C8" and "05", which makes #0AC805.
            Return "#" & Hex(c.R).ToString.PadLeft(2, "0"c) & Hex(c.G).ToString.PadLeft(2, "0"c) & Hex(c.B).ToString.PadLeft(2, "0"c)
        End If

    End Function


End Class
