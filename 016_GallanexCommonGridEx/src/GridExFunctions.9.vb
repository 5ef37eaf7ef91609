' Exports Janus GridEX grids to Excel files and turns grid total and group-total cells into
' HTML-style table cells. The export path works in steps: it confirms large exports, asks for a
' file name when none or the placeholder path is given, configures a GridEXExporter and streams
' the grid into the file. If the file cannot be opened, it retries through the save dialog. The
' cell builders create a TableCell from a cell's text and pass it, with a chain of format styles,
' to ExtractStyle, which merges the styles and writes colour and font entries into the cell. They
' then add alignment, height, spans, wrapping and borders, while ExtractStyleJPD is a variant that
' reads font attributes from each style's Font object.
Partial Public Class GridExFunctions

#Region "Export To Excel"
    ''' <summary>
    ''' Exports all rows, with child tables, collapsed rows, the Excel processing instruction,
    ''' format styles and headers all switched on.
    ''' </summary>
    Public Shared Function ExportToExcelGridEXExporter(ByRef Grid As Janus.Windows.GridEX.GridEX, ByVal OutputFile As String) As String
        Return ExportToExcelGridEXExporter(Grid, OutputFile, Janus.Windows.GridEX.ExportMode.AllRows, True, True, True, True, True)
    End Function

    ''' <summary>
    ''' Returns the path written, or an empty string when the user declines the large-export prompt,
    ''' cancels the save dialog, or any error other than an IOException occurs. After an IOException
    ''' the result is whatever the retry through the save dialog returns.
    ''' </summary>
    Public Shared Function ExportToExcelGridEXExporter( _
    ByRef Grid As Janus.Windows.GridEX.GridEX, _
    ByVal OutputFile As String, _
    ByVal ExportMode As Janus.Windows.GridEX.ExportMode, _
    ByVal IncludeChildTables As Boolean, _
    ByVal IncludeCollapsedRows As Boolean, _
    ByVal IncludeExcelProcessingInstruction As Boolean, _
    ByVal IncludeFormatStyle As Boolean, _
    ByVal IncludeHeaders As Boolean _
    ) As String
        Try
            ' Above 1000 rows the user must confirm, and the default button is No, so pressing
            ' Enter cancels. For example, 2500 rows shows as "2,500", using the current culture's
            ' group separator.
            If Grid.RowCount > 1000 Then
                If MessageBox.Show("Do you want to export " & Grid.RowCount.ToString("n0") & " records?" & vbCr & vbCr & _
                "This may take a minute or two to export.", "Gallanex.UI.Impact", MessageBoxButtons.YesNo, _
                        MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                    Return String.Empty
                End If
            End If

            ' Both Nothing and the literal path C:\export.xls count as no file chosen, and either
            ' one opens a save dialog that starts in the user's documents folder.
            If OutputFile Is Nothing Or OutputFile = "C:\export.xls" Then
                Dim dlgSaveFile As New SaveFileDialog()
                ' Set filter options and filter index.
                dlgSaveFile.Filter = "Excel (*.xls)|*.xls"
                dlgSaveFile.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
                dlgSaveFile.FilterIndex = 1
                ' RestoreDirectory puts the process's current directory back after the dialog
                ' closes, so browsing in the dialog does not change how relative paths resolve
                ' elsewhere.
                dlgSaveFile.RestoreDirectory = True

                ' Call the ShowDialog method to show the dialog box.
                If dlgSaveFile.ShowDialog() = DialogResult.OK Then
                    OutputFile = dlgSaveFile.FileName
                Else
                    Return String.Empty
                End If
            End If

            ' The exporter copies the caller's options, and ExportMode decides which rows are
            ' written (AllRows in the short overload).
            Dim exp As New Janus.Windows.GridEX.Export.GridEXExporter
            With exp
                .GridEX = Grid
                .ExportMode = ExportMode
                .IncludeChildTables = IncludeChildTables
                .IncludeCollapsedRows = IncludeCollapsedRows
                .IncludeExcelProcessingInstruction = IncludeExcelProcessingInstruction
                .IncludeFormatStyle = IncludeFormatStyle
                .IncludeHeaders = IncludeHeaders
            End With

            ' FileMode.Create truncates an existing file or makes a new one. Opening it throws an
            ' IOException when another program holds the file locked, and the outer handler
            ' catches that.
            Dim FileStream As New System.IO.FileStream(OutputFile, IO.FileMode.Create, IO.FileAccess.ReadWrite, IO.FileShare.ReadWrite)
            Try
                exp.Export(FileStream)
            Finally
                ' Closing in Finally releases the file handle even when Export throws, so a later
                ' retry can reopen the same path.
                FileStream.Close()
            End Try
        Catch ioEx As System.IO.IOException
            ' File locked
            MessageBox.Show("The file " & OutputFile & " is open in Excel" & vbCr & vbCr & "Please save your export file to a different location.", "Export", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Try
                ' Retries by calling the short overload with Nothing, which forces the save dialog
                ' so the user can pick another name. Its return, a path or an empty string,
                ' becomes this call's result, and a repeated lock failure recurses again.
                OutputFile = GridExFunctions.ExportToExcelGridEXExporter(Grid, Nothing)
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Export", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' Any failure in the retry yields an empty result after the message is shown.
                OutputFile = String.Empty
            End Try

        Catch generalException As Exception
            ' Other errors are logged and reach the caller only as an empty string.
            LogError.Write(generalException, "ExportToExcelGridEXExporter")
            Return String.Empty
        End Try
        Return OutputFile
    End Function
#End Region

    ''' <summary>
    ''' Builds a table cell for a group-total row. When NoData is set, the non-breaking space entity
    ''' replaces the cell's text.
    ''' </summary>
    Public Shared Function GetGroupTotalStyle(ByRef cell As Janus.Windows.GridEX.GridEXCell, Optional ByVal NoData As Boolean = False, Optional ByVal BorderBottom As Boolean = False) As GridExFunctions.TableCell
        Dim td As New GridExFunctions.TableCell(CStr(IIf(NoData, "&nbsp;", cell.Text)))
        ' Styles are passed from broadest to most specific (grid, table, then the grouped column's
        ' group-row style), and ExtractStyle lets later ones win. For example, a grid back colour
        ' of LightGray and a column group-row back colour of Yellow gives Yellow. Passing False
        ' means an unset back colour falls back to the control default rather than white.
        Dim style As Janus.Windows.GridEX.GridEXFormatStyle = GridExFunctions.ExtractStyle(cell.Row.GridEX, td, False, _
                                                                    cell.Row.GridEX.GroupTotalRowFormatStyle, _
                                                                    cell.Row.Table.GroupTotalRowFormatStyle, _
                                                                    cell.Row.Group.Column.GroupRowStyle)

        ' Far maps to RIGHT, and Near or Default map to LEFT; both are swapped when the grid's
        ' RightToLeft converts to True, while Center is unaffected.
        Select Case cell.Column.TextAlignment
            Case Janus.Windows.GridEX.TextAlignment.Center
                td.Align = "CENTER"
            Case Janus.Windows.GridEX.TextAlignment.Far
                td.Align = IIf(CBool(cell.Row.GridEX.RightToLeft), "LEFT", "RIGHT")
            Case Janus.Windows.GridEX.TextAlignment.Near
                td.Align = IIf(CBool(cell.Row.GridEX.RightToLeft), "RIGHT", "LEFT")
            Case Janus.Windows.GridEX.TextAlignment.Default
                td.Align = IIf(CBool(cell.Row.GridEX.RightToLeft), "RIGHT", "LEFT")
        End Select
        ' A value of -1 means no table row height is set, so the cell's height is left untouched.
        If cell.Row.Table.RowHeight > -1 Then td.Height = cell.Row.Table.RowHeight

        td.NoWrap = Not cell.Column.WordWrap

        ' A column span of -1 is treated as 1, and the same rule applies to the row span below.
        td.ColSpan = IIf(cell.Column.ColSpan = -1, 1, cell.Column.ColSpan)
        td.RowSpan = IIf(cell.Column.RowSpan = -1, 1, cell.Column.RowSpan)
        ' The right border is drawn in the merged back colour, so it blends with the cell's
        ' background. The bottom border follows the same rule when BorderBottom is set.
        td.Style.Add("BORDER-RIGHT", ExtractColorString(style.BackColor) & " 1px solid")
        If BorderBottom Then td.Style.Add("BORDER-BOTTOM", ExtractColorString(style.BackColor) & " 1px solid")

        Return td
    End Function


    ''' <summary>
    ''' Builds a table cell for the grand-total row, merging the grid and then the table total-row
    ''' styles, with white as the fallback background.
    ''' </summary>
    Public Shared Function GetTotalStyle(ByRef cell As Janus.Windows.GridEX.GridEXCell, Optional ByVal FirstColumn As Boolean = False) As GridExFunctions.TableCell
        Dim td As New GridExFunctions.TableCell(CStr(NVL(cell.Text, "&nbsp;")))

        Dim style As Janus.Windows.GridEX.GridEXFormatStyle = GridExFunctions.ExtractStyle(cell.Row.GridEX, td, True, _
                                                        cell.Row.GridEX.TotalRowFormatStyle, _
                                                        cell.Row.Table.TotalRowFormatStyle)
        Select Case cell.Column.TextAlignment
            Case Janus.Windows.GridEX.TextAlignment.Center
                td.Align = "CENTER"
            Case Janus.Windows.GridEX.TextAlignment.Far
                td.Align = IIf(CBool(cell.Row.GridEX.RightToLeft), "LEFT", "RIGHT")
            Case Janus.Windows.GridEX.TextAlignment.Near
                td.Align = IIf(CBool(cell.Row.GridEX.RightToLeft), "RIGHT", "LEFT")
            Case Janus.Windows.GridEX.TextAlignment.Default
                td.Align = IIf(CBool(cell.Row.GridEX.RightToLeft), "RIGHT", "LEFT")
        End Select

        If cell.Row.Table.RowHeight > -1 Then td.Height = cell.Row.Table.RowHeight

        ' The first column's span grows by the table's group count. For example, ColSpan -1 with
        ' two groups and FirstColumn True gives 1 + 2 = 3.
        td.ColSpan = IIf(cell.Column.ColSpan = -1, 1, cell.Column.ColSpan) + IIf(FirstColumn, cell.Column.Table.Groups.Count, 0)
        td.RowSpan = IIf(cell.Column.RowSpan = -1, 1, cell.Column.RowSpan)
        td.NoWrap = Not cell.Column.WordWrap

        Return td
    End Function


    ''' <summary>
    ''' Merges the given styles in order into a fresh GridEXFormatStyle and fills anything still
    ''' unset from Windows Forms control defaults. It writes the result into tc as BgColor plus
    ''' CSS-like style entries, and returns the merged style so callers can reuse it, for example
    ''' for border colours. Grid is not read.
    ''' </summary>
    Public Shared Function ExtractStyle( _
        ByRef Grid As Janus.Windows.GridEX.GridEX, _
        ByRef tc As GridExFunctions.TableCell, _
        ByVal UseWhiteBackColor As Boolean, _
        ByVal ParamArray Styles() As Janus.Windows.GridEX.GridEXFormatStyle) As Janus.Windows.GridEX.GridEXFormatStyle
        Try
            Dim Style As New Janus.Windows.GridEX.GridEXFormatStyle
            For Each gridStyle As Janus.Windows.GridEX.GridEXFormatStyle In Styles
                ' Nothing entries are skipped, so callers can pass possibly unset styles directly.
                If Not IsNothing(gridStyle) Then

                    ' An ARGB of zero, as Color.Empty gives, counts as unset and never overrides
                    ' an earlier style; any other value does.
                    If gridStyle.BackColor.ToArgb <> "0" Then Style.BackColor = gridStyle.BackColor
                    If gridStyle.ForeColor.ToArgb <> "0" Then Style.ForeColor = gridStyle.ForeColor

                    ' TriState.Default means inherit, so only explicit True or False values
                    ' replace earlier ones. A font size counts only when it is positive.
                    If gridStyle.FontItalic <> Janus.Windows.GridEX.TriState.Default Then Style.FontItalic = gridStyle.FontItalic
                    If gridStyle.FontBold <> Janus.Windows.GridEX.TriState.Default Then Style.FontBold = gridStyle.FontBold
                    If gridStyle.FontStrikeout <> Janus.Windows.GridEX.TriState.Default Then Style.FontStrikeout = gridStyle.FontStrikeout
                    If gridStyle.FontUnderline <> Janus.Windows.GridEX.TriState.Default Then Style.FontUnderline = gridStyle.FontUnderline
                    If gridStyle.FontSize > 0 Then Style.FontSize = gridStyle.FontSize
                    If Not IsNothing(gridStyle.Font) Then Style.Font = gridStyle.Font
                End If
            Next
            ' UseWhiteBackColor picks white instead of the system control colour when no style set
            ' a back colour.
            If Style.BackColor.ToArgb = "0" Then Style.BackColor = IIf(UseWhiteBackColor, Color.White, Control.DefaultBackColor)
            If Style.ForeColor.ToArgb = "0" Then Style.ForeColor = Control.DefaultForeColor
            If Style.FontItalic = Janus.Windows.GridEX.TriState.Default Then Style.FontItalic = Control.DefaultFont.Italic
            If Style.FontBold = Janus.Windows.GridEX.TriState.Default Then Style.FontBold = Control.DefaultFont.Bold
            If Style.FontStrikeout = Janus.Windows.GridEX.TriState.Default Then Style.FontStrikeout = Control.DefaultFont.Strikeout
            If Style.FontUnderline = Janus.Windows.GridEX.TriState.Default Then Style.FontUnderline = Control.DefaultFont.Underline
            If Style.FontSize <= 0 Then Style.FontSize = Control.DefaultFont.Size
            If Style.FontName = "" Then Style.FontName = Control.DefaultFont.Name

            tc.BgColor = ExtractColorString(Style.BackColor)
            tc.Style.Add("COLOR", ExtractColorString(Style.ForeColor))
            If Style.FontBold = Janus.Windows.GridEX.TriState.True Then tc.Style.Add("FONT-WEIGHT", "BOLD")
            If Style.FontItalic = Janus.Windows.GridEX.TriState.True Then tc.Style.Add("FONT-STYLE", "ITALIC")
            ' Strikeout and underline share one TEXT-DECORATION entry, so when both are set the
            ' combined value is written.
            If Style.FontStrikeout = Janus.Windows.GridEX.TriState.True AndAlso Style.FontUnderline = Janus.Windows.GridEX.TriState.True Then
                tc.Style.Add("TEXT-DECORATION", "LINE-THROUGH UNDERLINE")
            ElseIf Style.FontStrikeout = Janus.Windows.GridEX.TriState.True Then
                tc.Style.Add("TEXT-DECORATION", "LINE-THROUGH")
            ElseIf Style.FontUnderline = Janus.Windows.GridEX.TriState.True Then
                tc.Style.Add("TEXT-DECORATION", "UNDERLINE")
            End If
            tc.Style.Add("FONT-FAMILY", "'" & Style.FontName & "'")

            ' The size is formatted with the current culture, so a comma decimal separator is
            ' replaced: 8.25 rendered as "8,25" becomes "8.25pt".
            tc.Style.Add("FONT-SIZE", Style.FontSize.ToString.Replace(",", ".") & "pt")
            Return Style
        Catch ex As Exception

            ' On any exception an unfilled style is returned, and any entries already written to
            ' tc stay in place.
            Return New Janus.Windows.GridEX.GridEXFormatStyle
        End Try
    End Function


    ''' <summary>
    ''' Performs the same merge and output as ExtractStyle, but font attributes come from each
    ''' style's Font object rather than from its own flags.
    ''' </summary>
    Public Shared Function ExtractStyleJPD( _
        ByRef Grid As Janus.Windows.GridEX.GridEX, _
        ByRef tc As GridExFunctions.TableCell, _
        ByVal UseWhiteBackColor As Boolean, _
        ByVal ParamArray Styles() As Janus.Windows.GridEX.GridEXFormatStyle) As Janus.Windows.GridEX.GridEXFormatStyle
        Try
            Dim Style As New Janus.Windows.GridEX.GridEXFormatStyle
            For Each gridStyle As Janus.Windows.GridEX.GridEXFormatStyle In Styles
                If Not IsNothing(gridStyle) Then
                    If gridStyle.BackColor.ToArgb <> "0" Then Style.BackColor = gridStyle.BackColor
                    If gridStyle.ForeColor.ToArgb <> "0" Then Style.ForeColor = gridStyle.ForeColor

                    ' A flag is copied only when the style sets it explicitly and also has a Font,
                    ' and the value then comes from the Font. For example, FontBold True with a
                    ' non-bold Font yields False.
                    If gridStyle.FontItalic <> Janus.Windows.GridEX.TriState.Default AndAlso Not IsNothing(gridStyle.Font) Then Style.FontItalic = IIf(gridStyle.Font.Italic, Janus.Windows.GridEX.TriState.[True], Janus.Windows.GridEX.TriState.[False])
                    If gridStyle.FontBold <> Janus.Windows.GridEX.TriState.Default AndAlso Not IsNothing(gridStyle.Font) Then Style.FontBold = IIf(gridStyle.Font.Bold, Janus.Windows.GridEX.TriState.[True], Janus.Windows.GridEX.TriState.[False])
                    If gridStyle.FontStrikeout <> Janus.Windows.GridEX.TriState.Default AndAlso Not IsNothing(gridStyle.Font) Then Style.FontStrikeout = IIf(gridStyle.Font.Strikeout, Janus.Windows.GridEX.TriState.[True], Janus.Windows.GridEX.TriState.[False])
                    If gridStyle.FontUnderline <> Janus.Windows.GridEX.TriState.Default AndAlso Not IsNothing(gridStyle.Font) Then Style.FontUnderline = IIf(gridStyle.Font.Underline, Janus.Windows.GridEX.TriState.[True], Janus.Windows.GridEX.TriState.[False])
                    ' A positive FontSize only gates the copy; the size actually taken is
                    ' Font.Size.
                    If gridStyle.FontSize > 0 AndAlso Not IsNothing(gridStyle.Font) Then Style.FontSize = gridStyle.Font.Size
                    ' The Font's name replaces the merged name when the style's FontName is empty
                    ' or "Arial".
                    If gridStyle.FontName = "" Or gridStyle.FontName = "Arial" Then If Not IsNothing(gridStyle.Font) Then Style.FontName = gridStyle.Font.Name
                    If Not IsNothing(gridStyle.Font) Then Style.Font = gridStyle.Font
                End If
            Next
            ' The fallbacks and output below match ExtractStyle step for step.
            If Style.BackColor.ToArgb = "0" Then Style.BackColor = IIf(UseWhiteBackColor, Color.White, Control.DefaultBackColor)
            If Style.ForeColor.ToArgb = "0" Then Style.ForeColor = Control.DefaultForeColor
            If Style.FontItalic = Janus.Windows.GridEX.TriState.Default Then Style.FontItalic = Control.DefaultFont.Italic
            If Style.FontBold = Janus.Windows.GridEX.TriState.Default Then Style.FontBold = Control.DefaultFont.Bold
            If Style.FontStrikeout = Janus.Windows.GridEX.TriState.Default Then Style.FontStrikeout = Control.DefaultFont.Strikeout
            If Style.FontUnderline = Janus.Windows.GridEX.TriState.Default Then Style.FontUnderline = Control.DefaultFont.Underline
            If Style.FontSize <= 0 Then Style.FontSize = Control.DefaultFont.Size
            If Style.FontName = "" Then Style.FontName = Control.DefaultFont.Name

            tc.BgColor = ExtractColorString(Style.BackColor)
            tc.Style.Add("COLOR", ExtractColorString(Style.ForeColor))
            If Style.FontBold = Janus.Windows.GridEX.TriState.True Then tc.Style.Add("FONT-WEIGHT", "BOLD")
            If Style.FontItalic = Janus.Windows.GridEX.TriState.True Then tc.Style.Add("FONT-STYLE", "ITALIC")
            If Style.FontStrikeout = Janus.Windows.GridEX.TriState.True AndAlso Style.FontUnderline = Janus.Windows.GridEX.TriState.True Then
                tc.Style.Add("TEXT-DECORATION", "LINE-THROUGH UNDERLINE")
            ElseIf Style.FontStrikeout = Janus.Windows.GridEX.TriState.True Then
                tc.Style.Add("TEXT-DECORATION", "LINE-THROUGH")
            ElseIf Style.FontUnderline = Janus.Windows.GridEX.TriState.True Then
                tc.Style.Add("TEXT-DECORATION", "UNDERLINE")
            End If
            tc.Style.Add("FONT-FAMILY", "'" & Style.FontName & "'")

            tc.Style.Add("FONT-SIZE", Style.FontSize.ToString.Replace(",", ".") & "pt")
            Return Style
        Catch ex As Exception

            Return New Janus.Windows.GridEX.GridEXFormatStyle
        End Try
    End Function

End Class
