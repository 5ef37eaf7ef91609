' Builds HTML table cells for exporting a Janus GridEX grid. Each Get...Style function makes the
' cell for one grid part (column set header, column header, record cell, preview row, group row,
' group total or grand total) and sets its text, alignment, spans and size. It then passes the
' matching format styles to ExtractStyle or ExtractStyleJPD, which merge them in the order given,
' fill any remaining gaps from Windows Forms control defaults, and write background color and CSS
' entries into the cell. Callers use the merged style returned to color extra borders, and the
' last function forwards an Excel export with fixed options.
Imports Janus.Windows.GridEX
Imports System.Drawing
Partial Public Class GridExFunctions

#Region "HTML"

    ''' <summary>
    ''' Creates the header cell for a column set, captioned with the set's caption; FirstColumnSet
    ''' widens it to also cover the group indent columns.
    ''' </summary>
    Public Shared Function GetColumnSetHeaderStyle(ByRef cs As GridEXColumnSet, Optional ByVal FirstColumnSet As Boolean = False) As TableCell
        Dim tc As New TableCell(cs.Caption)
        ' Styles are listed from broadest to narrowest (grid, table, column set), so a value set
        ' on the column set's own HeaderStyle wins over the table and grid header styles.
        Dim st As GridEXFormatStyle = ExtractStyle(cs.Table.GridEX, tc, False, cs.Table.GridEX.HeaderFormatStyle, cs.Table.HeaderFormatStyle, cs.HeaderStyle)

        ' Far maps to RIGHT in a left-to-right grid and to LEFT when RightToLeft is on, while Near
        ' and Default map the other way; any other value leaves Align unset.
        Select Case cs.HeaderAlignment
            Case TextAlignment.Center : tc.Align = "CENTER"
            Case TextAlignment.Far : tc.Align = IIf(cs.Table.GridEX.RightToLeft = Windows.Forms.RightToLeft.No, "RIGHT", "LEFT")
            Case TextAlignment.Near : tc.Align = IIf(cs.Table.GridEX.RightToLeft = Windows.Forms.RightToLeft.No, "LEFT", "RIGHT")
            Case TextAlignment.Default : tc.Align = IIf(cs.Table.GridEX.RightToLeft = Windows.Forms.RightToLeft.No, "LEFT", "RIGHT")
        End Select

        ' Example: a set of 3 columns in a table with 2 groups spans 5 cells when FirstColumnSet
        ' is True, and 3 otherwise.
        tc.ColSpan = cs.ColumnCount + IIf(FirstColumnSet = True, cs.Table.Groups.Count, 0)
        tc.NoWrap = False
        ' A RowHeight of -1 is treated as 15 per line, so with 2 header lines the cell gets height
        ' 30; an explicit RowHeight of 20 gives 40.
        tc.Height = IIf(cs.Table.RowHeight = -1, 15, cs.Table.RowHeight) * cs.Table.HeaderLines

        Return tc
    End Function

    ''' <summary>
    ''' Creates the header cell for one column, with the same style order and alignment rules as the
    ''' column set header.
    ''' </summary>
    Public Shared Function GetHeaderStyle(ByRef col As GridEXColumn, Optional ByVal FirstColumn As Boolean = False) As TableCell
        Dim tc As New TableCell(col.Caption)
        Dim st As GridEXFormatStyle = ExtractStyle(col.GridEX, tc, False, col.GridEX.HeaderFormatStyle, col.Table.HeaderFormatStyle, col.HeaderStyle)

        Select Case col.HeaderAlignment
            Case TextAlignment.Center : tc.Align = "CENTER"
            Case TextAlignment.Far : tc.Align = IIf(col.GridEX.RightToLeft = Windows.Forms.RightToLeft.No, "RIGHT", "LEFT")
            Case TextAlignment.Near : tc.Align = IIf(col.GridEX.RightToLeft = Windows.Forms.RightToLeft.No, "LEFT", "RIGHT")
            Case TextAlignment.Default : tc.Align = IIf(col.GridEX.RightToLeft = Windows.Forms.RightToLeft.No, "LEFT", "RIGHT")
        End Select

        ' A span of -1 counts as 1, and the first column also absorbs one column per group, e.g.
        ' ColSpan -1 with 2 groups gives 3.
        tc.ColSpan = IIf(col.ColSpan = -1, 1, col.ColSpan) + IIf(FirstColumn = True, col.Table.Groups.Count, 0)
        tc.RowSpan = IIf(col.RowSpan = -1, 1, col.RowSpan)
        tc.NoWrap = False
        ' The first column gets 20 extra width units per group, e.g. width 100 with 2 groups
        ' becomes 140.
        tc.Width = IIf(FirstColumn, col.Width + col.Table.Groups.Count * 20, col.Width)
        tc.Height = IIf(col.Table.RowHeight = -1, 15, col.Table.RowHeight) * col.Table.HeaderLines

        Return tc
    End Function

    ''' <summary>
    ''' Creates a data cell for one record value, styled by merging grid, table, conditional, column
    ''' and cell styles through ExtractStyleJPD.
    ''' </summary>
    Public Shared Function GetRecordStyle(ByRef cell As GridEXCell) As TableCell
        ' A null value becomes "&nbsp;" so the HTML cell is not left empty.
        Dim tc As New TableCell(NVL(cell.Value, "&nbsp;"), cell)
        ' The conditional style sits between the table row style and the column's CellStyle in the
        ' list, so it overrides row styles but is itself overridden by the column and cell styles.
        Dim filterFS As GridEXFormatStyle = GetConditionFormatStyle(cell, False)
        Dim st As GridEXFormatStyle = ExtractStyleJPD(cell.Row.GridEX, tc, False, cell.Row.GridEX.RowFormatStyle, cell.Row.Table.RowFormatStyle, filterFS, cell.Column.CellStyle, cell.FormatStyle)

        Select Case cell.Column.TextAlignment
            Case TextAlignment.Center : tc.Align = "CENTER"
            Case TextAlignment.Far : tc.Align = IIf(cell.Row.GridEX.RightToLeft = Windows.Forms.RightToLeft.No, "RIGHT", "LEFT")
            Case TextAlignment.Near : tc.Align = IIf(cell.Row.GridEX.RightToLeft = Windows.Forms.RightToLeft.No, "LEFT", "RIGHT")
            Case TextAlignment.Default : tc.Align = IIf(cell.Row.GridEX.RightToLeft = Windows.Forms.RightToLeft.No, "LEFT", "RIGHT")
        End Select

        ' Height is only set for an explicit row height; -1 leaves it out so the browser sizes the
        ' row.
        If cell.Row.Table.RowHeight > -1 Then tc.Height = cell.Row.Table.RowHeight
        tc.NoWrap = Not cell.Column.WordWrap

        ' Spans are passed to NVL with 1 as the fallback value.
        tc.ColSpan = NVL(cell.Column.ColSpan, 1)
        tc.RowSpan = NVL(cell.Column.RowSpan, 1)

        ' In the default cell layout with a visible preview row, the bottom border uses the cell's
        ' merged back color, so no contrasting line appears between the record and its preview.
        If cell.Row.PreviewRowVisible And cell.Row.Table.CellLayoutMode = CellLayoutMode.[Default] Then
            tc.Style.Add("BORDER-BOTTOM", ExtractColorString(st.BackColor) & " 1px solid")
        End If

        Return tc
    End Function

    ''' <summary>
    ''' Creates one cell holding the row's preview text, spanning VisibleColumnCount columns so it
    ''' fills the row width.
    ''' </summary>
    Public Shared Function GetPreviewRowStyle(ByRef row As GridEXRow, Optional ByVal VisibleColumnCount As Integer = 1) As TableCell
        Dim tc As New TableCell(NVL(row.PreviewRowText, "&nbsp;"))
        ' True selects a white fallback background, and the conditional style for the first cell
        ' comes first, so the grid and table preview styles override it.
        Dim st As GridEXFormatStyle = ExtractStyle(row.GridEX, tc, True, GetConditionFormatStyle(row.Cells(0), True), row.GridEX.PreviewRowFormatStyle, row.Table.PreviewRowFormatStyle)
        If row.Table.RowHeight > -1 Then tc.Height = row.Table.RowHeight
        tc.ColSpan = VisibleColumnCount
        tc.NoWrap = False

        Return tc
    End Function

    ''' <summary>
    ''' Creates a group header cell with caller-supplied text and span; text never wraps, and the
    ''' optional borders are drawn in the merged back color.
    ''' </summary>
    Public Shared Function GetGroupStyle(ByRef grp As GridEXGroup, ByVal InnerText As String, Optional ByVal BorderBottom As Boolean = False, Optional ByVal BorderRight As Boolean = False, Optional ByVal ColSpan As Integer = 1) As TableCell
        Dim tc As New TableCell(InnerText)
        Dim st As GridEXFormatStyle = ExtractStyle(grp.Table.GridEX, tc, False, grp.Table.GridEX.GroupRowFormatStyle, grp.Table.GroupRowFormatStyle, grp.Column.GroupRowStyle)

        tc.ColSpan = ColSpan
        If grp.Table.RowHeight > -1 Then tc.Height = grp.Table.RowHeight
        tc.NoWrap = True

        If BorderBottom Then tc.Style.Add("BORDER-BOTTOM", ExtractColorString(st.BackColor) & " 1px solid")
        If BorderRight Then tc.Style.Add("BORDER-RIGHT", ExtractColorString(st.BackColor) & " 1px solid")

        Return tc
    End Function

    ''' <summary>
    ''' Creates one cell of a group total row, styled from the grid and table group total styles and
    ''' then the group column's GroupRowStyle.
    ''' </summary>
    Public Shared Function GetGroupTotalStyle(ByRef cell As GridEXCell, Optional ByVal NoData As Boolean = False, Optional ByVal BorderBottom As Boolean = False) As TableCell
        ' With NoData the cell shows "&nbsp;" instead of the cell text.
        Dim tc As New TableCell(IIf(NoData, "&nbsp;", cell.Text))
        Dim st As GridEXFormatStyle = ExtractStyle(cell.Row.GridEX, tc, False, cell.Row.GridEX.GroupTotalRowFormatStyle, cell.Row.Table.GroupTotalRowFormatStyle, cell.Row.Group.Column.GroupRowStyle)

        Select Case cell.Column.TextAlignment
            Case TextAlignment.Center : tc.Align = "CENTER"
            Case TextAlignment.Far : tc.Align = IIf(cell.Row.GridEX.RightToLeft = Windows.Forms.RightToLeft.No, "RIGHT", "LEFT")
            Case TextAlignment.Near : tc.Align = IIf(cell.Row.GridEX.RightToLeft = Windows.Forms.RightToLeft.No, "LEFT", "RIGHT")
            Case TextAlignment.Default : tc.Align = IIf(cell.Row.GridEX.RightToLeft = Windows.Forms.RightToLeft.No, "LEFT", "RIGHT")
        End Select

        If cell.Row.Table.RowHeight > -1 Then tc.Height = cell.Row.Table.RowHeight
        tc.NoWrap = Not cell.Column.WordWrap

        tc.ColSpan = NVL(cell.Column.ColSpan, 1)
        tc.RowSpan = NVL(cell.Column.RowSpan, 1)
        ' Every group total cell gets a right border in its own back color; the bottom border is
        ' optional.
        tc.Style.Add("BORDER-RIGHT", ExtractColorString(st.BackColor) & " 1px solid")

        If BorderBottom Then tc.Style.Add("BORDER-BOTTOM", ExtractColorString(st.BackColor) & " 1px solid")

        Return tc
    End Function

    ''' <summary>
    ''' Creates one grand total cell with a white fallback background, using the header rules for
    ''' spans and group widening.
    ''' </summary>
    Public Shared Function GetTotalStyle(ByRef cell As GridEXCell, Optional ByVal FirstColumn As Boolean = False) As TableCell
        Dim tc As New TableCell(NVL(cell.Text, "&nbsp;"))
        Dim st As GridEXFormatStyle = ExtractStyle(cell.Row.GridEX, tc, True, cell.Row.GridEX.TotalRowFormatStyle, cell.Row.Table.TotalRowFormatStyle)

        Select Case cell.Column.TextAlignment
            Case TextAlignment.Center : tc.Align = "CENTER"
            Case TextAlignment.Far : tc.Align = IIf(cell.Row.GridEX.RightToLeft = Windows.Forms.RightToLeft.No, "RIGHT", "LEFT")
            Case TextAlignment.Near : tc.Align = IIf(cell.Row.GridEX.RightToLeft = Windows.Forms.RightToLeft.No, "LEFT", "RIGHT")
            Case TextAlignment.Default : tc.Align = IIf(cell.Row.GridEX.RightToLeft = Windows.Forms.RightToLeft.No, "LEFT", "RIGHT")
        End Select

        If cell.Row.Table.RowHeight > -1 Then tc.Height = cell.Row.Table.RowHeight
        tc.ColSpan = IIf(cell.Column.ColSpan = -1, 1, cell.Column.ColSpan) + IIf(FirstColumn = True, cell.Column.Table.Groups.Count, 0)
        tc.RowSpan = IIf(cell.Column.RowSpan = -1, 1, cell.Column.RowSpan)
        tc.NoWrap = Not cell.Column.WordWrap

        Return tc
    End Function

    ''' <summary>
    ''' Merges the given styles into a new GridEXFormatStyle, skipping Nothing entries, and writes
    ''' the result into tc as BgColor and CSS entries. On any exception it returns an empty style,
    ''' and tc keeps whatever entries were added before the failure.
    ''' </summary>
    Public Shared Function ExtractStyle(ByRef Grid As Janus.Windows.GridEX.GridEX, ByRef tc As TableCell, ByVal UseWhiteBackColor As Boolean, ByVal ParamArray Styles() As GridEXFormatStyle) As GridEXFormatStyle
        Try
            Dim ret As New GridEXFormatStyle
            For Each s As GridEXFormatStyle In Styles
                If Not IsNothing(s) Then
                    ' A color whose ARGB value is zero counts as unset, so it neither overrides an
                    ' earlier style nor survives the default step below.
                    If s.BackColor.ToArgb <> "0" Then ret.BackColor = s.BackColor
                    If s.ForeColor.ToArgb <> "0" Then ret.ForeColor = s.ForeColor
                    If s.FontItalic <> TriState.Inherit Then ret.FontItalic = s.FontItalic
                    If s.FontBold <> TriState.Inherit Then ret.FontBold = s.FontBold
                    If s.FontStrikeout <> TriState.Inherit Then ret.FontStrikeout = s.FontStrikeout
                    If s.FontUnderline <> TriState.Inherit Then ret.FontUnderline = s.FontUnderline
                    ' A font size of zero or less counts as unset, like Inherit for the font
                    ' flags.
                    If s.FontSize > 0 Then ret.FontSize = s.FontSize
                    If Not IsNothing(s.Font) Then ret.Font = s.Font
                End If
            Next

            ' After merging, unset values fall back to control defaults; the back color becomes
            ' white only when UseWhiteBackColor is set.
            If ret.BackColor.ToArgb = "0" Then ret.BackColor = IIf(UseWhiteBackColor, Color.White, Control.DefaultBackColor)
            If ret.ForeColor.ToArgb = "0" Then ret.ForeColor = Control.DefaultForeColor
            If ret.FontItalic = TriState.Inherit Then ret.FontItalic = Control.DefaultFont.Italic
            If ret.FontBold = TriState.Inherit Then ret.FontBold = Control.DefaultFont.Bold
            If ret.FontStrikeout = TriState.Inherit Then ret.FontStrikeout = Control.DefaultFont.Strikeout
            If ret.FontUnderline = TriState.Inherit Then ret.FontUnderline = Control.DefaultFont.Underline
            If ret.FontSize <= 0 Then ret.FontSize = Control.DefaultFont.Size
            If ret.FontName = "" Then ret.FontName = Control.DefaultFont.Name

            tc.BgColor = ExtractColorString(ret.BackColor)
            tc.Style.Add("COLOR", ExtractColorString(ret.ForeColor))
            If ret.FontBold = TriState.True Then tc.Style.Add("FONT-WEIGHT", "BOLD")
            If ret.FontItalic = TriState.True Then tc.Style.Add("FONT-STYLE", "ITALIC")
            ' Strikeout and underline together must share one TEXT-DECORATION entry, because
            ' separate entries would use the same key.
            If ret.FontStrikeout = TriState.True AndAlso ret.FontUnderline = TriState.True Then
                tc.Style.Add("TEXT-DECORATION", "LINE-THROUGH UNDERLINE")
            ElseIf ret.FontStrikeout = TriState.True Then
                tc.Style.Add("TEXT-DECORATION", "LINE-THROUGH")
            ElseIf ret.FontUnderline = TriState.True Then
                tc.Style.Add("TEXT-DECORATION", "UNDERLINE")
            End If

            tc.Style.Add("FONT-FAMILY", "'" + ret.FontName + "'")
            ' Locales with a comma decimal separator would print 8,25; the replace turns this into
            ' the CSS form 8.25pt.
            tc.Style.Add("FONT-SIZE", ret.FontSize.ToString.Replace(",", ".") & "pt")

            Return ret
        Catch ex As Exception
            Return New Janus.Windows.GridEX.GridEXFormatStyle()
        End Try
    End Function

    ''' <summary>
    ''' Same merge and output as ExtractStyle, except that font flags and size are read from the
    ''' style's Font object whenever the matching setting is not Inherit and a Font exists.
    ''' </summary>
    Public Shared Function ExtractStyleJPD(ByRef Grid As Janus.Windows.GridEX.GridEX, ByRef tc As TableCell, ByVal UseWhiteBackColor As Boolean, ByVal ParamArray Styles() As GridEXFormatStyle) As GridEXFormatStyle
        Try
            Dim ret As New GridEXFormatStyle
            For Each s As GridEXFormatStyle In Styles
                If Not IsNothing(s) Then
                    If s.BackColor.ToArgb <> "0" Then ret.BackColor = s.BackColor
                    If s.ForeColor.ToArgb <> "0" Then ret.ForeColor = s.ForeColor
                    If s.FontItalic <> TriState.Inherit AndAlso Not IsNothing(s.Font) Then ret.FontItalic = IIf(s.Font.Italic, TriState.[True], TriState.[False])
                    If s.FontBold <> TriState.Inherit AndAlso Not IsNothing(s.Font) Then ret.FontBold = IIf(s.Font.Bold, TriState.[True], TriState.[False])
                    If s.FontStrikeout <> TriState.Inherit AndAlso Not IsNothing(s.Font) Then ret.FontStrikeout = IIf(s.Font.Strikeout, TriState.[True], TriState.[False])
                    If s.FontUnderline <> TriState.Inherit AndAlso Not IsNothing(s.Font) Then ret.FontUnderline = IIf(s.Font.Underline, TriState.[True], TriState.[False])
                    If s.FontSize > 0 AndAlso Not IsNothing(s.Font) Then ret.FontSize = s.Font.Size
                    ' The font name is copied from s.Font only when the style's FontName is empty
                    ' or "Arial"; any other name leaves the earlier merged name in place.
                    If s.FontName = "" Or s.FontName = "Arial" Then
                        If Not IsNothing(s.Font) Then ret.FontName = s.Font.Name
                    End If
                    If Not IsNothing(s.Font) Then ret.Font = s.Font
                End If
            Next

            If ret.BackColor.ToArgb = "0" Then ret.BackColor = IIf(UseWhiteBackColor, Color.White, Control.DefaultBackColor)
            If ret.ForeColor.ToArgb = "0" Then ret.ForeColor = Control.DefaultForeColor
            If ret.FontItalic = TriState.Inherit Then ret.FontItalic = Control.DefaultFont.Italic
            If ret.FontBold = TriState.Inherit Then ret.FontBold = Control.DefaultFont.Bold
            If ret.FontStrikeout = TriState.Inherit Then ret.FontStrikeout = Control.DefaultFont.Strikeout
            If ret.FontUnderline = TriState.Inherit Then ret.FontUnderline = Control.DefaultFont.Underline
            If ret.FontSize <= 0 Then ret.FontSize = Control.DefaultFont.Size
            If ret.FontName = "" Then ret.FontName = Control.DefaultFont.Name

            tc.BgColor = ExtractColorString(ret.BackColor)
            tc.Style.Add("COLOR", ExtractColorString(ret.ForeColor))
            If ret.FontBold = TriState.True Then tc.Style.Add("FONT-WEIGHT", "BOLD")
            If ret.FontItalic = TriState.True Then tc.Style.Add("FONT-STYLE", "ITALIC")
            If ret.FontStrikeout = TriState.True AndAlso ret.FontUnderline = TriState.True Then
                tc.Style.Add("TEXT-DECORATION", "LINE-THROUGH UNDERLINE")
            ElseIf ret.FontStrikeout = TriState.True Then
                tc.Style.Add("TEXT-DECORATION", "LINE-THROUGH")
            ElseIf ret.FontUnderline = TriState.True Then
                tc.Style.Add("TEXT-DECORATION", "UNDERLINE")
            End If

            tc.Style.Add("FONT-FAMILY", "'" + ret.FontName + "'")
            tc.Style.Add("FONT-SIZE", ret.FontSize.ToString.Replace(",", ".") & "pt")

            Return ret
        Catch ex As Exception
            Return New Janus.Windows.GridEX.GridEXFormatStyle()
        End Try
    End Function

    ''' <summary>
    ''' Exports all rows by calling the fuller overload with ExportMode.AllRows and all five flags
    ''' True, and returns that overload's string result.
    ''' </summary>
    Public Shared Function ExportToExcelGridEXExporter(ByRef Grid As Janus.Windows.GridEX.GridEX, ByVal OutputFile As String) As String
        Return ExportToExcelGridEXExporter(Grid, OutputFile, ExportMode.AllRows, True, True, True, True, True)
    End Function

#End Region

End Class
