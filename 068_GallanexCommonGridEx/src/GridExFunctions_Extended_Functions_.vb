' Renders one GridEX table as a standalone HTML document, with Excel-friendly namespaces, for
' tables laid out in column sets. BuildColumnSetLayout walks the grid's header layout and then
' every grid row, and each visible slot becomes one TableCell built by a Get…Style helper, whose
' HTMLOutput is appended to the caller's StringBuilder. Each helper takes its colours and fonts
' from layered GridEX format styles via ExtractStyle or ExtractStyleJPD, then sets alignment,
' spans, height and borders. Group nesting is drawn as one indent cell per group on the left of
' each row, so header and total rows widen their first cell by the group count to keep the columns
' aligned.
Imports Janus.Windows.GridEX
Imports Janus.Windows
Imports System.Windows.Forms
Partial Public Class GridExFunctions
    ''' <summary>
    ''' Appends the whole document to HTMLStream. When SelectionOnly is True, only selected rows are
    ''' exported, but headers and the closing markup are always written.
    ''' </summary>
    Public Shared Sub BuildColumnSetLayout(ByRef tbl As GridEXTable, ByRef HTMLStream As System.Text.StringBuilder, Optional ByVal SelectionOnly As Boolean = False)
        Dim f As GridEXColumnSet = New GridEXColumnSet
        Dim col As GridEXColumn = New GridEXColumn
        Dim cell As GridEXCell
        Dim row As GridEXRow
        Dim grp As GridEXGroup
        Dim c, cs, vc, r As Integer
        ' Visible column-set slots, summed over column sets that are Visible with a non-negative
        ' Position; it sizes every full-width cell below, such as separators, preview rows and
        ' group captions.
        Dim nVisibleColumnCount As Long = 0
        For Each f In tbl.ColumnSets
            If Not IsNothing(f) Then
                If f.Visible And f.Position >= 0 Then
                    nVisibleColumnCount += f.ColumnCount
                End If
            End If
        Next
        ' The Office and Excel xmlns declarations let the file open as a sheet in Excel, as well
        ' as in a browser.
        HTMLStream.Append(String.Format("<HTML xmlns:o='urn:schemas-microsoft-com:office:office' xmlns:x='urn:schemas-microsoft-com:office:excel' xmlns='http://www.w3.org/TR/REC-html40' >{0}{1}<HEAD>{0}", vbCrLf, vbTab))
        HTMLStream.Append(String.Format("{2}{2}<TITLE>HTML Export of {0}</TITLE>{1}", tbl.Key, vbCrLf, vbTab))
        HTMLStream.Append(String.Format("{1}</HEAD>{0}{1}<BODY>{0}", vbCrLf, vbTab))
        HTMLStream.Append(String.Format("{2}{2}<TABLE CELLSPACING=0 CELLPADDING=2 BORDER=1PX BORDERCOLOR={0} STYLE=""BORDER-COLLAPSE: COLLAPSE;"">{1}", ExtractColorString(tbl.GridEX.GridLineColor), vbCrLf, vbTab))
        'PAINT GRID HEADER -----------------------------------------------------------------------------------
        Dim fc As Boolean
        ' Header output happens only when the grid shows column headers. It is one row of
        ' column-set captions, followed by one row per column-set row of column captions.
        If tbl.GridEX.ColumnHeaders Then
            fc = True
            HTMLStream.Append(OpenRow)
            ' Column sets are visited by display position, not collection order, so the HTML
            ' matches what the user sees. Hidden sets and sets with negative positions are skipped
            ' here and in every later loop.
            For c = 0 To tbl.ColumnSets.Count - 1
                f = tbl.ColumnSets.GetColumnSetInPosition(c)
                If Not IsNothing(f) Then
                    If f.Visible And f.Position >= 0 Then
                        ' fc is True only for the first emitted set, so that caption absorbs the
                        ' group indent columns in its ColSpan.
                        HTMLStream.Append(GridExFunctions.GetColumnSetHeaderStyle(f, fc).HTMLOutput)
                        fc = False
                    End If
                End If
            Next
            HTMLStream.Append(CloseRow)

            ' f(r, vc) returns the column that occupies slot (r, vc) of the set. A column spanning
            ' several slots is returned for each of them.
            For r = 0 To tbl.ColumnSetRowCount - 1
                fc = True
                HTMLStream.Append(OpenRow)
                For c = 0 To tbl.ColumnSets.Count - 1
                    f = tbl.ColumnSets.GetColumnSetInPosition(c)
                    If Not IsNothing(f) Then
                        If f.Visible And f.Position >= 0 Then
                            For vc = 0 To f.ColumnCount - 1
                                col = f(r, vc)
                                ' A column is emitted only at its top-left slot, meaning it
                                ' differs from its left neighbour and, below the first row, from
                                ' the slot above. Its ColSpan and RowSpan then cover the other
                                ' slots. For example, a column over (0,0) and (0,1) is written
                                ' once, at vc = 0.
                                If vc = 0 OrElse col IsNot f(r, vc - 1) Then
                                    If r = 0 Then
                                        HTMLStream.Append(GridExFunctions.GetHeaderStyle(col, fc).HTMLOutput)
                                        fc = False
                                    Else
                                        If col IsNot f(r - 1, vc) Then
                                            HTMLStream.Append(GridExFunctions.GetHeaderStyle(col, fc).HTMLOutput)
                                            fc = False
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    End If
                Next
                HTMLStream.Append(CloseRow)
            Next

            ' Thin white separator row under the headers. Its COLSPAN is the visible columns plus
            ' groups, so 5 columns and 2 groups give 7, the cells of a record row.
            HTMLStream.Append(String.Format("{2}{2}{2}<TR>{1}" & _
                                   "{2}{2}{2}{2}<TD COLSPAN={0} HEIGHT=2 BGCOLOR=#FFFFFF></TD>{1}" & _
                                   "{2}{2}{2}</TR>{1}", _
                                   nVisibleColumnCount + tbl.Groups.Count, _
                                   vbCrLf, vbTab))
        End If
        'PAINT GRID CONTENTS-----------------------------------------------------------------------------------
        For c = 0 To tbl.GridEX.RowCount - 1
            ' Rows are read by their index in the grid, so group headers, records, group footers
            ' and total rows arrive interleaved in display order.
            row = tbl.GridEX.GetRow(c)
            If Not SelectionOnly Or (SelectionOnly And row.Selected) Then
                ' Rows belonging to other tables, such as child tables in a hierarchy, are
                ' skipped.
                If row.Table.Key = tbl.Key Then
                    Select Case row.RowType
                        Case RowType.GroupHeader 'GROUP CAPTION
                            HTMLStream.Append(OpenRow)
                            ' Outer groups, those with a lower Index, get blank indent cells. The
                            ' row's own group gets a blank cell with bottom and right borders, and
                            ' the caption fills the rest. For 3 groups, a row at group index 1 and
                            ' 5 visible columns: 1 + 1 + (3 - 1 - 1 + 5 = 6) = 8 cells, the same
                            ' as 5 + 3.
                            For Each grp In row.Table.Groups
                                If grp.Index < row.Group.Index Then
                                    HTMLStream.Append(GetGroupStyle(grp, "&nbsp;", True).HTMLOutput)
                                End If
                            Next
                            HTMLStream.Append(GetGroupStyle(row.Group, "&nbsp;", True, True).HTMLOutput)
                            ' The caption spans the deeper groups and the visible columns, as in
                            ' the plain layout.
                            HTMLStream.Append(GetGroupStyle(row.Group, row.Group.HeaderCaption & ": " & row.GroupCaption, False, False, row.Table.Groups.Count - row.Group.Index - 1 + nVisibleColumnCount).HTMLOutput)
                            HTMLStream.Append(CloseRow)
                        Case RowType.Record 'RECORD
                            ' A record spans ColumnSetRowCount HTML rows. Each starts with one
                            ' bordered indent cell per group, then the cells that begin on that
                            ' row, found with the same top-left test as the headers.
                            For r = 0 To row.Table.ColumnSetRowCount - 1
                                HTMLStream.Append(OpenRow)
                                For Each grp In row.Table.Groups
                                    HTMLStream.Append(GetGroupStyle(grp, "&nbsp;", True).HTMLOutput)
                                Next
                                For cs = 0 To row.Table.ColumnSets.Count - 1
                                    f = row.Table.ColumnSets.GetColumnSetInPosition(cs)
                                    If Not IsNothing(f) Then
                                        If f.Visible And f.Position >= 0 Then
                                            For vc = 0 To f.ColumnCount - 1
                                                col = f(r, vc)
                                                ' The cell is looked up before the top-left test, so
                                                ' it is fetched even for slots that end up skipped.
                                                cell = row.Cells.Item(col)
                                                If vc = 0 OrElse Not col Is f(r, vc - 1) Then
                                                    If r = 0 Then
                                                        HTMLStream.Append(GetRecordStyle(cell).HTMLOutput)
                                                    Else
                                                        If Not col Is f(r - 1, vc) Then
                                                            HTMLStream.Append(GetRecordStyle(cell).HTMLOutput)
                                                        End If
                                                    End If
                                                End If
                                            Next
                                        End If
                                    End If
                                Next
                                HTMLStream.Append(CloseRow)
                            Next
                            ' The preview row sits under the record, after the same indent cells,
                            ' and spans the visible columns only.
                            If row.PreviewRowVisible Then
                                HTMLStream.Append(OpenRow)
                                For Each grp In row.Table.Groups
                                    HTMLStream.Append(GetGroupStyle(grp, "&nbsp;", True).HTMLOutput)
                                Next
                                HTMLStream.Append(GetPreviewRowStyle(row, nVisibleColumnCount).HTMLOutput)
                                HTMLStream.Append(CloseRow)
                            End If
                        Case RowType.GroupFooter ' GROUP TOTALS
                            ' In a group footer, groups deeper than the footer's group get blank
                            ' total-styled cells from the row's first cell. The footer's own group
                            ' and outer groups get group indent cells. Bottom borders are drawn on
                            ' all but the last HTML row, and on outer groups throughout.
                            For r = 0 To row.Table.ColumnSetRowCount - 1
                                HTMLStream.Append(OpenRow)
                                For Each grp In row.Table.Groups
                                    If grp.Index > row.Group.Index Then
                                        HTMLStream.Append(GridExFunctions.GetGroupTotalStyle(row.Cells.Item(0), True, r < row.Table.ColumnSetRowCount - 1).HTMLOutput)
                                    Else
                                        HTMLStream.Append(GridExFunctions.GetGroupStyle(grp, "&nbsp;", grp.Index < row.Group.Index Or r < row.Table.ColumnSetRowCount - 1).HTMLOutput)
                                    End If
                                Next
                                For cs = 0 To row.Table.ColumnSets.Count - 1
                                    f = row.Table.ColumnSets.GetColumnSetInPosition(cs)
                                    If Not IsNothing(f) Then
                                        If f.Visible And f.Position >= 0 Then
                                            For vc = 0 To f.ColumnCount - 1
                                                col = f(r, vc)
                                                cell = row.Cells.Item(col)
                                                If vc = 0 OrElse col IsNot f(r, vc - 1) Then
                                                    If r = 0 Then
                                                        ' A bottom border is drawn only when the column ends
                                                        ' above the last column-set row. With 3 rows, a
                                                        ' column at row 0 with RowSpan 2 gives 0 + 2 = 2 < 3
                                                        ' and is bordered, while one at row 1 gives 3 and is
                                                        ' not.
                                                        HTMLStream.Append(GridExFunctions.GetGroupTotalStyle(cell, , (col.ColumnSetRow + col.RowSpan) < col.Table.ColumnSetRowCount).HTMLOutput)
                                                    Else
                                                        If col IsNot f(r - 1, vc) Then
                                                            HTMLStream.Append(GridExFunctions.GetGroupTotalStyle(cell, , (col.ColumnSetRow + col.RowSpan) < col.Table.ColumnSetRowCount).HTMLOutput)
                                                        End If
                                                    End If
                                                End If
                                            Next
                                        End If
                                    End If
                                Next
                                HTMLStream.Append(CloseRow)
                            Next
                        Case RowType.TotalRow 'TOTAL ROWS
                            ' Total rows open with a 4-pixel grey bar across all columns and
                            ' indent cells.
                            HTMLStream.Append(String.Format("{2}{2}{2}<TR>{1}" & _
                                                  "{2}{2}{2}{2}<TD COLSPAN={0} HEIGHT=4 BGCOLOR=#C0C0C0></TD>{1}" & _
                                                  "{2}{2}{2}</TR>{1}", _
                                                  nVisibleColumnCount + row.Table.Groups.Count, _
                                                  vbCrLf, vbTab))
                            ' Total rows emit no indent cells. Instead fc, reset for each HTML
                            ' row, makes the first cell widen its ColSpan by the group count.
                            For r = 0 To row.Table.ColumnSetRowCount - 1
                                fc = True
                                HTMLStream.Append(OpenRow)
                                For cs = 0 To row.Table.ColumnSets.Count - 1
                                    f = row.Table.ColumnSets.GetColumnSetInPosition(cs)
                                    If Not IsNothing(f) Then
                                        If f.Visible And f.Position >= 0 Then
                                            For vc = 0 To f.ColumnCount - 1
                                                col = f(r, vc)
                                                cell = row.Cells.Item(col)
                                                If vc = 0 OrElse col IsNot f(r, vc - 1) Then
                                                    If r = 0 Then
                                                        HTMLStream.Append(GetTotalStyle(cell, fc).HTMLOutput)
                                                        fc = False
                                                    Else
                                                        If col IsNot f(r - 1, vc) Then
                                                            HTMLStream.Append(GetTotalStyle(cell, fc).HTMLOutput)
                                                            fc = False
                                                        End If
                                                    End If
                                                End If
                                            Next
                                        End If
                                    End If
                                Next
                                HTMLStream.Append(CloseRow)
                            Next
                    End Select
                End If
            End If
        Next

        ' Closes the table and appends a footer line with the export weekday, long date and long
        ' time of the local clock.
        HTMLStream.Append(vbTab & vbTab & "</TABLE>" & vbCrLf)
        HTMLStream.Append(String.Format("{1}{1}<BR>{0}" & _
                                        "{1}{1}<FONT FACE=""ARIAL"" SIZE=""2"">", vbCrLf, vbTab))
        HTMLStream.Append(String.Format("Exported on {0}, {1} at {2}", Now.DayOfWeek, Now.ToLongDateString, Now.ToLongTimeString))
        HTMLStream.Append(String.Format("{0}{1}</BODY>{0}</HTML>", vbCrLf, vbTab))
    End Sub
    ''' <summary>
    ''' Converts a colour to an HTML #RRGGBB string, ignoring alpha.
    ''' </summary>
    Public Overloads Shared Function ExtractColorString(ByVal c As System.Drawing.Color) As String
        ' An ARGB of zero, the value of an empty colour, is written as white. The comparison with
        ' the string "0" relies on implicit conversion.
        If c.ToArgb = "0" Then Return "#FFFFFF"
        ' Each channel is written as hexadecimal and left-padded to two digits, so R = 10 gives
        ' "0A" rather than "A".
        Return "#" & Hex(c.R).ToString.PadLeft(2, "0") & _
            Hex(c.G).ToString.PadLeft(2, "0") & _
            Hex(c.B).ToString.PadLeft(2, "0")
    End Function
    ''' <summary>
    ''' Builds the header cell for a column set's caption, used in the first header row.
    ''' </summary>
    Public Shared Function GetColumnSetHeaderStyle(ByRef cs As GridEXColumnSet, _
                                                             Optional ByVal FirstColumnSet As Boolean = False) As TableCell
        Dim cell As TableCell = New TableCell(cs.Caption)
        ' The grid-wide, table and column-set header styles are passed to ExtractStyle in that
        ' order, from the broadest to the most specific.
        Dim fs As GridEXFormatStyle = ExtractStyle(cs.Table.GridEX, cell, False, _
                        cs.Table.GridEX.HeaderFormatStyle, _
                        cs.Table.HeaderFormatStyle, _
                        cs.HeaderStyle)
        Select Case cs.HeaderAlignment
            Case Janus.Windows.GridEX.TextAlignment.Center
                cell.Align = "CENTER"
            Case Janus.Windows.GridEX.TextAlignment.Far
                ' Far and Near are mirrored when the grid is right-to-left. Default aligns the
                ' same as Near.
                cell.Align = IIf(CType(cs.Table.GridEX, Control).RightToLeft, "LEFT", "RIGHT")
            Case Janus.Windows.GridEX.TextAlignment.Near
                cell.Align = IIf(CType(cs.Table.GridEX, Control).RightToLeft, "RIGHT", "LEFT")
            Case Janus.Windows.GridEX.TextAlignment.Default
                cell.Align = IIf(CType(cs.Table.GridEX, Control).RightToLeft, "RIGHT", "LEFT")
        End Select
        ' The first visible set also covers the group indent columns. For example, 4 columns and 2
        ' groups give ColSpan 6.
        cell.ColSpan = cs.ColumnCount + IIf(FirstColumnSet, cs.Table.Groups.Count, 0)
        cell.NoWrap = False
        ' A RowHeight of -1 is treated as 15 pixels, so 2 header lines give 30.
        cell.Height = IIf(cs.Table.RowHeight = -1, 15, cs.Table.RowHeight) * cs.Table.HeaderLines
        Return cell
    End Function
    ''' <summary>
    ''' Builds the header cell for one column, mirroring the column-set version but also setting
    ''' RowSpan and Width.
    ''' </summary>
    Public Shared Function GetHeaderStyle(ByRef col As GridEXColumn, Optional ByVal FirstColumn As Boolean = False) As TableCell
        Dim cell As TableCell = New TableCell(col.Caption)
        Dim fs As GridEXFormatStyle = ExtractStyle(col.GridEX, cell, False, _
                        col.GridEX.HeaderFormatStyle, _
                        col.Table.HeaderFormatStyle, _
                        col.HeaderStyle)
        Select Case col.HeaderAlignment
            Case Janus.Windows.GridEX.TextAlignment.Center
                cell.Align = "CENTER"
            Case Janus.Windows.GridEX.TextAlignment.Far
                cell.Align = IIf(CType(col.GridEX, Control).RightToLeft, "LEFT", "RIGHT")
            Case Janus.Windows.GridEX.TextAlignment.Near
                cell.Align = IIf(CType(col.GridEX, Control).RightToLeft, "RIGHT", "LEFT")
            Case Janus.Windows.GridEX.TextAlignment.Default
                cell.Align = IIf(CType(col.GridEX, Control).RightToLeft, "RIGHT", "LEFT")
        End Select
        ' Spans of -1 count as 1. The first emitted column adds the group count, so ColSpan -1
        ' with 2 groups gives 3.
        cell.ColSpan = IIf(col.ColSpan = -1, 1, col.ColSpan) + IIf(FirstColumn, col.Table.Groups.Count, 0)
        cell.RowSpan = IIf(col.RowSpan = -1, 1, col.RowSpan)
        cell.NoWrap = False
        ' The first column also gets 20 pixels per group, so width 100 with 2 groups becomes 140,
        ' matching its wider ColSpan.
        cell.Width = IIf(FirstColumn, col.Width + 20 * col.Table.Groups.Count, col.Width)
        cell.Height = IIf(col.Table.RowHeight = -1, 15, col.Table.RowHeight) * col.Table.HeaderLines
        Return cell
    End Function
    ''' <summary>
    ''' Builds a data cell from the cell's raw Value, not its formatted Text, which the total
    ''' helpers use.
    ''' </summary>
    Public Shared Function GetRecordStyle(ByRef cell As GridEXCell) As TableCell
        ' NVL is given a non-breaking space as the fallback so that an empty value still produces
        ' a visible cell. The GridEXCell is passed through to the TableCell as well.
        Dim tc As TableCell = New TableCell(NVL(cell.Value, "&nbsp;"), cell)
        ' The condition style sits between the row styles and the column and cell styles in the
        ' layering passed to ExtractStyleJPD.
        Dim re As GridEXFormatStyle = GetConditionFormatStyle(cell, False)
        Dim fs As GridEXFormatStyle = ExtractStyleJPD(cell.Row.GridEX, tc, False, _
                         cell.Row.GridEX.RowFormatStyle, _
                         cell.Row.Table.RowFormatStyle, _
                         re, _
                         cell.Column.CellStyle, _
                         cell.FormatStyle)
        Select Case cell.Column.TextAlignment
            Case Janus.Windows.GridEX.TextAlignment.Center
                tc.Align = "CENTER"
            Case Janus.Windows.GridEX.TextAlignment.Far
                tc.Align = IIf(CType(cell.Row.GridEX, Control).RightToLeft, "LEFT", "RIGHT")
            Case Janus.Windows.GridEX.TextAlignment.Near
                tc.Align = IIf(CType(cell.Row.GridEX, Control).RightToLeft, "RIGHT", "LEFT")
            Case Janus.Windows.GridEX.TextAlignment.Default
                tc.Align = IIf(CType(cell.Row.GridEX, Control).RightToLeft, "RIGHT", "LEFT")
        End Select

        ' Height is set only for an explicit row height. With -1 the browser sizes the row.
        If cell.Row.Table.RowHeight > -1 Then
            tc.Height = cell.Row.Table.RowHeight
        End If
        tc.NoWrap = Not cell.Column.WordWrap
        ' Spans here go through NVL with 1 as the fallback, unlike the header helpers, which test
        ' for -1.
        tc.ColSpan = NVL(cell.Column.ColSpan, 1)
        tc.RowSpan = NVL(cell.Column.RowSpan, 1)

        ' When a preview row follows in UseColumns layout, the bottom border takes the style's
        ' back colour, joining the cell visually to the preview text below.
        If cell.Row.PreviewRowVisible And CType(cell.Row.Table, Janus.Windows.GridEX.GridEXTable).CellLayoutMode = CellLayoutMode.UseColumns Then
            tc.Style.Add("BORDER-BOTTOM", ExtractColorString(fs.BackColor) & " 1px solid")
        End If
        Return tc
    End Function
    ''' <summary>
    ''' Builds the full-width preview cell beneath a record. VisibleColumnCount becomes its ColSpan.
    ''' </summary>
    Public Shared Function GetPreviewRowStyle(ByRef row As GridEXRow, Optional ByVal VisibleColumnCount As Integer = 1) As TableCell
        Dim tc As TableCell = New TableCell(NVL(row.PreviewRowText, "&nbsp;"))
        ' The first cell's condition style comes first, then the grid and table preview styles.
        ' The True argument differs from the header and record calls.
        Dim re As GridEXFormatStyle = ExtractStyle(row.GridEX, tc, True, GetConditionFormatStyle(row.Cells.Item(0), True), _
                                                   row.GridEX.PreviewRowFormatStyle, row.Table.PreviewRowFormatStyle)
        If row.Table.RowHeight > -1 Then
            tc.Height = row.Table.RowHeight
        End If
        tc.ColSpan = VisibleColumnCount
        tc.NoWrap = False
        Return tc
    End Function
    ''' <summary>
    ''' Serves both as a blank indent cell, with InnerText "&amp;nbsp;", and as a group caption.
    ''' ColSpan is 1 unless the caption needs more.
    ''' </summary>
    Public Shared Function GetGroupStyle(ByRef grp As GridEXGroup, ByVal InnerText As String, Optional ByVal BorderBottom As Boolean = False, Optional ByVal BorderRight As Boolean = False, Optional ColSpan As Integer = 1) As TableCell
        Dim tc As TableCell = New TableCell(InnerText)
        Dim fs As GridEXFormatStyle = ExtractStyle(grp.Table.GridEX, tc, False, grp.Table.GridEX.GroupRowFormatStyle, _
                        grp.Table.GroupRowFormatStyle, _
                        grp.Column.GroupRowStyle)
        tc.ColSpan = ColSpan
        If grp.Table.RowHeight > -1 Then
            tc.Height = grp.Table.RowHeight
        End If
        ' Group cells never wrap. Borders use the style's own back colour, so adjacent indent
        ' cells read as one continuous band.
        tc.NoWrap = True
        If BorderBottom Then
            tc.Style.Add("BORDER-BOTTOM", ExtractColorString(fs.BackColor) & " 1px solid")
        End If
        If BorderRight Then
            tc.Style.Add("BORDER-RIGHT", ExtractColorString(fs.BackColor) & " 1px solid")
        End If
        Return tc

    End Function
    ''' <summary>
    ''' Builds a group-footer cell. NoData gives a blank cell with the same styling, used under
    ''' groups deeper than the footer's group.
    ''' </summary>
    Public Shared Function GetGroupTotalStyle(ByRef cell As GridEXCell, Optional ByVal NoData As Boolean = False, Optional ByVal BorderBottom As Boolean = False) As TableCell
        Dim tc As TableCell = New TableCell(IIf(NoData, "&nbsp;", cell.Text))
        ' The last style layer comes from the column of the footer row's group, not from the
        ' cell's own column.
        Dim fs As GridEXFormatStyle = ExtractStyle(cell.Row.GridEX, tc, False, _
                        cell.Row.GridEX.GroupTotalRowFormatStyle, _
                        cell.Row.Table.GroupTotalRowFormatStyle, _
                        cell.Row.Group.Column.GroupRowStyle)



        Select Case cell.Column.TextAlignment
            Case Janus.Windows.GridEX.TextAlignment.Center
                tc.Align = "CENTER"
            Case Janus.Windows.GridEX.TextAlignment.Far
                tc.Align = IIf(CType(cell.Row.GridEX, Control).RightToLeft, "LEFT", "RIGHT")
            Case Janus.Windows.GridEX.TextAlignment.Near
                tc.Align = IIf(CType(cell.Row.GridEX, Control).RightToLeft, "RIGHT", "LEFT")
            Case Janus.Windows.GridEX.TextAlignment.Default
                tc.Align = IIf(CType(cell.Row.GridEX, Control).RightToLeft, "RIGHT", "LEFT")
        End Select
        If cell.Row.Table.RowHeight > -1 Then
            tc.Height = cell.Row.Table.RowHeight
        End If
        tc.NoWrap = Not cell.Column.WordWrap
        tc.ColSpan = NVL(cell.Column.ColSpan, 1)
        tc.RowSpan = NVL(cell.Column.RowSpan, 1)

        ' Every group-total cell gets a right border in its back colour. The bottom border is
        ' optional and decided by the caller.
        tc.Style.Add("BORDER-RIGHT", ExtractColorString(fs.BackColor) & " 1px solid")
        If BorderBottom Then
            tc.Style.Add("BORDER-BOTTOM", ExtractColorString(fs.BackColor) & " 1px solid")
        End If
        Return tc
    End Function
    ''' <summary>
    ''' Builds a grand-total cell from the cell's formatted Text, with a non-breaking-space
    ''' fallback.
    ''' </summary>
    Public Shared Function GetTotalStyle(ByRef cell As GridEXCell, Optional ByVal FirstColumn As Boolean = False) As TableCell
        Dim tc As TableCell = New TableCell(NVL(cell.Text, "&nbsp;"))
        Dim fs As GridEXFormatStyle = ExtractStyle(cell.Row.GridEX, tc, True, _
                        cell.Row.GridEX.TotalRowFormatStyle, _
                        cell.Row.Table.TotalRowFormatStyle)
        Select Case cell.Column.TextAlignment
            Case Janus.Windows.GridEX.TextAlignment.Center
                tc.Align = "CENTER"
            Case Janus.Windows.GridEX.TextAlignment.Far
                tc.Align = IIf(CType(cell.Row.GridEX, Control).RightToLeft, "LEFT", "RIGHT")
            Case Janus.Windows.GridEX.TextAlignment.Near
                tc.Align = IIf(CType(cell.Row.GridEX, Control).RightToLeft, "RIGHT", "LEFT")
            Case Janus.Windows.GridEX.TextAlignment.Default
                tc.Align = IIf(CType(cell.Row.GridEX, Control).RightToLeft, "RIGHT", "LEFT")
        End Select
        If cell.Row.Table.RowHeight > -1 Then
            tc.Height = cell.Row.Table.RowHeight
        End If
        ' Total rows have no indent cells, so the first cell absorbs the group count. For example,
        ' a column with ColSpan -1 and 3 groups gives 1 + 3 = 4.
        tc.ColSpan = IIf(cell.Column.ColSpan = -1, 1, cell.Column.ColSpan) + IIf(FirstColumn, cell.Column.Table.Groups.Count, 0)
        tc.RowSpan = IIf(cell.Column.RowSpan = -1, 1, cell.Column.RowSpan)
        tc.NoWrap = Not cell.Column.WordWrap

        Return tc
    End Function
End Class
