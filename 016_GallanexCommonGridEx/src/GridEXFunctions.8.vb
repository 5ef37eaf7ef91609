' Builds a complete HTML document from a Janus GridEX table and appends it to a StringBuilder,
' with one HTML table reproducing the grid's header, groups, records, preview rows, group footers
' and total row. BuildColumnSetLayout drives everything: it walks the column sets in position
' order and the grid rows in display order, and writes each HTML cell through one of the Get…Style
' helpers, which return a TableCell whose HTMLOutput is appended. Each emitted row starts with one
' indent cell per group, so every row's cells, including those widened by COLSPAN, must add up to
' the visible column count plus the group count. ExtractColorString turns grid colours into the
' hex form used in BORDERCOLOR and border styles.
Option Explicit On

Imports Janus.Windows.GridEX
Imports janus.data
Imports Janus.Windows.GridEX.EditControls
Imports Janus.Windows.Schedule
Imports Janus.Windows

Imports System.Web

Imports System.Drawing
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Linq.Expressions

Imports Gallanex.Common.Classes.Business
Imports Gallanex.Common.GridEx.GridInterfaces
Imports Gallanex.Common.GridEx.GridEX

Partial Public Class GridExFunctions


#Region " Constants "
    ''' <summary>
    ''' Row delimiters indented by three tabs, matching the nesting under HTML, BODY and TABLE in
    ''' the generated text. The row-building code brackets every TR it emits with OpenRow and
    ''' CloseRow.
    ''' </summary>
    Private Const OpenRow As String = vbTab & vbTab & vbTab & "<TR>" & vbCrLf
    Private Const CloseRow As String = vbTab & vbTab & vbTab & "</TR>" & vbCrLf
#End Region

#Region " ExportHTML "


    ''' <summary>
    ''' GridEX Table to HTML
    ''' </summary>
    ''' <param name="tbl">Table to be exported</param>
    ''' <param name="HTMLStream">String Buffer to append Output to</param>
    Public Shared Sub BuildColumnSetLayout(ByRef tbl As GridEXTable, ByRef HTMLStream As StringBuilder, Optional ByVal SelectionOnly As Boolean = False)

        ' Holds the cell for the current column while a record, footer or total row is written. It
        ' is reassigned on each column pass.
        Dim GridEXCell As GridEXCell

        ' Marks the first cell written in a header or total row, so that cell alone is built with
        ' its first flag set. For headers, that flag widens the cell over the group indent
        ' columns.
        Dim blnFirstColumnSet As Boolean

        Dim ColSet As GridEXColumnSet = New GridEXColumnSet
        Dim Col As GridEXColumn = New GridEXColumn

        Dim Grp As GridEXGroup
        Dim gx As Integer
        Dim i As Integer
        Dim Row As GridEXRow
        Dim GridEXRow As Integer
        Dim TotalVisibleColumnCount As Long = 0

        ' Get Total Number of visible and positioned columns per column set
        For Each ColSet In tbl.ColumnSets
            If Not IsNothing(ColSet) Then
                With ColSet
                    If .Visible And .Position >= 0 Then
                        ' This is the width in columns of the data area, used for spacer and
                        ' preview spans. Spacers add the group count. For example, two visible
                        ' sets of 3 columns with 2 groups give a COLSPAN of 6 + 2 = 8.
                        TotalVisibleColumnCount += .ColumnCount
                    End If
                End With
            End If
        Next


        ' Write out HTML Document Head
        HTMLStream.Append(String.Format("<HTML xmlns:o='urn:schemas-microsoft-com:office:office' xmlns:x='urn:schemas-microsoft-com:office:excel' xmlns='http://www.w3.org/TR/REC-html40' >{0}{1}<HEAD>{0}", vbCrLf, vbTab))
        HTMLStream.Append(String.Format("{2}{2}<TITLE>HTML Export of {0}</TITLE>{1}", tbl.Key, vbCrLf, vbTab))
        HTMLStream.Append(String.Format("{1}</HEAD>{0}{1}<BODY>{0}", vbCrLf, vbTab))

        ' Open Table, and borders to emulate gridex
        HTMLStream.Append(String.Format("{2}{2}<TABLE CELLSPACING=0 CELLPADDING=2 BORDER=1PX BORDERCOLOR={0} STYLE=""BORDER-COLLAPSE: COLLAPSE;"">{1}", ExtractColorString(tbl.GridEX.GridLineColor), vbCrLf, vbTab))

        ' Write out Column Headers
        If tbl.GridEX.ColumnHeaders Then
            blnFirstColumnSet = True
            HTMLStream.Append(OpenRow)

            'Write out Column Sets
            For i = 0 To tbl.ColumnSets.Count - 1

                ' Sets are fetched by display position, not by collection order, so the HTML
                ' columns follow the grid's on-screen order. A position with no set returns
                ' Nothing and is skipped.
                ColSet = tbl.ColumnSets.GetColumnSetInPosition(i)
                If Not IsNothing(ColSet) Then
                    With ColSet
                        If .Visible And .Position >= 0 Then
                            ' The first visible set's caption cell also spans the group indent
                            ' columns. For example, with 2 groups and a first set of 3 columns, it
                            ' gets COLSPAN 5.
                            HTMLStream.Append(GetColumnSetHeaderStyle(ColSet, blnFirstColumnSet).HTMLOutput)
                            blnFirstColumnSet = False
                        End If
                    End With
                End If

            Next

            ' Closes the column-set caption row. The following loop writes one header row per
            ' column-set row, so multi-row layouts stack the same way as in the grid.
            HTMLStream.Append(CloseRow)

            ' Loop round each column set row 
            For j As Integer = 0 To tbl.ColumnSetRowCount - 1

                blnFirstColumnSet = True
                HTMLStream.Append(OpenRow)

                'Write out Column Sets
                For i = 0 To tbl.ColumnSets.Count - 1

                    ColSet = tbl.ColumnSets.GetColumnSetInPosition(i)

                    If Not IsNothing(ColSet) Then
                        With ColSet
                            If .Visible And .Position >= 0 Then

                                'Write out associated columns
                                For ix As Integer = 0 To ColSet.ColumnCount - 1

                                    ' A column that spans several layout positions is returned for
                                    ' each position it covers. The two checks below emit it only
                                    ' at its top-left position and let the HTML COLSPAN or ROWSPAN
                                    ' cover the rest. For example, a column over positions 0 and 1
                                    ' of row 0 is written at ix 0 and skipped at ix 1.
                                    Col = ColSet(j, ix)

                                    If ix = 0 OrElse Col IsNot ColSet(j, ix - 1) Then
                                        If j = 0 OrElse Col IsNot ColSet(j - 1, ix) Then
                                            HTMLStream.Append(GetHeaderStyle(Col, blnFirstColumnSet).HTMLOutput)
                                            blnFirstColumnSet = False
                                        End If
                                    End If

                                Next

                            End If
                        End With
                    End If

                Next

                HTMLStream.Append(CloseRow)

            Next


            ' Write spacer after header
            HTMLStream.Append(String.Format("{2}{2}{2}<TR>{1}{2}{2}{2}{2}<TD COLSPAN={0} HEIGHT=2 BGCOLOR=#FFFFFF></TD>{1}{2}{2}{2}</TR>{1}", _
                        TotalVisibleColumnCount + tbl.Groups.Count(), vbCrLf, vbTab))

        End If

        ' Loop round table rows
        For GridEXRow = 0 To tbl.GridEX.RowCount - 1

            ' RowCount and GetRow follow the grid's displayed rows, so collapsed groups contribute
            ' only their visible rows. Rows from other tables of a hierarchical grid are skipped
            ' by the key check below.
            Row = tbl.GridEX.GetRow(GridEXRow)

            ' With SelectionOnly False every row passes. With True, only rows whose Selected is
            ' set are written, and that applies to group header, footer and total rows as well as
            ' records.
            If (Not SelectionOnly) Or (SelectionOnly And Row.Selected) Then

                If Row.Table.Key = tbl.Key Then

                    Select Case Row.RowType

                        ' A group header row is an indent cell for each outer group, then a cell
                        ' for the row's own group with right and bottom borders, then the caption
                        ' over the remaining width. For example, with 3 groups, a header at group
                        ' index 1 and 6 visible columns: 1 indent cell, 1 group cell and a caption
                        ' with COLSPAN 3 - 1 - 1 + 6 = 7, for a total of 9 = 6 + 3.
                        Case Janus.Windows.GridEX.RowType.GroupHeader


                            '**************************************************************************************************
                            '
                            ' Write out start of Group Header
                            '
                            '**************************************************************************************************

                            HTMLStream.Append(OpenRow)

                            ' The condition compares group indexes, so only groups outside the
                            ' header's own level get an indent cell here.
                            For Each Grp In Row.Table.Groups
                                'Write out outer groups
                                If Grp.Index < Row.Group.Index Then
                                    HTMLStream.Append(GetGroupStyle(Grp, "&nbsp;", True).HTMLOutput)
                                End If
                            Next

                            ' Write out immediate parent group
                            HTMLStream.Append(GetGroupStyle(Row.Group, "&nbsp;", True, True).HTMLOutput)

                            ' Write out the caption, across the deeper groups and the visible columns
                            HTMLStream.Append(GetGroupStyle(Row.Group, Row.Group.HeaderCaption & ": " & Row.GroupCaption, False, False, CInt(Row.Table.Groups.Count - Row.Group.Index - 1 + TotalVisibleColumnCount)).HTMLOutput)

                            HTMLStream.Append(CloseRow)


                        ' Each record becomes one TR per column-set row, so a layout with 2
                        ' column-set rows yields 2 HTML rows per record.
                        Case Janus.Windows.GridEX.RowType.Record

                            '**************************************************************************************************
                            '
                            ' Write out each record
                            '
                            '**************************************************************************************************

                            '  Loop round each column set row 
                            For gx = 0 To Row.Table.ColumnSetRowCount - 1

                                ' Records are indented by every group, whatever their depth. This
                                ' keeps their first data cell under the first header column.
                                HTMLStream.Append(OpenRow)
                                For Each Grp In Row.Table.Groups
                                    HTMLStream.Append(GetGroupStyle(Grp, "&nbsp;", True).HTMLOutput)
                                Next

                                'Write out Column Sets
                                For i = 0 To Row.Table.ColumnSets.Count - 1

                                    ColSet = Row.Table.ColumnSets.GetColumnSetInPosition(i)
                                    If Not IsNothing(ColSet) Then
                                        With ColSet
                                            If .Visible And .Position >= 0 Then

                                                'Write out associated columns
                                                For ix As Integer = 0 To ColSet.ColumnCount - 1

                                                    Col = ColSet(gx, ix)
                                                    ' The cell is looked up for every position, even
                                                    ' ones later skipped as covered by a span. Only the
                                                    ' top-left position of a spanning column is written.
                                                    GridEXCell = Row.Cells(Col)

                                                    If ix = 0 OrElse Col IsNot ColSet(gx, ix - 1) Then
                                                        If gx = 0 OrElse Col IsNot ColSet(gx - 1, ix) Then
                                                            HTMLStream.Append(GetRecordStyle(GridEXCell).HTMLOutput)
                                                        End If
                                                    End If

                                                Next

                                            End If
                                        End With
                                    End If

                                Next

                                HTMLStream.Append(CloseRow)
                            Next

                            ' Write Preview Row
                            If Row.PreviewRowVisible Then
                                ' The preview row repeats the group indent cells, then one cell
                                ' spanning all visible columns. Its total width therefore equals
                                ' the data rows.
                                HTMLStream.Append(OpenRow)
                                For Each Grp In Row.Table.Groups
                                    HTMLStream.Append(GetGroupStyle(Grp, "&nbsp;", True).HTMLOutput)
                                Next

                                HTMLStream.Append(GetPreviewRowStyle(Row, CInt(TotalVisibleColumnCount)).HTMLOutput)
                                HTMLStream.Append(CloseRow)
                            End If

                        ' A group footer has the same column-set rows as a record. Groups up to
                        ' the footer's own level get indent cells, and deeper groups get a
                        ' total-style cell instead.
                        Case Janus.Windows.GridEX.RowType.GroupFooter

                            ' Loop round each column set row 
                            For gx = 0 To Row.Table.ColumnSetRowCount - 1

                                HTMLStream.Append(OpenRow)

                                'Write out the parent groups
                                For Each Grp In Row.Table.Groups
                                    If Grp.Index <= Row.Group.Index Then
                                        'Write out name/value of outermost group
                                        HTMLStream.Append(GetGroupStyle(Grp, "&nbsp;", Grp.Index < Row.Group.Index Or (gx < Row.Table.ColumnSetRowCount - 1)).HTMLOutput)
                                    Else
                                        ' Deeper group levels are filled from the row's first cell
                                        ' with a total-row style. Its third argument, like the
                                        ' bottom border above, is True on every column-set row but
                                        ' the last.
                                        HTMLStream.Append(GetGroupTotalStyle(Row.Cells(0), True, (gx < Row.Table.ColumnSetRowCount - 1)).HTMLOutput)
                                    End If
                                Next

                                'Write out Column Sets
                                For i = 0 To Row.Table.ColumnSets.Count - 1

                                    ColSet = Row.Table.ColumnSets.GetColumnSetInPosition(i)
                                    If Not IsNothing(ColSet) Then
                                        With ColSet
                                            If .Visible And .Position >= 0 Then

                                                'Write out associated columns
                                                For ix As Integer = 0 To ColSet.ColumnCount - 1

                                                    Col = ColSet(gx, ix)
                                                    GridEXCell = Row.Cells(Col)

                                                    If ix = 0 OrElse Col IsNot ColSet(gx, ix - 1) Then
                                                        If gx = 0 OrElse Col IsNot ColSet(gx - 1, ix) Then
                                                            ' The last argument is True when the column ends
                                                            ' above the last column-set row. For example, with 2
                                                            ' rows, a column at row 0 with RowSpan 1 gives 1 < 2
                                                            ' = True, while one with RowSpan 2 gives False.
                                                            HTMLStream.Append(GetGroupTotalStyle(GridEXCell, False, (Col.ColumnSetRow + Col.RowSpan) < Col.Table.ColumnSetRowCount).HTMLOutput)
                                                        End If
                                                    End If

                                                Next

                                            End If
                                        End With
                                    End If

                                Next

                                HTMLStream.Append(CloseRow)

                            Next

                        ' The total row is preceded by a grey 4-pixel spacer spanning columns plus
                        ' groups. Unlike records, no group indent cells are written before its
                        ' cells.
                        Case Janus.Windows.GridEX.RowType.TotalRow


                            ' Write Group Header Visibility Spacer
                            HTMLStream.Append(String.Format("{2}{2}{2}<TR>{1}{2}{2}{2}{2}<TD COLSPAN={0} HEIGHT=4 BGCOLOR=#C0C0C0></TD>{1}{2}{2}{2}</TR>{1}", _
                                                        TotalVisibleColumnCount + Row.Table.Groups.Count(), vbCrLf, vbTab))

                            ' Loop round each column set row 
                            For gx = 0 To Row.Table.ColumnSetRowCount - 1

                                ' Reset on every column-set row, so each HTML row of the total has
                                ' its own first cell flagged for GetTotalStyle.
                                blnFirstColumnSet = True
                                HTMLStream.Append(OpenRow)

                                'Write out Column Sets
                                For i = 0 To Row.Table.ColumnSets.Count - 1

                                    ColSet = Row.Table.ColumnSets.GetColumnSetInPosition(i)

                                    If Not IsNothing(ColSet) Then
                                        With ColSet
                                            If .Visible And .Position >= 0 Then

                                                'Write out associated columns
                                                For ix As Integer = 0 To ColSet.ColumnCount - 1
                                                    Col = ColSet(gx, ix)

                                                    GridEXCell = Row.Cells(Col)


                                                    If ix = 0 OrElse Col IsNot ColSet(gx, ix - 1) Then
                                                        If gx = 0 OrElse Col IsNot ColSet(gx - 1, ix) Then
                                                            HTMLStream.Append(GetTotalStyle(GridEXCell, blnFirstColumnSet).HTMLOutput)
                                                            blnFirstColumnSet = False
                                                        End If
                                                    End If
                                                Next

                                            End If
                                        End With
                                    End If


                                Next

                                HTMLStream.Append(CloseRow)

                            Next

                    End Select

                End If

            End If

        Next

        ' Close Table
        HTMLStream.Append(vbTab & vbTab & "</TABLE>" & vbCrLf)

        ' Write out End of output
        HTMLStream.Append(String.Format("{1}{1}<BR>{0}{1}{1}<FONT FACE=""ARIAL"" SIZE=""2"">", vbCrLf, vbTab))
        ' Now is read separately for the day, date and time. The footer shows the export moment as
        ' local, culture-formatted text.
        HTMLStream.Append(String.Format("Exported on {0}, {1} at {2}", Now.DayOfWeek, Now.ToLongDateString, Now.ToLongTimeString))
        HTMLStream.Append(String.Format("{0}{1}</BODY>{0}</HTML>", vbCrLf, vbTab))


    End Sub

    ''' <summary>
    ''' Produces a #RRGGBB string from a Color, ignoring alpha. Each channel goes through Hex and is
    ''' left-padded to two digits. For example, R=10, G=255, B=0 gives "0A", "FF", "00" and so
    ''' "#0AFF00".
    ''' </summary>
    Public Shared Function ExtractColorString(ByVal c As Color) As String
        'Convert RGB Color to Hex string
        Dim Hexstring As String

        ' The string "0" is converted to compare with the Integer from ToArgb. An all-zero ARGB,
        ' as Color.Empty gives, is written as white rather than "#000000".
        If c.ToArgb = "0" Then
            Hexstring = "#FFFFFF"
        Else
            Hexstring = "#" & Hex(c.R).ToString.PadLeft(2, "0") & _
                                Hex(c.G).ToString.PadLeft(2, "0") & _
                                Hex(c.B).ToString.PadLeft(2, "0")
        End If
        ExtractColorString = Hexstring

    End Function

    ''' <summary>
    ''' Builds the caption cell of a column set for the top header row. ExtractStyle receives the
    ''' grid, table and column-set header styles in that order, together with the cell it formats.
    ''' </summary>
    Public Shared Function GetColumnSetHeaderStyle(ByRef cs As GridEXColumnSet, Optional ByVal FirstColumnSet As Boolean = False) As TableCell
        'Extract table cell style formatting for columnset headers

        Dim ColSetStyle As GridEXFormatStyle
        Dim HTML_cs As TableCell = New TableCell(cs.Caption)


        ColSetStyle = ExtractStyle(cs.Table.GridEX, HTML_cs, False, {cs.Table.GridEX.HeaderFormatStyle, cs.Table.HeaderFormatStyle, cs.HeaderStyle})

        ' Far means the end side of the reading direction, so it is RIGHT left-to-right and LEFT
        ' when RightToLeft is set. Near and any other value go to the start side.
        Select Case cs.HeaderAlignment
            Case TextAlignment.Center
                HTML_cs.Align = "CENTER"
            Case TextAlignment.Far
                HTML_cs.Align = IIf(cs.Table.GridEX.RightToLeft, "LEFT", "RIGHT")
            Case TextAlignment.Near
                HTML_cs.Align = IIf(cs.Table.GridEX.RightToLeft, "RIGHT", "LEFT")
            Case Else
                HTML_cs.Align = IIf(cs.Table.GridEX.RightToLeft, "RIGHT", "LEFT")
        End Select

        With cs
            ' The column set spans its ColumnCount. The first visible set also spans one extra
            ' column per group, to sit over the indent cells that start every data row.
            HTML_cs.ColSpan = .ColumnCount + (IIf(FirstColumnSet, .Table.Groups.Count, 0))
        End With

        HTML_cs.NoWrap = False

        'Ensure all headers are equal height
        HTML_cs.Height = IIf(cs.Table.RowHeight = -1, 15, cs.Table.RowHeight) * cs.Table.HeaderLines

        Return HTML_cs

    End Function

    ''' <summary>
    ''' Builds a column header cell, with styles layered from grid to table to column header. Its
    ''' span and size follow the column's own layout values.
    ''' </summary>
    Public Shared Function GetHeaderStyle(ByRef col As GridEXColumn, Optional ByVal FirstColumn As Boolean = False) As TableCell
        'Extract table cell style formatting for headers

        Dim CellStyle As GridEXFormatStyle
        Dim HTML_col As TableCell = New TableCell(col.Caption)


        CellStyle = ExtractStyle(col.GridEX, HTML_col, False, {col.GridEX.HeaderFormatStyle, col.Table.HeaderFormatStyle, col.HeaderStyle})

        Select Case col.HeaderAlignment
            Case TextAlignment.Center
                HTML_col.Align = "CENTER"
            Case TextAlignment.Far
                HTML_col.Align = IIf(col.GridEX.RightToLeft, "LEFT", "RIGHT")
            Case TextAlignment.Near
                HTML_col.Align = IIf(col.GridEX.RightToLeft, "RIGHT", "LEFT")
            Case Else
                HTML_col.Align = IIf(col.GridEX.RightToLeft, "RIGHT", "LEFT")
        End Select

        ' A span of -1 is treated as 1. The first header cell of the row also spans the group
        ' indent columns, so 2 groups and ColSpan -1 give COLSPAN 3.
        HTML_col.ColSpan = IIf(col.ColSpan = -1, 1, col.ColSpan) + (IIf(FirstColumn, col.Table.Groups.Count, 0))
        HTML_col.RowSpan = IIf(col.RowSpan = -1, 1, col.RowSpan)
        HTML_col.NoWrap = False

        ' The first header column is widened by 20 pixels per group to cover the indent cells. For
        ' example, width 100 with 2 groups gives 140.
        HTML_col.Width = IIf(FirstColumn, col.Width + (20 * col.Table.Groups.Count), col.Width)

        'Ensure all headers are equal height
        HTML_col.Height = IIf(col.Table.RowHeight = -1, 15, col.Table.RowHeight) * col.Table.HeaderLines

        Return HTML_col

    End Function

    ''' <summary>
    ''' Builds a data cell, passing the GridEX cell into TableCell along with its value. NVL is
    ''' given "&amp;nbsp;" as the second argument for the cell text.
    ''' </summary>
    Public Shared Function GetRecordStyle(ByRef cell As GridEXCell) As TableCell
        'Extract styles from records

        Dim CellStyle As GridEXFormatStyle
        Dim HTML_cell As TableCell = New TableCell(NVL(cell.Value, "&nbsp;"), cell)

        'Conditional formats override cell styles
        Dim ConditionalStyle As GridEXFormatStyle = GetConditionFormatStyle(cell, False)

        'Extract Cell Style from hierarchy of Cell Styles
        CellStyle = ExtractStyleJPD(cell.Row.GridEX, HTML_cell, False, {cell.Row.GridEX.RowFormatStyle, cell.Row.Table.RowFormatStyle, ConditionalStyle, cell.Column.CellStyle, cell.FormatStyle})

        'Grid Text Alignement defaults to general (set in cell style)
        Select Case cell.Column.TextAlignment

            Case TextAlignment.Center
                HTML_cell.Align = "CENTER"
            Case TextAlignment.Far
                HTML_cell.Align = IIf(cell.Row.GridEX.RightToLeft, "LEFT", "RIGHT")
            Case TextAlignment.Near
                HTML_cell.Align = IIf(cell.Row.GridEX.RightToLeft, "RIGHT", "LEFT")
            Case Else
                HTML_cell.Align = IIf(cell.Row.GridEX.RightToLeft, "RIGHT", "LEFT")
        End Select

        ' Height is set only when the table has an explicit row height. A value of -1 leaves the
        ' HTML row to size itself.
        If cell.Row.Table.RowHeight > -1 Then
            HTML_cell.Height = cell.Row.Table.RowHeight
        End If


        ' NoWrap is the inverse of the column's WordWrap setting.
        HTML_cell.NoWrap = Not cell.Column.WordWrap
        HTML_cell.ColSpan = NVL(cell.Column.ColSpan, 1)
        HTML_cell.RowSpan = NVL(cell.Column.RowSpan, 1)

        'Add Preview Row border underneath value in collapsed format.
        If cell.Row.PreviewRowVisible And cell.Row.Table.CellLayoutMode = CellLayoutMode.UseColumns Then
            HTML_cell.Style.Add("BORDER-BOTTOM", ExtractColorString(CellStyle.BackColor) & " 1px solid")
        End If


        Return HTML_cell

    End Function

    ''' <summary>
    ''' Builds the single preview cell of a record. Its span comes from the caller, and the default
    ''' of 1 applies if no count is given.
    ''' </summary>
    Public Shared Function GetPreviewRowStyle(ByRef row As GridEXRow, Optional ByVal VisibleColumnCount As Integer = 1) As TableCell
        'Extract styles from preview rows

        Dim CellStyle As GridEXFormatStyle
        Dim HTML_cell As TableCell = New TableCell(NVL(row.PreviewRowText, "&nbsp;"))

        ' The conditional style is taken from the row's first cell with the flag set to True, and
        ' is listed ahead of the grid and table preview styles.
        CellStyle = ExtractStyle(row.GridEX, HTML_cell, True, {GetConditionFormatStyle(row.Cells(0), True), row.GridEX.PreviewRowFormatStyle, row.Table.PreviewRowFormatStyle})

        If row.Table.RowHeight > -1 Then
            HTML_cell.Height = row.Table.RowHeight
        End If

        HTML_cell.ColSpan = VisibleColumnCount
        HTML_cell.NoWrap = False
        Return HTML_cell

    End Function

    ''' <summary>
    ''' Builds an indent, group or caption cell. InnerText is placed as given, so callers pass
    ''' "&amp;nbsp;" for empty cells. ColSpan defaults to 1, matching one indent column per group.
    ''' </summary>
    Public Shared Function GetGroupStyle(ByRef grp As GridEXGroup, ByVal InnerText As String, Optional ByVal BorderBottom As Boolean = False, Optional ByVal BorderRight As Boolean = False, Optional ByVal ColSpan As Integer = 1) As TableCell
        'Extract styles from group cells

        Dim GrpStyle As GridEXFormatStyle
        Dim HTML_col As TableCell = New TableCell(InnerText)

        ' ExtractStyle receives the grid, table and grouping column's group-row styles in that
        ' order. The returned style's BackColor is used below for the optional borders.
        GrpStyle = ExtractStyle(grp.Table.GridEX, HTML_col, False, {grp.Table.GridEX.GroupRowFormatStyle, grp.Table.GroupRowFormatStyle, grp.Column.GroupRowStyle})


        HTML_col.ColSpan = ColSpan

        If grp.Table.RowHeight > -1 Then
            HTML_col.Height = grp.Table.RowHeight
        End If

        ' Group cells never wrap, so long captions stay on one line within their span.
        HTML_col.NoWrap = True

        ' Borders are drawn in the group's own back colour rather than the grid line colour. The
        ' group region thus reads as one continuous block.
        If BorderBottom Then HTML_col.Style.Add("BORDER-BOTTOM", ExtractColorString(GrpStyle.BackColor) & " 1px solid")
        If BorderRight Then HTML_col.Style.Add("BORDER-RIGHT", ExtractColorString(GrpStyle.BackColor) & " 1px solid")

        Return HTML_col

    End Function


#End Region


End Class
