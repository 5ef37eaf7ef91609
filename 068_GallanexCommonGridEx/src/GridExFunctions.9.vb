' Turns Janus GridEX format styles into inline HTML styles on a web table cell, and exports grid
' or DataTable contents to Excel. The two style functions share one scheme: they overlay the given
' styles in order, fill any property still unset from the Windows Forms control defaults, and
' write the result onto the cell as bgcolor and CSS entries. Export goes one of three ways: the
' Janus GridEXExporter streams the grid to a file, Excel interop fills a workbook cell by cell
' from a DataTable and saves it, or interop builds a sheet from the grid and hands the open Excel
' window to the user. The interop paths free their COM objects through ReleaseObject.
' DocumentOpenWithExcel opens an existing file in a new Excel instance.
Imports System.Data.SqlClient
Imports Janus.Windows.GridEX
Imports Act.Utilities
Imports Microsoft.Office.Interop
Imports System.IO
Imports System.Web
Imports Janus.Windows.UI.Dock
Imports Janus.Windows.GridEX.Export
Imports Microsoft.Office.Interop.Excel

Partial Public Class GridExFunctions
#Region "Extraction Fonctions"

#Region "Style Supporting Function"

        ''' <summary>
        ''' Later entries in Styles override earlier ones for each property they actually set, so
        ''' pass the most general style first. For example, (row style with Bold True, cell style
        ''' with Bold False) resolves to Bold False, and a style with Bold NotSet leaves the earlier
        ''' value in place. Nothing entries are skipped.
        ''' </summary>
        Public Shared Function ExtractStyle(ByRef Grid As Janus.Windows.GridEX.GridEX, ByRef tc As TableCell, ByVal UseWhiteBackColor As Boolean, ByVal ParamArray Styles() As GridEXFormatStyle) As GridEXFormatStyle
            Try
                Dim trgStyle As New GridEXFormatStyle

                For Each locStyle As Janus.Windows.GridEX.GridEXFormatStyle In Styles
                    If Not IsNothing(locStyle) Then
                        ' An ARGB value of zero counts as "not set", so a color from an earlier
                        ' style survives.
                        If locStyle.BackColor.ToArgb <> CDbl("0") Then trgStyle.BackColor = locStyle.BackColor
                        If locStyle.ForeColor.ToArgb <> CDbl("0") Then trgStyle.ForeColor = locStyle.ForeColor
                        If locStyle.FontItalic <> TriState.NotSet Then trgStyle.FontItalic = locStyle.FontItalic
                        If locStyle.FontBold <> TriState.NotSet Then trgStyle.FontBold = locStyle.FontBold
                        If locStyle.FontStrikeout <> TriState.NotSet Then trgStyle.FontStrikeout = locStyle.FontStrikeout
                        If locStyle.FontUnderline <> TriState.NotSet Then trgStyle.FontUnderline = locStyle.FontUnderline
                        ' Only a positive size counts as set; zero or negative keeps the earlier
                        ' size.
                        If locStyle.FontSize > 0 Then trgStyle.FontSize = locStyle.FontSize
                        If Not IsNothing(locStyle.Font) Then trgStyle.Font = locStyle.Font
                    End If
                Next
                ' Gaps left after all styles are filled from the control defaults. Back color
                ' becomes white or the control background depending on UseWhiteBackColor.
                If trgStyle.BackColor.ToArgb = CDbl("0") Then trgStyle.BackColor = IIf(UseWhiteBackColor, System.Drawing.Color.White, System.Windows.Forms.Control.DefaultBackColor)
                If trgStyle.ForeColor.ToArgb = CDbl("0") Then trgStyle.ForeColor = System.Windows.Forms.Control.DefaultForeColor
                If trgStyle.FontItalic = TriState.NotSet Then trgStyle.FontItalic = CType(System.Windows.Forms.Control.DefaultFont.Italic, TriState)
                If trgStyle.FontBold = TriState.NotSet Then trgStyle.FontBold = CType(System.Windows.Forms.Control.DefaultFont.Bold, TriState)
                If trgStyle.FontStrikeout = TriState.NotSet Then trgStyle.FontStrikeout = CType(System.Windows.Forms.Control.DefaultFont.Strikeout, TriState)
                If trgStyle.FontUnderline = TriState.NotSet Then trgStyle.FontUnderline = CType(System.Windows.Forms.Control.DefaultFont.Underline, TriState)
                If trgStyle.FontSize <= 0 Then trgStyle.FontSize = CSng(System.Windows.Forms.Control.DefaultFont.Size)
                ' An empty font name falls back to the default control font's name, so the
                ' FONT-FAMILY entry below is never empty quotes.
                If trgStyle.FontName = "" Then trgStyle.FontName = System.Windows.Forms.Control.DefaultFont.Name

                ' Back color goes to the cell's bgcolor attribute, while fore color and font go
                ' into the inline style collection.
                tc.BgColor = ExtractColorString(trgStyle.BackColor)
                tc.Style.Add("COLOR", ExtractColorString(trgStyle.ForeColor))
                ' Only True writes an entry; False writes nothing and leaves the browser's normal
                ' weight and style.
                If trgStyle.FontBold = TriState.True Then tc.Style.Add("FONT-WEIGHT", "BOLD")
                If trgStyle.FontItalic = TriState.True Then tc.Style.Add("FONT-STYLE", "ITALIC")
                ' Both decorations share the single TEXT-DECORATION key, so the case where both
                ' are set is handled first with a combined value.
                If trgStyle.FontStrikeout = TriState.True AndAlso trgStyle.FontUnderline = TriState.True Then
                    tc.Style.Add("TEXT-DECORATION", "LINE-THROUGH UNDERLINE")
                ElseIf trgStyle.FontStrikeout = TriState.True Then
                    tc.Style.Add("TEXT-DECORATION", "LINE-THROUGH")
                ElseIf trgStyle.FontUnderline = TriState.True Then
                    tc.Style.Add("TEXT-DECORATION", "UNDERLINE")
                End If
                ' The font name is quoted so that names containing spaces stay one CSS value.
                tc.Style.Add("FONT-FAMILY", "'" & trgStyle.FontName & "'")
                ' Under cultures with a comma decimal separator, 8.25 would print as "8,25". The
                ' replace yields "8.25pt", which CSS accepts.
                tc.Style.Add("FONT-SIZE", trgStyle.FontSize.ToString.Replace(",", ".") & "pt")
                ' The caller gets the fully resolved style, every property set, alongside the
                ' filled cell.
                Return trgStyle
            Catch ex As Exception
                ' On any error the caller gets an empty style, and tc may already hold some of the
                ' entries added above.
                Dim st As New GridEXFormatStyle
                Return st
            End Try
        End Function

        ''' <summary>
        ''' Same overlay, defaults and cell output as ExtractStyle, but the font flags, size and
        ''' name are taken from each style's Font object rather than its own properties.
        ''' </summary>
        Public Shared Function ExtractStyleJPD(ByRef Grid As Janus.Windows.GridEX.GridEX, ByRef tc As TableCell, ByVal UseWhiteBackColor As Boolean, ByVal ParamArray Styles() As GridEXFormatStyle) As GridEXFormatStyle
            Try
                Dim trgStyle As New GridEXFormatStyle

                For Each locStyle As Janus.Windows.GridEX.GridEXFormatStyle In Styles
                    If Not IsNothing(locStyle) Then
                        If locStyle.BackColor.ToArgb <> CDbl("0") Then trgStyle.BackColor = locStyle.BackColor
                        If locStyle.ForeColor.ToArgb <> CDbl("0") Then trgStyle.ForeColor = locStyle.ForeColor
                        ' Unlike ExtractStyle, the flags are read from locStyle.Font; a style with
                        ' no Font sets none of them.
                        If locStyle.FontItalic <> TriState.NotSet AndAlso Not IsNothing(locStyle.Font) Then trgStyle.FontItalic = CType(IIf(locStyle.Font.Italic, TriState.True, TriState.False), TriState)
                        If locStyle.FontBold <> TriState.NotSet AndAlso Not IsNothing(locStyle.Font) Then trgStyle.FontBold = CType(IIf(locStyle.Font.Bold, TriState.True, TriState.False), TriState)
                        If locStyle.FontStrikeout <> TriState.NotSet AndAlso Not IsNothing(locStyle.Font) Then trgStyle.FontStrikeout = CType(IIf(locStyle.Font.Strikeout, TriState.True, TriState.False), TriState)
                        If locStyle.FontUnderline <> TriState.NotSet AndAlso Not IsNothing(locStyle.Font) Then trgStyle.FontUnderline = CType(IIf(locStyle.Font.Underline, TriState.True, TriState.False), TriState)
                        ' The size comes from Font.Size, and the style's own FontSize only decides
                        ' whether it is taken at all.
                        If locStyle.FontSize > 0 AndAlso Not IsNothing(locStyle.Font) Then trgStyle.FontSize = locStyle.Font.Size
                        ' The name is copied from Font only when the style's own FontName is empty
                        ' or "Arial"; any other explicit FontName leaves the earlier result
                        ' untouched.
                        If locStyle.FontName = "" Or locStyle.FontName = "Arial" Then If Not IsNothing(locStyle.Font) Then trgStyle.FontName = locStyle.Font.Name
                        If Not IsNothing(locStyle.Font) Then trgStyle.Font = locStyle.Font
                    End If
                Next
                If trgStyle.BackColor.ToArgb = CDbl("0") Then trgStyle.BackColor = IIf(UseWhiteBackColor, System.Drawing.Color.White, System.Windows.Forms.Control.DefaultBackColor)
                If trgStyle.ForeColor.ToArgb = CDbl("0") Then trgStyle.ForeColor = System.Windows.Forms.Control.DefaultForeColor
                If trgStyle.FontItalic = TriState.NotSet Then trgStyle.FontItalic = CType(System.Windows.Forms.Control.DefaultFont.Italic, TriState)
                If trgStyle.FontBold = TriState.NotSet Then trgStyle.FontBold = CType(System.Windows.Forms.Control.DefaultFont.Bold, TriState)
                If trgStyle.FontStrikeout = TriState.NotSet Then trgStyle.FontStrikeout = CType(System.Windows.Forms.Control.DefaultFont.Strikeout, TriState)
                If trgStyle.FontUnderline = TriState.NotSet Then trgStyle.FontUnderline = CType(System.Windows.Forms.Control.DefaultFont.Underline, TriState)
                If trgStyle.FontSize <= 0 Then trgStyle.FontSize = CSng(System.Windows.Forms.Control.DefaultFont.Size)
                If trgStyle.FontName = "" Then trgStyle.FontName = System.Windows.Forms.Control.DefaultFont.Name

                tc.BgColor = ExtractColorString(trgStyle.BackColor)
                tc.Style.Add("COLOR", ExtractColorString(trgStyle.ForeColor))
                If trgStyle.FontBold = TriState.True Then tc.Style.Add("FONT-WEIGHT", "BOLD")
                If trgStyle.FontItalic = TriState.True Then tc.Style.Add("FONT-STYLE", "ITALIC")
                If trgStyle.FontStrikeout = TriState.True AndAlso trgStyle.FontUnderline = TriState.True Then
                    tc.Style.Add("TEXT-DECORATION", "LINE-THROUGH UNDERLINE")
                ElseIf trgStyle.FontStrikeout = TriState.True Then
                    tc.Style.Add("TEXT-DECORATION", "LINE-THROUGH")
                ElseIf trgStyle.FontUnderline = TriState.True Then
                    tc.Style.Add("TEXT-DECORATION", "UNDERLINE")
                End If
                tc.Style.Add("FONT-FAMILY", "'" & trgStyle.FontName & "'")
                tc.Style.Add("FONT-SIZE", trgStyle.FontSize.ToString.Replace(",", ".") & "pt")
                Return trgStyle
            Catch ex As Exception
                Dim st As New Janus.Windows.GridEX.GridEXFormatStyle
                Return st
            End Try
        End Function
