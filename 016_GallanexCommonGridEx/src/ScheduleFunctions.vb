' Prints Janus schedules in two ways. The first is a schedule print preview form, whose page
' margins, paper size and orientation are loaded from and saved back to a per-schedule preferences
' object. The second writes the shown days and their appointments into an Excel workbook and then
' opens Excel's print preview. The Excel exports share state through public shared fields: oExcel
' must already hold a running Excel application, and each day, week, work-week and month export
' sets the starting column and row, resets nCurrentMonth, then calls PopulateWeek once per week.
' PopulateWeek moves nRowPostion down as it writes and inserts rows, so successive weeks stack
' below each other. The page-setting helpers read and write the shared SchedulePrintDocument1,
' which the first PrintPreview overload points at the caller's document before using them.
Imports Janus.Windows.Schedule

''' <summary>
''' All members are shared, so every caller works with the same field values declared in this class.
''' </summary>
Public Class ScheduleFunctions
    Public Enum MSApplications
        WORD
        ACCESS
        EXCEL
    End Enum

    ''' <summary>
    ''' Late-bound handle to the Excel application, used by every export method and by
    ''' ColorActiveCell. This class only reads it, so it must be set before an export starts, or the
    ''' export fails at its first workbook call.
    ''' </summary>
    Public Shared oExcel As Object

    ''' <summary>
    ''' Shows the schedule preview with page settings remembered per schedule. The caller's print
    ''' document becomes the shared SchedulePrintDocument1 and gets the saved margins, paper and
    ''' orientation. Once Show returns, the document's current settings are written back under keys
    ''' prefixed with Schedule.Name. oPrefClass is late bound and must offer GetValue and SetValue
    ''' members taking a key string. Any failure is logged and the rest of the method is skipped.
    ''' </summary>
    Public Shared Sub PrintPreview(ByVal ParentForm As System.Windows.Forms.Form, ByVal Schedule As Schedule, ByVal SchedulePrintDocument As Janus.Windows.Schedule.SchedulePrintDocument, ByVal oPrefClass As Object, ByVal sDocumentName As String)

        Try
            Dim oForm As New Gallanex.Common.GridEx.frmPrintPreviewSchedule

            ' Must come before LoadPageSettings, which writes into SchedulePrintDocument1; without
            ' it the settings would go to whatever document the shared field held before.
            SchedulePrintDocument1 = SchedulePrintDocument
            SchedulePrintDocument1.Schedule = Schedule
            LoadPageSettings(oPrefClass, Schedule.Name, oForm)

            oForm.Show(Schedule, ParentForm, SchedulePrintDocument)
            ' Runs after Show returns, so it stores whatever settings the document holds at that
            ' moment, under the same keys LoadPageSettings reads.
            SavePageSettings(oPrefClass, Schedule.Name, oForm)

        Catch ex As Exception
            LogError.Write(ex, "Schedule PrintPreview")
        End Try


    End Sub
    ''' <summary>
    ''' Opens the same preview form without loading or saving preferences and without touching
    ''' SchedulePrintDocument1. The form first takes the owner form's left, top, width and height,
    ''' so it covers the same area on screen.
    ''' </summary>
    Public Shared Sub PrintPreview(ByVal cOwnerForm As System.Windows.Forms.Form, ByVal Schedule As Schedule, ByVal SchedulePrintDocument As Janus.Windows.Schedule.SchedulePrintDocument)

        Try
            Dim oForm As New Gallanex.Common.GridEx.frmPrintPreviewSchedule
            With oForm
                .SetBounds(cOwnerForm.Bounds.Left, cOwnerForm.Bounds.Top, cOwnerForm.Bounds.Width, cOwnerForm.Bounds.Height)
            End With
            oForm.Show(Schedule, cOwnerForm, SchedulePrintDocument)
        Catch ex As Exception
            LogError.Write(ex, "Schedule PrintPreview")
        End Try


    End Sub

    ''' <summary>
    ''' Applies stored page settings to SchedulePrintDocument1 in three stages (margins, paper size,
    ''' orientation), each with its own error log, so a failure in one still lets the others run.
    ''' Keys are mGridName followed by a suffix such as _PrintMarginLeft, and an empty stored value
    ''' means nothing was saved, so the default is kept.
    ''' </summary>
    Public Shared Sub LoadPageSettings(ByVal oPreferences As Object, ByVal mGridName As String, ByVal oPreview As frmPrintPreviewSchedule)
        Dim nLeftMargin As Integer
        Dim nRightMargin As Integer
        Dim nTopMargin As Integer
        Dim nBottomMargin As Integer
        Dim lHasValue As Boolean

        Try
            ' Defaults of 50 on each side; Margins values are in hundredths of an inch, so 50 is
            ' half an inch.
            nLeftMargin = 50
            nRightMargin = 50
            nTopMargin = 50
            nBottomMargin = 50
            ' Each key is read twice, once for the empty test and once for the value, which is
            ' converted to Integer implicitly because oPreferences is late bound. One Try covers
            ' all four keys. If the right margin holds non-numeric text, the conversion throws:
            ' the left margin keeps its stored value, right, top and bottom stay at 50, and
            ' nothing is logged.
            Try
                lHasValue = IIf(oPreferences.GetValue(mGridName & "_PrintMarginLeft") <> String.Empty, True, False)
                If lHasValue = True Then
                    nLeftMargin = oPreferences.GetValue(mGridName & "_PrintMarginLeft")
                End If
                lHasValue = IIf(oPreferences.GetValue(mGridName & "_PrintMarginRight") <> String.Empty, True, False)
                If lHasValue = True Then
                    nRightMargin = oPreferences.GetValue(mGridName & "_PrintMarginRight")
                End If
                lHasValue = IIf(oPreferences.GetValue(mGridName & "_PrintMarginTop") <> String.Empty, True, False)
                If lHasValue = True Then
                    nTopMargin = oPreferences.GetValue(mGridName & "_PrintMarginTop")
                End If
                lHasValue = IIf(oPreferences.GetValue(mGridName & "_PrintMarginBottom") <> String.Empty, True, False)
                If lHasValue = True Then
                    nBottomMargin = oPreferences.GetValue(mGridName & "_PrintMarginBottom")
                End If
            Catch ex As Exception

            End Try
            ' The Margins constructor takes left, right, top and bottom in that order, matching
            ' the variables here.
            Dim oMarginR As New System.Drawing.Printing.Margins(nLeftMargin, nRightMargin, nTopMargin, nBottomMargin)
            SchedulePrintDocument1.DefaultPageSettings.Margins = oMarginR
        Catch ex As Exception
            LogError.Write(ex, "LoadPageSettings:Margins")
        End Try

        Try
            '   Paper Size
            Dim sPaperName As String
            Dim nPaperWidth As Integer
            Dim nPaperHeight As Integer
            Dim nTemp As Integer

            ' Defaults describe US Letter in hundredths of an inch: 8.5 * 100 is the Double 850,
            ' stored as the Integer 850, and 11 * 100 gives 1100.
            sPaperName = "Letter (8.5"" x 11"")"
            nPaperWidth = 8.5 * 100
            nPaperHeight = 11 * 100
            nTemp = 1
            ' As with the margins, one conversion failure silently stops the later reads in this
            ' block, leaving those values at their defaults.
            Try
                lHasValue = IIf(oPreferences.GetValue(mGridName & "_PrintPaperName") <> String.Empty, True, False)
                If lHasValue = True Then
                    sPaperName = oPreferences.GetValue(mGridName & "_PrintPaperName")
                End If
                lHasValue = IIf(oPreferences.GetValue(mGridName & "_PrintPaperSizeWidth") <> String.Empty, True, False)
                If lHasValue = True Then
                    nPaperWidth = oPreferences.GetValue(mGridName & "_PrintPaperSizeWidth")
                End If
                lHasValue = IIf(oPreferences.GetValue(mGridName & "_PrintPaperSizeHeight") <> String.Empty, True, False)
                If lHasValue = True Then
                    nPaperHeight = oPreferences.GetValue(mGridName & "_PrintPaperSizeHeight")
                End If
            Catch ex As Exception
            End Try

            ' The paper is built from name and size first. RawKind is then set to Letter and
            ' replaced by the stored number if one exists. SavePageSettings stores RawKind as
            ' integer text, which is the form this implicit conversion accepts.
            Dim oPaper As New System.Drawing.Printing.PaperSize(sPaperName, nPaperWidth, nPaperHeight)
            oPaper.RawKind = System.Drawing.Printing.PaperKind.Letter
            Try
                lHasValue = IIf(oPreferences.GetValue(mGridName & "_PrintPaperRawKind") <> String.Empty, True, False)
                If lHasValue = True Then
                    oPaper.RawKind = oPreferences.GetValue(mGridName & "_PrintPaperRawKind")
                End If
            Catch ex As Exception
            End Try
            SchedulePrintDocument1.DefaultPageSettings.PaperSize = oPaper
        Catch ex As Exception
            LogError.Write(ex, "LoadPageSettings:PaperSize " & mGridName)
        End Try

        Try
            ' Only the exact text TRUE gives landscape; an empty, missing or differently cased
            ' value gives portrait. SavePageSettings writes TRUE or FALSE, so a saved value
            ' round-trips.
            SchedulePrintDocument1.DefaultPageSettings.Landscape = IIf(oPreferences.GetValue(mGridName & "_PrintLandscape") = "TRUE", True, False)
        Catch ex As Exception
            LogError.Write(ex, "LoadPageSettings:LandScape " & mGridName)
        End Try
    End Sub
    ''' <summary>
    ''' Writes the shared document's orientation, four margins, and the paper's name, width, height
    ''' and raw kind under mGridName-prefixed keys, all as strings. If one write fails, the earlier
    ''' keys stay written, the later ones keep their old values, and a single entry is logged with
    ''' the grid name.
    ''' </summary>
    Public Shared Sub SavePageSettings(ByVal oPrefClass As Object, ByVal mGridName As String, ByVal oPreview As frmPrintPreviewSchedule)
        Try

            oPrefClass.SetValue(mGridName & "_PrintLandscape", IIf(SchedulePrintDocument1.DefaultPageSettings.Landscape = True, "TRUE", "FALSE"))
            oPrefClass.SetValue(mGridName & "_PrintMarginLeft", SchedulePrintDocument1.DefaultPageSettings.Margins.Left.ToString)
            oPrefClass.SetValue(mGridName & "_PrintMarginRight", SchedulePrintDocument1.DefaultPageSettings.Margins.Right.ToString)
            oPrefClass.SetValue(mGridName & "_PrintMarginTop", SchedulePrintDocument1.DefaultPageSettings.Margins.Top.ToString)
            oPrefClass.SetValue(mGridName & "_PrintMarginBottom", SchedulePrintDocument1.DefaultPageSettings.Margins.Bottom.ToString)
            oPrefClass.SetValue(mGridName & "_PrintPaperName", SchedulePrintDocument1.DefaultPageSettings.PaperSize.PaperName)
            oPrefClass.SetValue(mGridName & "_PrintPaperSizeWidth", SchedulePrintDocument1.DefaultPageSettings.PaperSize.Width.ToString)
            oPrefClass.SetValue(mGridName & "_PrintPaperSizeHeight", SchedulePrintDocument1.DefaultPageSettings.PaperSize.Height.ToString)

            oPrefClass.SetValue(mGridName & "_PrintPaperRawKind", SchedulePrintDocument1.DefaultPageSettings.PaperSize.RawKind.ToString)

        Catch ex As Exception
            LogError.Write(ex, "SavePageSettings: " & mGridName)
        End Try
    End Sub

    ''' <summary>
    ''' Draws continuous borders on the left, right, top and bottom edges of Excel's current
    ''' selection, not only the active cell, using the given theme colour index and tint. Every call
    ''' in this class comes right after a single cell is selected, so in practice it frames one
    ''' cell. Errors, including an unset oExcel, are caught without logging.
    ''' </summary>
    Public Shared Sub ColorActiveCell(ByVal ThemeColor As Integer, ByVal TintAndShade As Double)
        Try
            oExcel.Workbooks.Application.Selection.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeLeft).LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
            oExcel.Workbooks.Application.Selection.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeLeft).ThemeColor = ThemeColor
            oExcel.Workbooks.Application.Selection.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeLeft).TintAndShade = TintAndShade
            oExcel.Workbooks.Application.Selection.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeRight).LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
            oExcel.Workbooks.Application.Selection.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeRight).ThemeColor = ThemeColor
            oExcel.Workbooks.Application.Selection.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeRight).TintAndShade = TintAndShade
            oExcel.Workbooks.Application.Selection.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeTop).LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
            oExcel.Workbooks.Application.Selection.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeTop).ThemeColor = ThemeColor
            oExcel.Workbooks.Application.Selection.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeTop).TintAndShade = TintAndShade
            oExcel.Workbooks.Application.Selection.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom).LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
            oExcel.Workbooks.Application.Selection.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom).ThemeColor = ThemeColor
            oExcel.Workbooks.Application.Selection.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom).TintAndShade = TintAndShade
            oExcel.Workbooks.Application.Selection.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom).LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
            oExcel.Workbooks.Application.Selection.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom).ThemeColor = ThemeColor
            oExcel.Workbooks.Application.Selection.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom).TintAndShade = TintAndShade
        Catch ex As Exception

        End Try


    End Sub
    ''' <summary>
    ''' Exports one day. B3 gets the long date of the first schedule date, B4 the database name, row
    ''' 5 a single heading in column B, and PopulateWeek fills one column starting at row 6. Unlike
    ''' the week, work-week and month exports, a failure here closes the progress form and rethrows
    ''' to the caller instead of logging.
    ''' </summary>
    Public Shared Sub PrintPreviewDaily(ByVal Schedule As Janus.Windows.Schedule.Schedule, ByVal sDatabaseName As String, ByVal sTemplatename As String, ByVal sFontName As String, ByVal sFontSize As String, ByVal lShowTime As Boolean)
        Dim oForm As Gallanex.Common.Utilities.frmProgressBarDualwithTitle
        Try
            oForm = New Gallanex.Common.Utilities.frmProgressBarDualwithTitle
            oForm.Text = "Printing Calendar"
            oForm.lbl2.Text = "Populating Week"
            ' ProgressBar1 tracks coarse stages: it is stepped at fixed points and then run to
            ' Maximum before closing, so its final fill does not depend on how many steps were
            ' taken.
            oForm.ProgressBar1.Maximum = 10
            oForm.ProgressBar1.Value = 0
            ' Show followed by Refresh paints the form at once, since the long Excel work that
            ' follows runs on this same thread.
            oForm.Visible = True
            oForm.Show()
            oForm.Refresh()
            oForm.ProgressBar1.PerformStep()

            ' With no template file, a warning is shown, a blank workbook is added and the export
            ' continues into it.
            If IO.File.Exists(sTemplatename) = False Then
                System.Windows.Forms.MessageBox.Show("Template is missing: " & sTemplatename, "Calendar Template", Windows.Forms.MessageBoxButtons.OK, _
                System.Windows.Forms.MessageBoxIcon.Warning)
                ' Adding a workbook makes it the active one, so the Range and ActiveCell calls
                ' below write into it.
                oExcel.Workbooks.Application.Workbooks.Add()
            Else
                ' Opening the template makes it the active workbook; all later cell calls go
                ' through the application object, so they land in this file.
                oExcel.Workbooks.Open(sTemplatename)
            End If

            ' Column code 66 is the character B, so Chr(nColumnPostion + day) gives B for the
            ' first day and H for the seventh; row 5 is the heading row. Only single letters are
            ' produced, so nColumnPostion plus the day count must stay within Z. PopulateWeek
            ' reads and advances these shared values.
            nColumnPostion = 66
            nRowPostion = 5
            oForm.ProgressBar1.PerformStep()

            oExcel.Workbooks.Application.Range("B3").Select()
            ' The leading apostrophe makes Excel keep the text as typed instead of turning it into
            ' a date value with its own format.
            oExcel.Workbooks.Application.ActiveCell.FormulaR1C1 = "'" & Schedule.Dates(0).ToLongDateString
            oExcel.Workbooks.Application.Range("B4").Select()
            oExcel.Workbooks.Application.ActiveCell.FormulaR1C1 = sDatabaseName
            oForm.ProgressBar1.PerformStep()

            '//  Write out date headings
            xDayHeader = 0
            ' xDayHeader is a shared field, also used as the loop variable in PopulateWeek, so its
            ' value does not survive between calls.
            oExcel.Workbooks.Application.Range(Chr(nColumnPostion + xDayHeader).ToString & nRowPostion.ToString).Select()
            ' The heading is the first three letters of the English day-of-week name, a comma, a
            ' space and the short date; for a Monday it starts with "Mon, ".
            oExcel.Workbooks.Application.ActiveCell.FormulaR1C1 = Schedule.Dates(xDayHeader).DayOfWeek.ToString.Substring(0, 3) & ", " & Schedule.Dates(xDayHeader).ToShortDateString
            ColorActiveCell(1, -0.499984740745262)
            ' Moves to row 6, where PopulateWeek writes the day-number row.
            nRowPostion = nRowPostion + 1

            oForm.ProgressBar1.PerformStep()
            nCurrentMonth = 0
            ' Week 0 with one day, so only Dates(0) is read and a single column is filled.
            PopulateWeek(Schedule, 0, 1, sFontName, sFontSize, lShowTime, oForm)

            ' Runs the bar to its maximum before the form closes; PerformStep stops at Maximum, so
            ' the loop ends.
            Do While oForm.ProgressBar1.Value < oForm.ProgressBar1.Maximum
                oForm.ProgressBar1.PerformStep()
                oForm.Invalidate()
            Loop
            oForm.Close()
            ' Restores the Excel window to normal size, then opens Excel's print preview for the
            ' selected sheets of the active window.
            oExcel.WindowState = Microsoft.Office.Interop.Excel.XlWindowState.xlNormal
            oExcel.ActiveWindow.SelectedSheets.PrintPreview()
        Catch ex As Exception
            ' oForm is still Nothing if the form constructor itself failed, hence the check before
            ' closing.
            If oForm IsNot Nothing Then oForm.Close()
            Throw ex

        End Try
    End Sub
    ''' <summary>
    ''' Exports nTotalWorkWeekDays consecutive days. B3 gets the month name and year of dFirstMonth
    ''' rather than a date, row 5 gets a heading for each day, and PopulateWeek fills one week with
    ''' that many columns. Failures close the progress form and are logged, not rethrown.
    ''' </summary>
    Public Shared Sub PrintPreviewWorkWeek(ByVal Schedule As Janus.Windows.Schedule.Schedule, ByVal sDatabaseName As String, ByVal sTemplatename As String, ByVal nTotalWorkWeekDays As Integer, ByVal dFirstMonth As DateTime, ByVal sFontName As String, ByVal sFontSize As String, ByVal lShowTime As Boolean)

        Dim oForm As Gallanex.Common.Utilities.frmProgressBarDualwithTitle
        Try
            oForm = New Gallanex.Common.Utilities.frmProgressBarDualwithTitle
            oForm.Text = "Printing Calendar"
            oForm.lbl2.Text = "Populating Week"
            oForm.ProgressBar1.Maximum = 10
            oForm.ProgressBar1.Value = 0
            oForm.Visible = True
            oForm.Show()
            oForm.Refresh()
            oForm.ProgressBar1.PerformStep()
            If IO.File.Exists(sTemplatename) = False Then
                System.Windows.Forms.MessageBox.Show("Template is missing: " & sTemplatename, "Calendar", Windows.Forms.MessageBoxButtons.OK, _
                System.Windows.Forms.MessageBoxIcon.Warning)
                oExcel.Workbooks.Application.Workbooks.Add()
            Else
                oExcel.Workbooks.Open(sTemplatename)
            End If
            nColumnPostion = 66
            nRowPostion = 5
            oForm.ProgressBar1.PerformStep()

            oExcel.Workbooks.Application.Range("B3").Select()
            ' Month name and year, with an apostrophe so Excel keeps them as text.
            oExcel.Workbooks.Application.ActiveCell.FormulaR1C1 = "'" & MonthName(dFirstMonth.Month, False) & " " & dFirstMonth.Year.ToString
            oExcel.Workbooks.Application.Range("B4").Select()
            oExcel.Workbooks.Application.ActiveCell.FormulaR1C1 = sDatabaseName
            oForm.ProgressBar1.PerformStep()

            '//  Write out date headings
            For xDayHeader = 0 To nTotalWorkWeekDays - 1
                ' One heading per day from column B rightward, using the first nTotalWorkWeekDays
                ' schedule dates.
                oExcel.Workbooks.Application.Range(Chr(nColumnPostion + xDayHeader).ToString & nRowPostion.ToString).Select()
                oExcel.Workbooks.Application.ActiveCell.FormulaR1C1 = Schedule.Dates(xDayHeader).DayOfWeek.ToString.Substring(0, 3) & ", " & Schedule.Dates(xDayHeader).ToShortDateString
                ColorActiveCell(1, -0.499984740745262)
            Next
            nRowPostion = nRowPostion + 1
            oForm.ProgressBar1.PerformStep()
            nCurrentMonth = 0
            ' PopulateWeek fetches appointments only for day counts from 1 to 7, so
            ' nTotalWorkWeekDays has to lie in that range for any appointments to be written.
            PopulateWeek(Schedule, 0, nTotalWorkWeekDays, sFontName, sFontSize, lShowTime, oForm)
            Do While oForm.ProgressBar1.Value < oForm.ProgressBar1.Maximum
                oForm.ProgressBar1.PerformStep()
                oForm.Invalidate()
                ' DoEvents lets the form repaint between steps while the thread is otherwise busy.
                System.Windows.Forms.Application.DoEvents()

            Loop
            oForm.Close()
            oExcel.WindowState = Microsoft.Office.Interop.Excel.XlWindowState.xlNormal
            oExcel.ActiveWindow.SelectedSheets.PrintPreview()
        Catch ex As Exception
            If oForm IsNot Nothing Then oForm.Close()
            LogError.Write(ex, "PrintPreviewWorkWeek")
        End Try
    End Sub
    ''' <summary>
    ''' Character code of the first day's column (66, the letter B), set by each export before any
    ''' cells are written.
    ''' </summary>
    Public Shared nColumnPostion As Integer = 0
    ''' <summary>
    ''' Current sheet row. Each export sets it to the heading row, and PopulateWeek advances it past
    ''' every row it writes, so after one week it points at the row where the next week's dates go.
    ''' </summary>
    Public Shared nRowPostion As Integer = 0
    ''' <summary>
    ''' Day index shared between the heading loops in the exports and the date loop in PopulateWeek.
    ''' </summary>
    Public Shared xDayHeader As Integer = 0

    ''' <summary>
    ''' Month of the last date that was written with a month name; PopulateWeek compares each date
    ''' against it.
    ''' </summary>
    Public Shared nCurrentMonth As Integer = 0
    ''' <summary>
    ''' Shared print document that the page-setting helpers read and write. The first PrintPreview
    ''' overload replaces it with the caller's document, so later calls to LoadPageSettings or
    ''' SavePageSettings act on the most recently previewed document.
    ''' </summary>
    Public Shared WithEvents SchedulePrintDocument1 As Janus.Windows.Schedule.SchedulePrintDocument = New Janus.Windows.Schedule.SchedulePrintDocument
    ''' <summary>
    ''' Exports seven days. B3 holds the month and year of dFirstMonth, row 5 holds seven headings
    ''' with abbreviated day and short date, and one PopulateWeek call fills seven columns from
    ''' Dates(0) through Dates(6).
    ''' </summary>
    Public Shared Sub PrintPreviewWeek(ByVal Schedule As Janus.Windows.Schedule.Schedule, ByVal sDatabaseName As String, ByVal sTemplatename As String, ByVal dFirstMonth As DateTime, ByVal sFontName As String, ByVal sFontSize As String, ByVal lShowTime As Boolean)
        Dim oForm As Gallanex.Common.Utilities.frmProgressBarDualwithTitle
        Try

            oForm = New Gallanex.Common.Utilities.frmProgressBarDualwithTitle
            oForm.Text = "Printing Calendar"
            oForm.lbl2.Text = "Populating Week"
            oForm.ProgressBar1.Maximum = 10
            oForm.ProgressBar1.Value = 0
            oForm.Visible = True
            oForm.Show()
            oForm.Refresh()
            oForm.ProgressBar1.PerformStep()
            If IO.File.Exists(sTemplatename) = False Then
                System.Windows.Forms.MessageBox.Show("Template is missing: " & sTemplatename, "Calendar Template", Windows.Forms.MessageBoxButtons.OK, _
                System.Windows.Forms.MessageBoxIcon.Warning)
                oExcel.Workbooks.Application.Workbooks.Add()
            Else
                oExcel.Workbooks.Open(sTemplatename)
            End If

            nColumnPostion = 66
            nRowPostion = 5
            oForm.ProgressBar1.PerformStep()

            oExcel.Workbooks.Application.Range("B3").Select()
            oExcel.Workbooks.Application.ActiveCell.FormulaR1C1 = "'" & MonthName(dFirstMonth.Month, False) & " " & dFirstMonth.Year.ToString
            oExcel.Workbooks.Application.Range("B4").Select()
            oExcel.Workbooks.Application.ActiveCell.FormulaR1C1 = sDatabaseName
            oForm.ProgressBar1.PerformStep()

            '//  Write out date headings
            For xDayHeader = 0 To 6
                oExcel.Workbooks.Application.Range(Chr(nColumnPostion + xDayHeader).ToString & nRowPostion.ToString).Select()
                oExcel.Workbooks.Application.ActiveCell.FormulaR1C1 = Schedule.Dates(xDayHeader).DayOfWeek.ToString.Substring(0, 3) & ", " & Schedule.Dates(xDayHeader).ToShortDateString
                ColorActiveCell(1, -0.499984740745262)
            Next
            nRowPostion = nRowPostion + 1
            oForm.ProgressBar1.PerformStep()
            nCurrentMonth = 0
            PopulateWeek(Schedule, 0, 7, sFontName, sFontSize, lShowTime, oForm)
            Do While oForm.ProgressBar1.Value < oForm.ProgressBar1.Maximum
                oForm.ProgressBar1.PerformStep()
                oForm.Invalidate()
                System.Windows.Forms.Application.DoEvents()

            Loop
            oForm.Close()
            oExcel.WindowState = Microsoft.Office.Interop.Excel.XlWindowState.xlNormal
            oExcel.ActiveWindow.SelectedSheets.PrintPreview()
        Catch ex As Exception
            If oForm IsNot Nothing Then oForm.Close()
            LogError.Write(ex, "PrintPreviewWeek")
        End Try
    End Sub

    ''' <summary>
    ''' Exports a whole month grid. Row 5 holds full day names only, then PopulateWeek runs for each
    ''' of Schedule.Weeks weeks, each filling seven columns and stacking its rows below the previous
    ''' week's. Schedule.Dates must hold seven dates per week, since week w reads indexes 7w to 7w +
    ''' 6.
    ''' </summary>
    Public Shared Sub PrintPreviewMonth(ByVal Schedule As Janus.Windows.Schedule.Schedule, ByVal sDatabaseName As String, ByVal sTemplatename As String, ByVal dFirstMonth As DateTime, ByVal sFontName As String, ByVal sFontSize As String, ByVal lShowTime As Boolean)
        Dim oForm As Gallanex.Common.Utilities.frmProgressBarDualwithTitle
        Try
            oForm = New Gallanex.Common.Utilities.frmProgressBarDualwithTitle
            oForm.Text = "Exporting to Excel"
            oForm.lbl2.Text = "Populating Week"
            oForm.ProgressBar1.Maximum = 10
            oForm.ProgressBar1.Value = 0
            oForm.Visible = True
            oForm.Show()
            oForm.Refresh()
            oForm.ProgressBar1.PerformStep()
            If IO.File.Exists(sTemplatename) = False Then
                System.Windows.Forms.MessageBox.Show("Template is missing: " & sTemplatename, "Calendar Template", Windows.Forms.MessageBoxButtons.OK, _
                System.Windows.Forms.MessageBoxIcon.Warning)
                oExcel.Workbooks.Application.Workbooks.Add()
            Else
                oExcel.Workbooks.Open(sTemplatename)
            End If

            nColumnPostion = 66
            nRowPostion = 5
            oForm.ProgressBar1.PerformStep()

            oExcel.Workbooks.Application.Range("B3").Select()
            oExcel.Workbooks.Application.ActiveCell.FormulaR1C1 = "'" & MonthName(dFirstMonth.Month, False) & " " & dFirstMonth.Year.ToString
            oExcel.Workbooks.Application.Range("B4").Select()
            oExcel.Workbooks.Application.ActiveCell.FormulaR1C1 = sDatabaseName
            oForm.ProgressBar1.PerformStep()

            '//  Write out date headings
            For xDayHeader = 0 To 6
                oExcel.Workbooks.Application.Range(Chr(nColumnPostion + xDayHeader).ToString & nRowPostion.ToString).Select()
                ' Full English day name without a date, since each week below carries its own row
                ' of day numbers.
                oExcel.Workbooks.Application.ActiveCell.FormulaR1C1 = Schedule.Dates(xDayHeader).DayOfWeek.ToString
                ColorActiveCell(1, -0.499984740745262)
            Next
            nRowPostion = nRowPostion + 1
            ' Reset once for the whole month, so a month name appears on the very first date and
            ' then only where the month changes across all weeks.
            nCurrentMonth = 0
            For w As Integer = 0 To Schedule.Weeks - 1
                ' One step per week; once the bar reaches Maximum, further steps leave it full.
                oForm.ProgressBar1.PerformStep()
                PopulateWeek(Schedule, w, 7, sFontName, sFontSize, lShowTime, oForm)
            Next

            Do While oForm.ProgressBar1.Value < oForm.ProgressBar1.Maximum

                oForm.ProgressBar1.PerformStep()
                oForm.Invalidate()
                System.Windows.Forms.Application.DoEvents()

            Loop
            oForm.Close()
            oExcel.WindowState = Microsoft.Office.Interop.Excel.XlWindowState.xlNormal
            oExcel.ActiveWindow.SelectedSheets.PrintPreview()
        Catch ex As Exception
            If oForm IsNot Nothing Then oForm.Close()
            LogError.Write(ex, "PrintPreviewMonth")
        End Try
    End Sub
    ''' <summary>
    ''' Writes one week block at the current row. First comes a row of day numbers, then one more
    ''' appointment row than the busiest day's count, with that count raised to at least three.
    ''' Times are bold, completed activities are struck through, text wraps and cells get borders.
    ''' Dates are read at index day + WeekCounter * 7, so week 2, day 3 reads index 17. nRowPostion
    ''' ends on the row after the block. Each step has its own Try, so a failure is logged and the
    ''' rest of the week goes on.
    ''' </summary>
    Public Shared Sub PopulateWeek(ByVal Schedule As Janus.Windows.Schedule.Schedule, ByVal WeekCounter As Integer, ByVal nNumberOfDaysinWeek As Integer, ByVal sFontName As String, ByVal sFontSize As String, ByVal lShowTime As Boolean, ByVal oProgressDual As Gallanex.Common.Utilities.frmProgressBarDualwithTitle)
        '///    TAKES IN A CALENDAR AND WEEK NUMBER
        '   CALENDARS ALSO CALL THIS IN SERIES DO WEEK 1, WEEK 2 ETC AS WE PAGE THROUGH MONTH IN PRINT PREVIEW

        Dim oSundayAppointments As Janus.Windows.Schedule.ScheduleAppointment()
        Dim oMondayAppointment As Janus.Windows.Schedule.ScheduleAppointment()
        Dim oTuesdayAppointment As Janus.Windows.Schedule.ScheduleAppointment()
        Dim oWednesdayAppointment As Janus.Windows.Schedule.ScheduleAppointment()
        Dim oThursdayAppointment As Janus.Windows.Schedule.ScheduleAppointment()
        Dim oFridayAppointment As Janus.Windows.Schedule.ScheduleAppointment()
        Dim oSaturdayAppointment As Janus.Windows.Schedule.ScheduleAppointment()
        Dim xNumberDayInWeek As Integer
        Dim sFormatFontName As String
        Dim xFormatFontSize As Integer
        Dim xTotalNumberOfRows As Integer

        Dim xIndex As Integer
        Try
            ' ProgressBar2 tracks rows within this week; its maximum is set once the row count is
            ' known.
            oProgressDual.ProgressBar2.Value = 0 '//  we could capture the exact number of rows
            ' A failure reading this first date goes to the outer catch, and the whole week is
            ' skipped.
            oProgressDual.lbl2.Text = "Activities begining " & Schedule.Dates(0 + WeekCounter * 7).Date.ToShortDateString
            oProgressDual.Invalidate()
            Windows.Forms.Application.DoEvents()
            Try
                '   Populate Monday thru Sunday
                For xDayHeader = 0 To nNumberOfDaysinWeek - 1
                    oExcel.Workbooks.Application.Range(Chr(nColumnPostion + xDayHeader).ToString & nRowPostion.ToString).Select()
                    ' nCurrentMonth is shared; each export resets it before its first week, so it
                    ' carries over only between the weeks of one export. The month name is written
                    ' only on the first date of a new month, for example "March 28", with an
                    ' apostrophe so Excel keeps it as text.
                    ' Other dates show only the day number and get the heading border.
                    If nCurrentMonth <> Schedule.Dates(xDayHeader + WeekCounter * 7).Month Then
                        nCurrentMonth = Schedule.Dates(xDayHeader + WeekCounter * 7).Month
                        oExcel.Workbooks.Application.ActiveCell.FormulaR1C1 = "'" & MonthName(nCurrentMonth, False) & " " & Schedule.Dates(xDayHeader + WeekCounter * 7).Day.ToString
                    Else
                        oExcel.Workbooks.Application.ActiveCell.FormulaR1C1 = Schedule.Dates(xDayHeader + WeekCounter * 7).Day.ToString
                        ColorActiveCell(1, -0.499984740745262)
                    End If
                Next
            Catch ex As Exception
                ' A failure here stops the remaining day numbers of this row; it is logged and the
                ' appointment rows are still attempted.
                LogError.Write(ex, "PopulateWeek:Dates")
            End Try

            ' Cleared so that, for day counts outside 1 to 7, no case below matches, the arrays
            ' stay Nothing and the row count stays at its minimum.
            oSundayAppointments = Nothing
            oMondayAppointment = Nothing
            oTuesdayAppointment = Nothing
            oWednesdayAppointment = Nothing
            oThursdayAppointment = Nothing
            oFridayAppointment = Nothing
            oSaturdayAppointment = Nothing
            xTotalNumberOfRows = 0

            '   Find Number of Rows Needed
            Select Case nNumberOfDaysinWeek - 1
                ' Each case fetches the appointment arrays for the first n days of the week and
                ' sorts their lengths ascending, so index n - 1 holds the largest. For counts 2,
                ' 0, 5, 1, 0, 3, 4, the sorted list ends in 5, so five rows are needed. Array
                ' names follow positions, not weekdays: the first array holds whichever date comes
                ' first in the week.
                Case 6 '/////   SUNDAY THRU SATURDAY
                    oSundayAppointments = GetAppointments(Schedule, Schedule.Dates(0 + WeekCounter * 7))
                    oMondayAppointment = GetAppointments(Schedule, Schedule.Dates(1 + WeekCounter * 7))
                    oTuesdayAppointment = GetAppointments(Schedule, Schedule.Dates(2 + WeekCounter * 7))
                    oWednesdayAppointment = GetAppointments(Schedule, Schedule.Dates(3 + WeekCounter * 7))
                    oThursdayAppointment = GetAppointments(Schedule, Schedule.Dates(4 + WeekCounter * 7))
                    oFridayAppointment = GetAppointments(Schedule, Schedule.Dates(5 + WeekCounter * 7))
                    oSaturdayAppointment = GetAppointments(Schedule, Schedule.Dates(6 + WeekCounter * 7))
                    Dim oEvens() As Integer = {oSundayAppointments.Length, oMondayAppointment.Length, oTuesdayAppointment.Length, oWednesdayAppointment.Length, oThursdayAppointment.Length, oFridayAppointment.Length, oSaturdayAppointment.Length}
                    Array.Sort(oEvens)
                    xTotalNumberOfRows = oEvens(nNumberOfDaysinWeek - 1)
                Case 5
                    oSundayAppointments = GetAppointments(Schedule, Schedule.Dates(0 + WeekCounter * 7))
                    oMondayAppointment = GetAppointments(Schedule, Schedule.Dates(1 + WeekCounter * 7))
                    oTuesdayAppointment = GetAppointments(Schedule, Schedule.Dates(2 + WeekCounter * 7))
                    oWednesdayAppointment = GetAppointments(Schedule, Schedule.Dates(3 + WeekCounter * 7))
                    oThursdayAppointment = GetAppointments(Schedule, Schedule.Dates(4 + WeekCounter * 7))
                    oFridayAppointment = GetAppointments(Schedule, Schedule.Dates(5 + WeekCounter * 7))
                    Dim oEvens() As Integer = {oSundayAppointments.Length, oMondayAppointment.Length, oTuesdayAppointment.Length, oWednesdayAppointment.Length, oThursdayAppointment.Length, oFridayAppointment.Length}
                    Array.Sort(oEvens)
                    xTotalNumberOfRows = oEvens(nNumberOfDaysinWeek - 1)
                Case 4
                    oSundayAppointments = GetAppointments(Schedule, Schedule.Dates(0 + WeekCounter * 7))
                    oMondayAppointment = GetAppointments(Schedule, Schedule.Dates(1 + WeekCounter * 7))
                    oTuesdayAppointment = GetAppointments(Schedule, Schedule.Dates(2 + WeekCounter * 7))
                    oWednesdayAppointment = GetAppointments(Schedule, Schedule.Dates(3 + WeekCounter * 7))
                    oThursdayAppointment = GetAppointments(Schedule, Schedule.Dates(4 + WeekCounter * 7))
                    Dim oEvens() As Integer = {oSundayAppointments.Length, oMondayAppointment.Length, oTuesdayAppointment.Length, oWednesdayAppointment.Length, oThursdayAppointment.Length}
                    Array.Sort(oEvens)
                    xTotalNumberOfRows = oEvens(nNumberOfDaysinWeek - 1)
                Case 3
                    oSundayAppointments = GetAppointments(Schedule, Schedule.Dates(0 + WeekCounter * 7))
                    oMondayAppointment = GetAppointments(Schedule, Schedule.Dates(1 + WeekCounter * 7))
                    oTuesdayAppointment = GetAppointments(Schedule, Schedule.Dates(2 + WeekCounter * 7))
                    oWednesdayAppointment = GetAppointments(Schedule, Schedule.Dates(3 + WeekCounter * 7))
                    Dim oEvens() As Integer = {oSundayAppointments.Length, oMondayAppointment.Length, oTuesdayAppointment.Length, oWednesdayAppointment.Length}
                    Array.Sort(oEvens)
                    xTotalNumberOfRows = oEvens(nNumberOfDaysinWeek - 1)
                Case 2
                    oSundayAppointments = GetAppointments(Schedule, Schedule.Dates(0 + WeekCounter * 7))
                    oMondayAppointment = GetAppointments(Schedule, Schedule.Dates(1 + WeekCounter * 7))
                    oTuesdayAppointment = GetAppointments(Schedule, Schedule.Dates(2 + WeekCounter * 7))
                    Dim oEvens() As Integer = {oSundayAppointments.Length, oMondayAppointment.Length, oTuesdayAppointment.Length}
                    Array.Sort(oEvens)
                    xTotalNumberOfRows = oEvens(nNumberOfDaysinWeek - 1)
                Case 1
                    oSundayAppointments = GetAppointments(Schedule, Schedule.Dates(0 + WeekCounter * 7))
                    oMondayAppointment = GetAppointments(Schedule, Schedule.Dates(1 + WeekCounter * 7))
                    Dim oEvens() As Integer = {oSundayAppointments.Length, oMondayAppointment.Length}
                    Array.Sort(oEvens)
                    xTotalNumberOfRows = oEvens(nNumberOfDaysinWeek - 1)
                ' A single day needs no sort; its own count is the row count.
                Case 0   ' SINGLE DAY
                    oSundayAppointments = GetAppointments(Schedule, Schedule.Dates(0 + WeekCounter * 7))
                    xTotalNumberOfRows = oSundayAppointments.Length
            End Select
            ' A week with few or no appointments still takes the same minimum height.
            If xTotalNumberOfRows < 3 Then xTotalNumberOfRows = 3

            xIndex = 0
            xNumberDayInWeek = 0
            ' Moves past the day-number row just written.
            nRowPostion = nRowPostion + 1
            oProgressDual.ProgressBar2.Maximum = xTotalNumberOfRows
            ' Fallback font for when no name or size is given. If sFontSize is not numeric, CInt
            ' throws and the size stays 9, but the name already taken from sFontName is kept.
            sFormatFontName = "Arial"
            xFormatFontSize = 9
            Try
                If sFontName <> String.Empty Then sFormatFontName = sFontName
                If sFontSize <> String.Empty Then xFormatFontSize = CInt(sFontSize)
            Catch ex As Exception
                LogError.Write(ex, "PopulateWeek:GET_WordWrapFontName")
            End Try

            '///////////////////////////////////////////////////////////////////////////////////
            '   Main Loop that fills in each row
            '//////////////////////////////////////////////////////////////////////////////////
            For xIndex = 0 To xTotalNumberOfRows
                ' The row loop runs from 0 to xTotalNumberOfRows inclusive, one pass more than the
                ' count. With a count of 5, passes 0 to 5 write six rows. On the last pass every
                ' array is too short, so its cells are left empty before the closing border is
                ' added.
                oProgressDual.ProgressBar2.PerformStep()
                '//////////////////////////////////////////////////////////////////////////
                '   MAIN LOOP OF EACH ROW; GET DAY(S) OF WEEK
                '/////////////////////////////////////////////////////////////////////////
                Try
                    For xNumberDayInWeek = 0 To nNumberOfDaysinWeek - 1
                        Try
                            ' The Select matters because later formatting goes through Selection
                            ' and ActiveCell; if it fails, those writes land on whichever cell was
                            ' selected before.
                            oExcel.Workbooks.Application.Range(Chr(nColumnPostion + xNumberDayInWeek).ToString & nRowPostion.ToString).Select()
                        Catch ex As Exception
                            LogError.Write(ex, "PopulateWeek:Select_CELL")
                        End Try
                        Dim sText As String = String.Empty
                        Dim sTime As String = String.Empty
                        Dim lCleared As Boolean = False
                        '/////////////////////////////////////////////////////////////////////
                        '   FIND WHICH DAY IN WEEK
                        '   DAYS ARE BROKEN UP S/M/T/W/TH/F/S; nav into day arr to get actitvity;
                        '   then extract info from appt object (eg subject, time,)
                        '////////////////////////////////////////////////////////////////////////
                        Try

                            ' The column picks the array and xIndex picks the entry, so row k of a
                            ' column shows that day's k-th appointment in the order
                            ' GetAppointmentsFromDate returns them. Days with fewer appointments
                            ' leave sText and sTime empty. If GetAppointmentCleared throws, the
                            ' text and time are already set and lCleared stays False.
                            Select Case xNumberDayInWeek
                                Case 0 'SUNDAY
                                    If oSundayAppointments.Length > xIndex Then
                                        sText = GetAppointmentText(oSundayAppointments(xIndex))
                                        sTime = GetTimeText(oSundayAppointments(xIndex))
                                        lCleared = GetAppointmentCleared(oSundayAppointments(xIndex))
                                    End If
                                Case 1 'MONDAY
                                    If oMondayAppointment.Length > xIndex Then
                                        sText = GetAppointmentText(oMondayAppointment(xIndex))
                                        sTime = GetTimeText(oMondayAppointment(xIndex))
                                        lCleared = GetAppointmentCleared(oMondayAppointment(xIndex))
                                    End If
                                Case 2 'TUESDAY
                                    If oTuesdayAppointment.Length > xIndex Then
                                        sText = GetAppointmentText(oTuesdayAppointment(xIndex))
                                        sTime = GetTimeText(oTuesdayAppointment(xIndex))
                                        lCleared = GetAppointmentCleared(oTuesdayAppointment(xIndex))
                                    End If
                                Case 3 'Wednesday
                                    If oWednesdayAppointment.Length > xIndex Then
                                        sText = GetAppointmentText(oWednesdayAppointment(xIndex))
                                        sTime = GetTimeText(oWednesdayAppointment(xIndex))
                                        lCleared = GetAppointmentCleared(oWednesdayAppointment(xIndex))
                                    End If
                                Case 4 'Thursday
                                    If oThursdayAppointment.Length > xIndex Then
                                        sText = GetAppointmentText(oThursdayAppointment(xIndex))
                                        sTime = GetTimeText(oThursdayAppointment(xIndex))
                                        lCleared = GetAppointmentCleared(oThursdayAppointment(xIndex))
                                    End If
                                Case 5 'FRIDAY
                                    If oFridayAppointment.Length > xIndex Then
                                        sText = GetAppointmentText(oFridayAppointment(xIndex))
                                        sTime = GetTimeText(oFridayAppointment(xIndex))
                                        lCleared = GetAppointmentCleared(oFridayAppointment(xIndex))
                                    End If
                                Case 6 '/  Saturday
                                    If oSaturdayAppointment.Length > xIndex Then
                                        sText = GetAppointmentText(oSaturdayAppointment(xIndex))
                                        sTime = GetTimeText(oSaturdayAppointment(xIndex))
                                        lCleared = GetAppointmentCleared(oSaturdayAppointment(xIndex))
                                    End If
                            End Select
                        Catch ex As Exception
                            LogError.Write(ex, "PopulateWeek:What_DAY")
                        End Try

                        Try
                            ' With times shown, a cell with no appointment still gets a single
                            ' space, since two empty strings are joined by one. Without times,
                            ' sTime is cleared so the bold range below has length zero.
                            If lShowTime = True Then
                                oExcel.Workbooks.Application.ActiveCell.FormulaR1C1 = sTime & " " & sText
                            Else
                                sTime = String.Empty
                                oExcel.Workbooks.Application.ActiveCell.FormulaR1C1 = sText
                            End If
                        Catch ex As Exception
                            LogError.Write(ex, "PopulateWeek:Show_TIME")
                        End Try

                        Try
                            ' Characters 1 through sTime.Length get the bold time font; for an
                            ' all-day event the time is "-", so only the first character is bold.
                            With oExcel.Workbooks.Application.ActiveCell.Characters(Start:=1, Length:=sTime.Length).Font
                                .Name = sFormatFontName
                                .FontStyle = "Bold"
                                .Size = xFormatFontSize
                                .Strikethrough = lCleared
                                .Superscript = False
                                .Subscript = False
                                .OutlineFont = False
                                .Shadow = False
                                .Underline = Microsoft.Office.Interop.Excel.XlUnderlineStyle.xlUnderlineStyleNone
                                .ColorIndex = Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic
                            End With
                        Catch ex As Exception
                            LogError.Write(ex, "PopulateWeek:SET_TimeFontBOLD")
                        End Try

                        Try
                            ' Regular text starts after the time and its separating space.
                            ' With no time shown it starts at character 1 and covers the whole
                            ' text. Strikethrough is set on both parts, so a completed activity is
                            ' struck through entirely.
                            With oExcel.Workbooks.Application.ActiveCell.Characters(Start:=If(sTime.Length > 0, sTime.Length + 2, 1), Length:=sText.Length).Font
                                .Name = sFormatFontName
                                .FontStyle = "Regular"
                                .Size = xFormatFontSize
                                .Strikethrough = lCleared
                                .Superscript = False
                                .Subscript = False
                                .OutlineFont = False
                                .Shadow = False
                                .Underline = Microsoft.Office.Interop.Excel.XlUnderlineStyle.xlUnderlineStyleNone
                                .ColorIndex = Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic
                            End With
                        Catch ex As Exception
                            LogError.Write(ex, "PopulateWeek:SET_DETAILSFontPreference")
                        End Try

                        '/////////////////////////////////////////////////////////////////////////////
                        '   FORMATTING
                        '//////////////////////////////////////////////////////////////////////

                        Try
                            ' These settings apply to Selection, which is the single cell chosen
                            ' at the start of this pass.
                            oExcel.Workbooks.Application.Selection.NumberFormat = "General"
                            With oExcel.Workbooks.Application.Selection
                                .HorizontalAlignment = Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignGeneral
                                .VerticalAlignment = Microsoft.Office.Interop.Excel.XlVAlign.xlVAlignTop
                                .WrapText = True
                                .Orientation = 0
                                .AddIndent = False
                                .ShrinkToFit = False
                                .MergeCells = False
                            End With
                        Catch ex As Exception
                            LogError.Write(ex, "PopulateWeek:NumberFormat_TextWrap")
                        End Try
                        Try
                            ' Uses the actual date's day of week, not the column position. Only
                            ' weekday cells have their fill removed; Saturday and Sunday cells
                            ' keep any fill they already have.
                            If Schedule.Dates(xNumberDayInWeek + WeekCounter * 7).DayOfWeek <> DayOfWeek.Saturday And Schedule.Dates(xNumberDayInWeek + WeekCounter * 7).DayOfWeek <> DayOfWeek.Sunday Then
                                oExcel.Workbooks.Application.ActiveCell.Interior.ColorIndex = Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexNone
                            End If
                        Catch ex As Exception
                            LogError.Write(ex, "PopulateWeek:Colorize_Weekends")
                        End Try

                        Try
                            ' Clears both diagonals and draws left, right and bottom edges in
                            ' theme colour 10, the bottom edge with a different tint from the
                            ' sides; no top edge is set here.
                            oExcel.Workbooks.Application.Selection.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlDiagonalDown).LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlLineStyleNone
                            oExcel.Workbooks.Application.Selection.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlDiagonalUp).LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlLineStyleNone
                            oExcel.Workbooks.Application.Selection.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeLeft).LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
                            oExcel.Workbooks.Application.Selection.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeLeft).ThemeColor = 10
                            oExcel.Workbooks.Application.Selection.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeLeft).TintAndShade = 0.599963377788629
                            oExcel.Workbooks.Application.Selection.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeRight).LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
                            oExcel.Workbooks.Application.Selection.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeRight).ThemeColor = 10
                            oExcel.Workbooks.Application.Selection.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeRight).TintAndShade = 0.599963377788629
                            oExcel.Workbooks.Application.Selection.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom).LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
                            oExcel.Workbooks.Application.Selection.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom).ThemeColor = 10
                            oExcel.Workbooks.Application.Selection.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom).TintAndShade = 0.399945066682943
                        Catch ex As Exception
                            LogError.Write(ex, "PopulateWeek:SET_Borders")
                        End Try
                    Next xNumberDayInWeek
                Catch ex As Exception
                    LogError.Write(ex, "PopulateWeek:day_appointments")
                End Try
                '////////////////////////////////////////////////      
                '   ADD BORDER TO LAST ROW
                '////////////////////////////////////////////////
                Try
                    ' After the last pass, the week block is closed with a bottom border in the
                    ' same colour ColorActiveCell gives the headings.
                    If xIndex = xTotalNumberOfRows Then
                        For xNumberDayInWeek = 0 To nNumberOfDaysinWeek - 1
                            oExcel.Workbooks.Application.Range(Chr(nColumnPostion + xNumberDayInWeek).ToString & nRowPostion.ToString).Select()
                            oExcel.Workbooks.Application.Selection.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom).LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
                            oExcel.Workbooks.Application.Selection.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom).ThemeColor = 1
                            oExcel.Workbooks.Application.Selection.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom).TintAndShade = -0.499984740745262
                        Next xNumberDayInWeek
                    End If

                Catch ex As Exception
                    LogError.Write(ex, "PopulateWeek:SET_BottomBorder")
                End Try
                ' Advanced after every pass, including the last, so the next week's day numbers
                ' start on the row below this block.
                nRowPostion = nRowPostion + 1 'Add a new row
                Try
                    ' After every pass but the last, a whole sheet row is inserted at the next
                    ' position, so rows below are pushed down instead of overwritten. CutCopyMode
                    ' is cleared first because Insert would otherwise insert the copied cells
                    ' rather than a blank row. After the last pass nothing is inserted, so the
                    ' next block writes into the row already there.
                    If xIndex <> xTotalNumberOfRows Then
                        oExcel.Workbooks.Application.Rows(nRowPostion.ToString & ":" & nRowPostion.ToString).Select()
                        oExcel.Workbooks.Application.Application.CutCopyMode = False
                        oExcel.Workbooks.Application.Selection.Insert()
                    End If

                Catch ex As Exception
                    LogError.Write(ex, "PopulateWeek:ADD_NewRow")
                End Try
            Next xIndex
        Catch ex As Exception
            ' Catches failures outside the per-step blocks, such as the progress label or the
            ' appointment fetch; the rest of the week is then skipped.
            LogError.Write(ex, "PopulateWeek")
        End Try
    End Sub
    ''' <summary>
    ''' Returns the appointments the Janus schedule reports for one date; PopulateWeek uses each
    ''' result's Length to size its rows.
    ''' </summary>
    Public Shared Function GetAppointments(ByVal Schedule As Janus.Windows.Schedule.Schedule, ByVal CalDate As DateTime) As Janus.Windows.Schedule.ScheduleAppointment()
        Return Schedule.GetAppointmentsFromDate(CalDate)
    End Function
    ''' <summary>
    ''' Subject then description, each trimmed and joined by a space; an empty description leaves a
    ''' trailing space, which still counts in sText.Length for the regular-font range.
    ''' </summary>
    Public Shared Function GetAppointmentText(ByVal mAppointment As Janus.Windows.Schedule.ScheduleAppointment) As String
        Return mAppointment.Text.Trim & " " & mAppointment.Description.Trim
    End Function
    ''' <summary>
    ''' Reads the appointment's "ACTIVITY IsCleared" value and converts it implicitly to Boolean;
    ''' True makes PopulateWeek strike the cell text through. A value that cannot convert throws,
    ''' and PopulateWeek logs it.
    ''' </summary>
    Public Shared Function GetAppointmentCleared(ByVal mAppointment As Janus.Windows.Schedule.ScheduleAppointment) As Boolean
        Return mAppointment.GetValue("ACTIVITY IsCleared")
    End Function
    ''' <summary>
    ''' All-day events show a dash instead of a time. Others show the start time in the current
    ''' culture's short time format, which is the part PopulateWeek makes bold.
    ''' </summary>
    Public Shared Function GetTimeText(ByVal mAppointment As Janus.Windows.Schedule.ScheduleAppointment) As String
        If mAppointment.AllDayEvent = True Then
            Return "-"
        Else
            Return mAppointment.StartTime.ToShortTimeString
        End If
    End Function
End Class