#End Region
#End Region

#Region "Export to Excel"

        ''' <summary>
        ''' overload - exports all rows with child tables, collapsed rows, format styles and headers.
        ''' </summary>
        ''' <param name="Grid"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function ExportToExcelGridEXExporter(ByRef Grid As Janus.Windows.GridEX.GridEX, ByVal OutputFile As String) As String
            ' Passes OutputFile through unchanged, so Nothing or the placeholder path still
            ' triggers the save dialog in the full overload.
            Return ExportToExcelGridEXExporter(Grid, OutputFile, ExportMode.AllRows, True, True, True, True, True)
        End Function

        ''' <summary>
        ''' Returns the path actually written, which may differ from OutputFile after a dialog or
        ''' retry. It returns an empty string when the user declines or cancels, or when a non-IO
        ''' error occurs.
        ''' </summary>
        Public Shared Function ExportToExcelGridEXExporter(ByRef Grid As Janus.Windows.GridEX.GridEX, ByVal OutputFile As String, ByVal ExportMode As Janus.Windows.GridEX.ExportMode, ByVal IncludeChildTables As Boolean, ByVal IncludeCollapsedRows As Boolean, ByVal IncludeExcelProcessingInstruction As Boolean, ByVal IncludeFormatStyle As Boolean, ByVal IncludeHeaders As Boolean) As String
            Try
                ' Above 10,000 rows the user must confirm, and No is the default button.
                If Grid.RowCount > 10000 Then
                    If MessageBox.Show("Do you want to export " & Grid.RowCount.ToString("n0") & " records?" & vbCr & vbCr & "This may take a minute or two to export.", "Gallanex.UI.Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                        Return String.Empty
                    End If
                End If
                ' Nothing, or the literal placeholder path, means no real target was given, so the
                ' user picks one.
                If OutputFile Is Nothing Or OutputFile = "C:\export.xls" Then
                    Dim saveFileDialog1 As New SaveFileDialog()
                    saveFileDialog1.Filter = "Excel (*.xls)|*.xls"
                    saveFileDialog1.InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
                    saveFileDialog1.FilterIndex = 1
                    saveFileDialog1.RestoreDirectory = True
                    If saveFileDialog1.ShowDialog() = DialogResult.OK Then
                        OutputFile = saveFileDialog1.FileName
                    Else
                        Return String.Empty
                    End If
                End If

                Dim Exporter As New GridEXExporter

                Exporter.GridEX = Grid
                Exporter.ExportMode = ExportMode
                Exporter.IncludeChildTables = IncludeChildTables
                Exporter.IncludeCollapsedRows = IncludeCollapsedRows
                Exporter.IncludeExcelProcessingInstruction = IncludeExcelProcessingInstruction
                Exporter.IncludeFormatStyle = IncludeFormatStyle
                Exporter.IncludeHeaders = IncludeHeaders
                ' FileMode.Create overwrites an existing file. If another program holds it, the
                ' IOException handler below takes over.
                Dim fs As New FileStream(OutputFile, System.IO.FileMode.Create, System.IO.FileAccess.ReadWrite, System.IO.FileShare.ReadWrite)
                ' The stream is closed even when Export throws, so the file is not left locked for
                ' the retry.
                Try
                    Exporter.Export(fs)
                Finally
                    fs.Close()
                End Try
                GC.Collect()
            Catch ex As System.IO.IOException
                MessageBox.Show("The file " & OutputFile & " is open in Excel" & vbCr & vbCr & "Please save your export file to a different location.", "Export", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Try
                    OutputFile = ExportToExcelGridEXExporter(Grid, Nothing)
                Catch ex1 As Exception
                    MessageBox.Show(ex1.Message(), "Export", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    OutputFile = String.Empty

                End Try
            Catch ex As Exception
                ' Other failures are logged and reported to the caller only as an empty string.
                Gallanex.Common.Utilities.LogError.Write(ex, "ExportToExcelGridEXExporter")
                Return String.Empty
            End Try
            Return OutputFile
        End Function

        ''' <summary>
        ''' Row 1 of the sheet holds the column names and each DataRow follows from row 2. Returns
        ''' False only when the user refuses to replace an existing file; exceptions from Excel
        ''' propagate after the Finally has closed and released it.
        ''' </summary>
        Public Shared Function ExportToExcelFile(ByVal dtTemp As System.Data.DataTable, ByVal filepath As String) As Boolean
            Dim filename As String = filepath

            ' The overwrite question defaults to No. Deleting first lets SaveAs write a new file.
            If System.IO.File.Exists(filename) Then
                If MessageBox.Show("Do you want to replace from the existing file?", "Export to Excel", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                    System.IO.File.Delete(filename)
                Else
                    Return False
                End If

            End If
            ' These three objects are created before the Try, so the Finally below runs only once
            ' all of them exist.
            Dim app As Microsoft.Office.Interop.Excel.Application = New Microsoft.Office.Interop.Excel.Application()
            Dim workbook As Microsoft.Office.Interop.Excel.Workbook = app.Workbooks.Add()
            Dim worksheet As Microsoft.Office.Interop.Excel.Worksheet = CType(workbook.ActiveSheet(), Microsoft.Office.Interop.Excel.Worksheet)
            Try
            Dim dc As System.Data.DataColumn
            Dim dr As System.Data.DataRow
            Dim colIndex As Integer = 0
            Dim rowIndex As Integer = 0
            Dim dtAccount As System.Data.DataTable = dtTemp
            If True Then
                For Each dc In dtAccount.Columns
                    colIndex = colIndex + 1
                    ' Excel cells are 1-based, so the first column name goes to A1.
                    worksheet.Cells(1, colIndex) = dc.ColumnName
                Next
                For Each dr In dtAccount.Rows
                    rowIndex = rowIndex + 1
                    colIndex = 0
                    For Each dc In dtAccount.Columns
                        colIndex = colIndex + 1
                        ' The +1 shifts data under the header row: the first DataRow lands in row
                        ' 2. Values are written as text via ToString, so DBNull becomes an empty
                        ' cell.
                        worksheet.Cells(rowIndex + 1, colIndex) = dr(dc.ColumnName).ToString()
                    Next
                Next
                ' Column widths fit only after every value has been written.
                worksheet.Columns.AutoFit()
                ' Save the Workbook.
                workbook.SaveAs(filename)
            End If
            Finally
            ' Release the Worksheet and Workbook objects, also when filling or saving failed.
            ReleaseObject(worksheet)
            ' Closing without saving asks nothing; the workbook was saved above unless filling or
            ' saving failed.
            workbook.Close(SaveChanges:=False)
            ' Releasing the workbook after Close, and the application after Quit, drops this
            ' process's references so the Excel instance can end.
            ReleaseObject(workbook)

            ' Quit Excel.
            app.Quit()
            ReleaseObject(app)
            End Try

            System.GC.Collect()
            ' Reached only when nothing escaped the Try, so the success message never follows a
            ' failed save.
            MessageBox.Show("File Export Successfully!")
            Return True
        End Function
        ''' <summary>
        ''' Release object s
        ''' </summary>
        ''' <param name="o"></param>
        ''' <remarks>Method Release object s</remarks>
        Public Shared Sub ReleaseObject(ByVal o As Object)
            ' ReleaseComObject returns the remaining reference count, so the loop ends when it
            ' reaches zero. Errors, such as o being Nothing or not a COM object, are swallowed.
            Try
                While (System.Runtime.InteropServices.Marshal.ReleaseComObject(o) > 0)
                End While
            Catch
            Finally
                ' o is ByVal, so this clears only the local copy; the caller's variable still
                ' refers to the object.
                o = Nothing
            End Try
        End Sub
        ''' <summary>
        ''' Export To Excel
        ''' </summary>
        ''' <param name="Grid">Windows.GridEX.GridEX</param>
        ''' <remarks>Export To Excel</remarks>
        Public Shared Function ExportToExcelApplication(ByRef Grid As Janus.Windows.GridEX.GridEX, Optional ByVal SelectionOnly As Boolean = False) As Boolean
            ' Builds the grid in a hidden new Excel instance, then shows it and leaves it open for
            ' the user; the COM objects are released here only when building fails.
            Dim Application As Microsoft.Office.Interop.Excel.Application = Nothing
            Try
                ' Create New Object of Application and Workbook
                Application = New Microsoft.Office.Interop.Excel.Application
                Dim Workbook As Microsoft.Office.Interop.Excel.Workbook = Application.Workbooks.Add
                ' Worksheets is 1-based; index 1 is the first sheet of the new workbook.
                Dim Worksheet As Microsoft.Office.Interop.Excel.Worksheet = Workbook.Worksheets(1)

                ' Alerts are off so building the sheet never stops on an Excel prompt; they are on
                ' again before the user gets the workbook.
                Application.DisplayAlerts = False
                Application.Visible = False

                With Grid
                    ' The layout builder follows the root table's cell layout mode and receives
                    ' SelectionOnly. Any other mode writes nothing, and Excel is still shown
                    ' empty.
                    Select Case .RootTable.CellLayoutMode
                        Case Janus.Windows.GridEX.CellLayoutMode.DefaultBehavior
                            BuildColumnLayout(.RootTable, Worksheet, SelectionOnly)
                        Case Janus.Windows.GridEX.CellLayoutMode.ColumnSets
                            BuildColumnSetLayout(.RootTable, Worksheet, SelectionOnly)
                    End Select
                End With

                ' Setting Configuration
                Application.Cells.Select()
                ' Applied to the whole sheet after building, so it overrides whatever font name,
                ' size, effects and color the builders set.
                With Application.Selection.Font
                    .Name = "Arial"
                    .FontStyle = "Regular"
                    .Size = 10
                    .Strikethrough = False
                    .Superscript = False
                    .Subscript = False
                    .OutlineFont = False
                    .Shadow = False
                    .Underline = Microsoft.Office.Interop.Excel.XlUnderlineStyle.xlUnderlineStyleNone
                    .ColorIndex = Microsoft.Office.Interop.Excel.Constants.xlAutomatic
                End With

                ' Selecting A1 collapses the whole-sheet selection so the user starts at the
                ' top-left cell.
                Application.Range("A1").Select()
                Application.DisplayAlerts = True
                ' The instance stays hidden until the sheet is complete, so the user never sees it
                ' being filled.
                Application.Visible = True

            Catch ex As System.IO.IOException
                ' An IOException is only shown, not logged, and control then reaches the final
                ' Return True.
                MessageBox.Show(ex.Message(), "ExportToExcel", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Catch ex As Exception
                ' Alerts are turned off before Quit so Excel does not ask to save the unfinished
                ' workbook, then the instance is released and False returned.
                Utilities.LogError.Write(ex, "ExportToExcel")
                If Application IsNot Nothing Then
                    Try
                        Application.DisplayAlerts = False
                        Application.Quit()
                    Catch
                    End Try
                    ReleaseObject(Application)
                End If
                Return False
            End Try
            Return True
        End Function
        ''' <summary>
        ''' To open selected documnet with excel
        ''' </summary>
        ''' <param name="DocumentNameAndPath">Selected Documnet</param>
        Public Shared Sub DocumentOpenWithExcel(ByVal DocumentNameAndPath As String)
            Try
                Dim wb As Microsoft.Office.Interop.Excel.Application
                wb = New Microsoft.Office.Interop.Excel.Application
                ' Suppresses Excel prompts while the file opens; the user's later edits prompt
                ' as usual.
                wb.DisplayAlerts = False
                wb.Workbooks.Open(DocumentNameAndPath)
                wb.DisplayAlerts = True
                ' The new instance is made visible and left open; this method keeps no reference
                ' to release it.
                wb.Visible = True
            Catch ex As System.Runtime.InteropServices.COMException
                ' COM failures from starting Excel or opening the file go to the user, while any
                ' other error is only logged together with the document path.
                MessageBox.Show("Microsoft EXCEL failed to respond. Windows returned this error: " & ex.Message() & " Please reboot your PC and try again.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "DocumentOpenWithExcel" & ": " & DocumentNameAndPath)
            End Try
        End Sub

#End Region

End Class
