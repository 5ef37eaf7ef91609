' Exports a Janus schedule's appointments into an Excel workbook laid out as a calendar and opens
' Excel's print preview, and also shows the schedule's own print preview with page settings kept
' in a preferences object. The day, work-week, week and month exports each open a template or a
' blank workbook, write a title in B3 and the database name in B4, and write day headings on row
' 5. They then call PopulateWeek once per week. PopulateWeek writes a date row and one row per
' appointment line, inserting sheet rows as it goes, and moves the shared row cursor down so the
' next week starts below. LoadPageSettings and SavePageSettings read and write margins, paper and
' orientation under keys prefixed by the schedule name, both acting on the shared
' SchedulePrintDocument1.
Imports Microsoft.Office.Interop
Imports Gallanex.Common.Utilities
Imports Janus.Windows.Schedule

Public Class ScheduleFunctions
  Public Enum MSApplications
    WORD = 0
    ACCESS = 1
    EXCEL = 2
  End Enum
  ''' <summary>
  ''' Late-bound Excel application used by every export and by ColorActiveCell. It must hold a
  ''' running Excel instance before any of them is called, because they call Workbooks and
  ''' ActiveWindow on it without a check.
  ''' </summary>
  Public Shared oExcel As Object
  ''' <summary>
  ''' Character code of the first calendar column. Exports set it to 66, so Chr(66 + offset) gives
  ''' the column letter: B for offset 0 through H for offset 6.
  ''' </summary>
  Public Shared nColumnPostion As Integer = 0
  ''' <summary>
  ''' Current sheet row of the export cursor. Each export resets it to 5 for the day headings, and
  ''' PopulateWeek advances it past every row it writes, so consecutive weeks stack downwards.
  ''' </summary>
  Public Shared nRowPostion As Integer = 0
  ''' <summary>
  ''' Shared day offset used as the loop variable for header cells, both in the exports and in
  ''' PopulateWeek's date row. After each loop it holds one past the last offset rather than a
  ''' stable value.
  ''' </summary>
  Public Shared xDayHeader As Integer = 0
  ''' <summary>
  ''' Month of the last date header written. It is kept across the weeks of one export and is
  ''' cleared by each export before its first week.
  ''' </summary>
  Public Shared nCurrentMonth As Integer = 0

  ''' <summary>
  ''' Document whose DefaultPageSettings LoadPageSettings fills and SavePageSettings reads. The
  ''' first PrintPreview overload replaces it with the caller's document, so the settings go to the
  ''' document actually shown.
  ''' </summary>
  Public Shared WithEvents SchedulePrintDocument1 As New Janus.Windows.Schedule.SchedulePrintDocument

  ''' <summary>
  ''' Points the shared document at the caller's document and schedule, applies the stored page
  ''' settings, and shows the preview. After Show returns it stores whatever page settings the
  ''' document then holds, so changes made in the preview are kept under keys prefixed by the
  ''' schedule's name. Errors are logged, not raised.
  ''' </summary>
  Public Shared Sub PrintPreview(ByVal ParentForm As System.Windows.Forms.Form, ByVal Schedule As Janus.Windows.Schedule.Schedule, ByVal SchedulePrintDocument As Janus.Windows.Schedule.SchedulePrintDocument, ByVal oPrefClass As Object, ByVal sDocumentName As String)
    Try
      Dim oPrintPreview As Gallanex.Common.GridEx.frmPrintPreviewSchedule = New Gallanex.Common.GridEx.frmPrintPreviewSchedule
      SchedulePrintDocument1 = SchedulePrintDocument
      SchedulePrintDocument1.Schedule = Schedule
      ' Settings are loaded before Show so the preview opens with them.
      Gallanex.Common.GridEx.ScheduleFunctions.LoadPageSettings(oPrefClass, Schedule.Name, oPrintPreview)
      oPrintPreview.Show(Schedule, ParentForm, SchedulePrintDocument)
      Gallanex.Common.GridEx.ScheduleFunctions.SavePageSettings(oPrefClass, Schedule.Name, oPrintPreview)
    Catch ex As Exception
      LogError.Write(ex, "Schedule PrintPreview")
    End Try
  End Sub

  ''' <summary>
  ''' Shows the preview over the owner form without loading or saving page settings and without
  ''' touching SchedulePrintDocument1.
  ''' </summary>
  Public Shared Sub PrintPreview(ByVal cOwnerForm As System.Windows.Forms.Form, ByVal Schedule As Janus.Windows.Schedule.Schedule, ByVal SchedulePrintDocument As Janus.Windows.Schedule.SchedulePrintDocument)
    Try
      Dim oPrintPreview As Gallanex.Common.GridEx.frmPrintPreviewSchedule = New Gallanex.Common.GridEx.frmPrintPreviewSchedule
      ' Gives the preview the owner form's position and size.
      oPrintPreview.SetBounds(cOwnerForm.Bounds.Left, cOwnerForm.Bounds.Top, cOwnerForm.Bounds.Width, cOwnerForm.Bounds.Height)
      oPrintPreview.Show(Schedule, cOwnerForm, SchedulePrintDocument)
    Catch ex As Exception
      LogError.Write(ex, "Schedule PrintPreview")
    End Try
  End Sub
  ''' <summary>
  ''' Reads margins, paper and orientation from the preferences object into SchedulePrintDocument1.
  ''' Each of the three parts has its own Try, so a failure in one still lets the others apply. Keys
  ''' are the grid name plus a suffix, for example "Calendar_PrintMarginLeft" for a grid named
  ''' Calendar.
  ''' </summary>
  Public Shared Sub LoadPageSettings(ByVal oPreferences As Object, ByVal mGridName As String, ByVal oPreview As Gallanex.Common.GridEx.frmPrintPreviewSchedule)
    '-----------------------------------------------------------------------------
    ' Set the margins based on the settings saved
    '-----------------------------------------------------------------------------
    Dim xMargins As System.Drawing.Printing.Margins
    Try
      ' Defaults are in hundredths of an inch, as Margins expects, so 50 is half an inch on each
      ' side.
      Dim mMarginLeft As Integer = 50
      Dim mMarginRight As Integer = 50
      Dim mMarginTop As Integer = 50
      Dim mMarginBottom As Integer = 50
      ' An empty stored value keeps the default. The four reads share one Try, so a value that
      ' CInt cannot convert stops the reads after it: a bad left margin leaves right, top and
      ' bottom at 50 even if they are stored.
      Try
        ' Setup Margins
        If IIf(oPreferences.GetValue(mGridName & "_PrintMarginLeft") <> String.Empty, True, False) Then mMarginLeft = CInt(oPreferences.GetValue(mGridName & "_PrintMarginLeft"))
        If IIf(oPreferences.GetValue(mGridName & "_PrintMarginRight") <> String.Empty, True, False) Then mMarginRight = CInt(oPreferences.GetValue(mGridName & "_PrintMarginRight"))
        If IIf(oPreferences.GetValue(mGridName & "_PrintMarginTop") <> String.Empty, True, False) Then mMarginTop = CInt(oPreferences.GetValue(mGridName & "_PrintMarginTop"))
        If IIf(oPreferences.GetValue(mGridName & "_PrintMarginBottom") <> String.Empty, True, False) Then mMarginBottom = CInt(oPreferences.GetValue(mGridName & "_PrintMarginBottom"))
      Catch ex As Exception

      End Try
      ' Load in margin settings from storage
      xMargins = New System.Drawing.Printing.Margins(mMarginLeft, mMarginRight, mMarginTop, mMarginBottom)
      ' Applied outside the inner Try, so the defaults still apply when reading fails.
      SchedulePrintDocument1.DefaultPageSettings.Margins = xMargins
    Catch ex As Exception
      LogError.Write(ex, "LoadPageSettings:Margins")
    End Try
    '-----------------------------------------------------------------------------
    ' Set the paper size and landscape based on the settings saved
    '-----------------------------------------------------------------------------
    Try
      ' Letter defaults. PaperSize takes width and height in hundredths of an inch, so 850 by 1100
      ' is 8.5 by 11 inches.
      Dim mPaperName As String = "Letter (8.5"" x 11"")"
      Dim mPaperWidth As Integer = 850
      Dim mPaperHeight As Integer = 1100
      Dim mPaperRawKind As Integer = 1
      ' Letter
      Try
        ' Setup Paper parameters
        If IIf(oPreferences.GetValue(mGridName & "_PrintPaperName") <> String.Empty, True, False) Then mPaperName = oPreferences.GetValue(mGridName & "_PrintPaperName")
        If IIf(oPreferences.GetValue(mGridName & "_PrintPaperSizeWidth") <> String.Empty, True, False) Then mPaperWidth = CInt(oPreferences.GetValue(mGridName & "_PrintPaperSizeWidth"))
        If IIf(oPreferences.GetValue(mGridName & "_PrintPaperSizeHeight") <> String.Empty, True, False) Then mPaperHeight = CInt(oPreferences.GetValue(mGridName & "_PrintPaperSizeHeight"))
      Catch ex As Exception

      End Try
      Dim psPaper As New Printing.PaperSize(mPaperName, mPaperWidth, mPaperHeight)
      ' RawKind starts as Letter and is replaced only when a stored kind exists. That read has its
      ' own Try, so a bad stored kind leaves Letter while keeping the stored name and size.
      psPaper.RawKind = Printing.PaperKind.Letter
      Try
        If IIf(oPreferences.GetValue(mGridName & "_PrintPaperRawKind") <> String.Empty, True, False) Then psPaper.RawKind = CInt(oPreferences.GetValue(mGridName & "_PrintPaperRawKind"))
      Catch ex As Exception

      End Try
      SchedulePrintDocument1.DefaultPageSettings.PaperSize = psPaper
    Catch ex As Exception
      LogError.Write(ex, "LoadPageSettings:PaperSize " & mGridName)
    End Try
    '-----------------------------------------------------------------------------
    ' Setup Page Orientation
    '-----------------------------------------------------------------------------
    Try
      ' Only the stored text TRUE gives landscape; any other value gives portrait.
      SchedulePrintDocument1.DefaultPageSettings.Landscape = IIf(oPreferences.GetValue(mGridName & "_PrintLandscape") = "TRUE", True, False)
    Catch ex As Exception
      LogError.Write(ex, "LoadPageSettings:LandScape " & mGridName)
    End Try
  End Sub
  ''' <summary>
  ''' Writes the current page settings of SchedulePrintDocument1 as strings under the same keys
  ''' LoadPageSettings reads, so a save followed by a load restores them. Landscape is saved as TRUE
  ''' or FALSE to match the load test.
  ''' </summary>
  Public Shared Sub SavePageSettings(ByVal oPrefClass As Object, ByVal mGridName As String, ByVal oPreview As Gallanex.Common.GridEx.frmPrintPreviewSchedule)
    Try
      ' Save Page Setup
      oPrefClass.SetValue(mGridName & "_PrintLandscape", IIf(SchedulePrintDocument1.DefaultPageSettings.Landscape = True, "TRUE", "FALSE"))
      ' Save margins set for the first time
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
  ''' Gives the current Selection a continuous border on all four edges with the given theme colour
  ''' and tint. Callers select a single cell first, so the border lands on that cell. Any Excel
  ''' error here is ignored silently.
  ''' </summary>
  Public Shared Sub ColorActiveCell(ByVal ThemeColor As Integer, ByVal TintAndShade As Double)
    Try
      'Left
      oExcel.Workbooks.Application.Selection.Borders(Excel.XlBordersIndex.xlEdgeLeft).LineStyle = Excel.XlLineStyle.xlContinuous
      oExcel.Workbooks.Application.Selection.Borders(Excel.XlBordersIndex.xlEdgeLeft).ThemeColor = ThemeColor
      oExcel.Workbooks.Application.Selection.Borders(Excel.XlBordersIndex.xlEdgeLeft).TintAndShade = TintAndShade
      'Right
      oExcel.Workbooks.Application.Selection.Borders(Excel.XlBordersIndex.xlEdgeRight).LineStyle = Excel.XlLineStyle.xlContinuous
      oExcel.Workbooks.Application.Selection.Borders(Excel.XlBordersIndex.xlEdgeRight).ThemeColor = ThemeColor
      oExcel.Workbooks.Application.Selection.Borders(Excel.XlBordersIndex.xlEdgeRight).TintAndShade = TintAndShade
      'Top
      oExcel.Workbooks.Application.Selection.Borders(Excel.XlBordersIndex.xlEdgeTop).LineStyle = Excel.XlLineStyle.xlContinuous
      oExcel.Workbooks.Application.Selection.Borders(Excel.XlBordersIndex.xlEdgeTop).ThemeColor = ThemeColor
      oExcel.Workbooks.Application.Selection.Borders(Excel.XlBordersIndex.xlEdgeTop).TintAndShade = TintAndShade
      'Bottom
      oExcel.Workbooks.Application.Selection.Borders(Excel.XlBordersIndex.xlEdgeBottom).LineStyle = Excel.XlLineStyle.xlContinuous
      oExcel.Workbooks.Application.Selection.Borders(Excel.XlBordersIndex.xlEdgeBottom).ThemeColor = ThemeColor
      oExcel.Workbooks.Application.Selection.Borders(Excel.XlBordersIndex.xlEdgeBottom).TintAndShade = TintAndShade
      'Bottom
      oExcel.Workbooks.Application.Selection.Borders(Excel.XlBordersIndex.xlEdgeBottom).LineStyle = Excel.XlLineStyle.xlContinuous
      oExcel.Workbooks.Application.Selection.Borders(Excel.XlBordersIndex.xlEdgeBottom).ThemeColor = ThemeColor
      oExcel.Workbooks.Application.Selection.Borders(Excel.XlBordersIndex.xlEdgeBottom).TintAndShade = TintAndShade
      'Bottom
      oExcel.Workbooks.Application.Selection.Borders(Excel.XlBordersIndex.xlEdgeBottom).LineStyle = Excel.XlLineStyle.xlContinuous
      oExcel.Workbooks.Application.Selection.Borders(Excel.XlBordersIndex.xlEdgeBottom).ThemeColor = ThemeColor
      oExcel.Workbooks.Application.Selection.Borders(Excel.XlBordersIndex.xlEdgeBottom).TintAndShade = TintAndShade
    Catch ex As Exception
    End Try
  End Sub
  ''' <summary>
  ''' Exports one day. B3 gets the first schedule date as a long date, B5 gets its heading, and
  ''' PopulateWeek writes that day's appointments below. Unlike the other exports, an error closes
  ''' the progress form and is thrown on to the caller rather than logged.
  ''' </summary>
  Public Shared Sub PrintPreviewDaily(ByVal Schedule As Janus.Windows.Schedule.Schedule, ByVal sDatabaseName As String, ByVal sTemplatename As String, ByVal sFontName As String, ByVal sFontSize As String, ByVal lShowTime As Boolean)
    Dim frmProgressBar As Gallanex.Common.Utilities.frmProgressBarDual
    Try
      frmProgressBar = New Gallanex.Common.Utilities.frmProgressBarDual
      frmProgressBar.Text = "Printing Calendar"
      frmProgressBar.lblBottom.Text = "Populating Week"
      ' Ten steps in all; the steps taken here plus the fill loop below bring the bar to its
      ' maximum before the form closes.
      frmProgressBar.ProgressBar1.Maximum = 10
      frmProgressBar.ProgressBar1.Value = 0
      frmProgressBar.Visible = True
      frmProgressBar.Show()
      frmProgressBar.Refresh()
      frmProgressBar.ProgressBar1.PerformStep()
      ' Without a template the export continues into a new blank workbook, so the layout and
      ' styling a template would give are absent.
      If IO.File.Exists(sTemplatename) = False Then
        MessageBox.Show("Template is missing: " & sTemplatename, "Calendar Template", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        oExcel.Workbooks.Application.Workbooks.Add()
      Else
        oExcel.Workbooks.Open(sTemplatename)
      End If
      nColumnPostion = 66
      nRowPostion = 5
      frmProgressBar.ProgressBar1.PerformStep()
      ' Put the Database name in
      oExcel.Workbooks.Application.Range("B3").Select()
      ' The leading apostrophe makes Excel store the text as written instead of converting it to a
      ' date value.
      oExcel.Workbooks.Application.ActiveCell.FormulaR1C1 = "'" & Schedule.Dates(0).ToLongDateString

      oExcel.Workbooks.Application.Range("B4").Select()
      oExcel.Workbooks.Application.ActiveCell.FormulaR1C1 = sDatabaseName
      frmProgressBar.ProgressBar1.PerformStep()
      xDayHeader = 0
      ' Chr(66 + 0) is "B", so the heading goes to B5 with text such as "Mon, " followed by the
      ' short date.
      oExcel.Workbooks.Application.Range(Chr(nColumnPostion + xDayHeader).ToString & nRowPostion.ToString).Select()
      oExcel.Workbooks.Application.ActiveCell.FormulaR1C1 = (Schedule.Dates(xDayHeader).DayOfWeek.ToString).Substring(0, 3) & ", " & Schedule.Dates(xDayHeader).ToShortDateString
      ColorActiveCell(1, -0.499984740745262)
      ' Moves to row 6, where PopulateWeek writes the day-of-month row.
      nRowPostion += 1
      frmProgressBar.ProgressBar1.PerformStep()
      ' Cleared so the first date written in this export always shows its month name.
      nCurrentMonth = 0
      PopulateWeek(Schedule, 0, 1, sFontName, sFontSize, lShowTime, frmProgressBar)
      ' Fills the rest of the bar so it reads complete before the form closes.
      Do While frmProgressBar.ProgressBar1.Value < frmProgressBar.ProgressBar1.Maximum
        frmProgressBar.ProgressBar1.PerformStep()
        frmProgressBar.Invalidate()
      Loop
      frmProgressBar.Close()
      ' Shows Excel in a normal window and opens print preview for the selected sheets.
      oExcel.WindowState = Microsoft.Office.Interop.Excel.XlWindowState.xlNormal
      oExcel.ActiveWindow.SelectedSheets.PrintPreview()
    Catch ex As Exception
      If frmProgressBar IsNot Nothing Then frmProgressBar.Close()
      Throw ex
    End Try
  End Sub
  ''' <summary>
  ''' Exports a work week of nTotalWorkWeekDays days starting at Schedule.Dates(0). B3 gets
  ''' dFirstMonth as month name and year, row 5 gets one heading per day from column B, and one
  ''' PopulateWeek call writes the appointments. Errors are logged and the progress form is closed.
  ''' </summary>
  Public Shared Sub PrintPreviewWorkWeek(ByVal Schedule As Janus.Windows.Schedule.Schedule, ByVal sDatabaseName As String, ByVal sTemplatename As String, ByVal nTotalWorkWeekDays As Integer, ByVal dFirstMonth As Date, ByVal sFontName As String, ByVal sFontSize As String, ByVal lShowTime As Boolean)
    Dim frmProgressBar As Gallanex.Common.Utilities.frmProgressBarDual
    Try
      frmProgressBar = New Gallanex.Common.Utilities.frmProgressBarDual
      frmProgressBar.Text = "Printing Calendar"
      frmProgressBar.lblBottom.Text = "Populating Week"
      frmProgressBar.ProgressBar1.Maximum = 10
      frmProgressBar.ProgressBar1.Value = 0
      frmProgressBar.Visible = True
      frmProgressBar.Show()
      frmProgressBar.Refresh()
      frmProgressBar.ProgressBar1.PerformStep()
      If IO.File.Exists(sTemplatename) = False Then
        MessageBox.Show("Template is missing: " & sTemplatename, "Calendar", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        oExcel.Workbooks.Application.Workbooks.Add()
      Else
        oExcel.Workbooks.Open(sTemplatename)
      End If
      nColumnPostion = 66
      nRowPostion = 5
      frmProgressBar.ProgressBar1.PerformStep()
      ' Put the Database name in
      oExcel.Workbooks.Application.Range("B3").Select()
      oExcel.Workbooks.Application.ActiveCell.FormulaR1C1 = "'" & MonthName(dFirstMonth.Month, False) & " " & dFirstMonth.Year.ToString

      oExcel.Workbooks.Application.Range("B4").Select()
      oExcel.Workbooks.Application.ActiveCell.FormulaR1C1 = sDatabaseName
      frmProgressBar.ProgressBar1.PerformStep()
      ' For five days this writes B5 through F5.
      For xDayHeader = 0 To nTotalWorkWeekDays - 1
        oExcel.Workbooks.Application.Range(Chr(nColumnPostion + xDayHeader).ToString & nRowPostion.ToString).Select()
        oExcel.Workbooks.Application.ActiveCell.FormulaR1C1 = (Schedule.Dates(xDayHeader).DayOfWeek.ToString).Substring(0, 3) & ", " & Schedule.Dates(xDayHeader).ToShortDateString
        ColorActiveCell(1, -0.499984740745262)
      Next xDayHeader
      nRowPostion += 1
      frmProgressBar.ProgressBar1.PerformStep()
      nCurrentMonth = 0
      ' PopulateWeek fetches appointments only for day counts 1 to 7; any other count matches no
      ' case there and gets no appointment data.
      PopulateWeek(Schedule, 0, nTotalWorkWeekDays, sFontName, sFontSize, lShowTime, frmProgressBar)
      Do While frmProgressBar.ProgressBar1.Value < frmProgressBar.ProgressBar1.Maximum
        frmProgressBar.ProgressBar1.PerformStep()
        frmProgressBar.Invalidate()
        ' Lets the progress form repaint while the bar fills.
        Application.DoEvents()
      Loop
      frmProgressBar.Close()
      oExcel.WindowState = Microsoft.Office.Interop.Excel.XlWindowState.xlNormal
      oExcel.ActiveWindow.SelectedSheets.PrintPreview()
    Catch ex As Exception
      If frmProgressBar IsNot Nothing Then frmProgressBar.Close()
      LogError.Write(ex, "PrintPreviewWorkWeek")
    End Try
  End Sub
  ''' <summary>
  ''' Exports a full seven-day week. The layout is the same as the work-week export, with headings
  ''' fixed at seven columns, B to H.
  ''' </summary>
  Public Shared Sub PrintPreviewWeek(ByVal Schedule As Janus.Windows.Schedule.Schedule, ByVal sDatabaseName As String, ByVal sTemplatename As String, ByVal dFirstMonth As Date, ByVal sFontName As String, ByVal sFontSize As String, ByVal lShowTime As Boolean)
    Dim frmProgressBar As Gallanex.Common.Utilities.frmProgressBarDual
    Try
      frmProgressBar = New Gallanex.Common.Utilities.frmProgressBarDual
      frmProgressBar.Text = "Printing Calendar"
      frmProgressBar.lblBottom.Text = "Populating Week"
      frmProgressBar.ProgressBar1.Maximum = 10
      frmProgressBar.ProgressBar1.Value = 0
      frmProgressBar.Visible = True
      frmProgressBar.Show()
      frmProgressBar.Refresh()
      frmProgressBar.ProgressBar1.PerformStep()
      If IO.File.Exists(sTemplatename) = False Then
        MessageBox.Show("Template is missing: " & sTemplatename, "Calendar Template", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        oExcel.Workbooks.Application.Workbooks.Add()
      Else
        oExcel.Workbooks.Open(sTemplatename)
      End If
      nColumnPostion = 66
      nRowPostion = 5
      frmProgressBar.ProgressBar1.PerformStep()
      ' Put the Database name in
      oExcel.Workbooks.Application.Range("B3").Select()
      oExcel.Workbooks.Application.ActiveCell.FormulaR1C1 = "'" & MonthName(dFirstMonth.Month, False) & " " & dFirstMonth.Year.ToString

      oExcel.Workbooks.Application.Range("B4").Select()
      oExcel.Workbooks.Application.ActiveCell.FormulaR1C1 = sDatabaseName
      frmProgressBar.ProgressBar1.PerformStep()
      xDayHeader = 0
      Do
        oExcel.Workbooks.Application.Range(Chr(nColumnPostion + xDayHeader).ToString & nRowPostion.ToString).Select()
        oExcel.Workbooks.Application.ActiveCell.FormulaR1C1 = (Schedule.Dates(xDayHeader).DayOfWeek.ToString).Substring(0, 3) & ", " & Schedule.Dates(xDayHeader).ToShortDateString
        ColorActiveCell(1, -0.499984740745262)
        xDayHeader += 1
      Loop Until xDayHeader > 6
      nRowPostion += 1
      frmProgressBar.ProgressBar1.PerformStep()
      nCurrentMonth = 0
      PopulateWeek(Schedule, 0, 7, sFontName, sFontSize, lShowTime, frmProgressBar)
      Do While frmProgressBar.ProgressBar1.Value < frmProgressBar.ProgressBar1.Maximum
        frmProgressBar.ProgressBar1.PerformStep()
        frmProgressBar.Invalidate()
        Application.DoEvents()
      Loop
      frmProgressBar.Close()
      oExcel.WindowState = Microsoft.Office.Interop.Excel.XlWindowState.xlNormal
      oExcel.ActiveWindow.SelectedSheets.PrintPreview()
    Catch ex As Exception
      If frmProgressBar IsNot Nothing Then frmProgressBar.Close()
      LogError.Write(ex, "PrintPreviewWeek")
    End Try
  End Sub
  ''' <summary>
  ''' Exports a month. Row 5 gets weekday names only, then PopulateWeek runs once per schedule week
  ''' with offset nCount. Each week lands under the previous one because PopulateWeek advances the
  ''' shared row cursor.
  ''' </summary>
  Public Shared Sub PrintPreviewMonth(ByVal Schedule As Janus.Windows.Schedule.Schedule, ByVal sDatabaseName As String, ByVal sTemplatename As String, ByVal dFirstMonth As Date, ByVal sFontName As String, ByVal sFontSize As String, ByVal lShowTime As Boolean)
    Dim frmProgressBar As Gallanex.Common.Utilities.frmProgressBarDual
    Dim nCount As Integer
    Try
      frmProgressBar = New Gallanex.Common.Utilities.frmProgressBarDual
      frmProgressBar.Text = "Exporting to Excel"
      frmProgressBar.lblBottom.Text = "Populating Week"
      frmProgressBar.ProgressBar1.Maximum = 10
      frmProgressBar.ProgressBar1.Value = 0
      frmProgressBar.Visible = True
      frmProgressBar.Show()
      frmProgressBar.Refresh()
      frmProgressBar.ProgressBar1.PerformStep()
      If IO.File.Exists(sTemplatename) = False Then
        MessageBox.Show("Template is missing: " & sTemplatename, "Calendar Template", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        oExcel.Workbooks.Application.Workbooks.Add()
      Else
        oExcel.Workbooks.Open(sTemplatename)
      End If
      nColumnPostion = 66
      nRowPostion = 5
      frmProgressBar.ProgressBar1.PerformStep()
      ' Put the Database name in
      oExcel.Workbooks.Application.Range("B3").Select()
      oExcel.Workbooks.Application.ActiveCell.FormulaR1C1 = "'" & MonthName(dFirstMonth.Month, False) & " " & dFirstMonth.Year.ToString

      oExcel.Workbooks.Application.Range("B4").Select()
      oExcel.Workbooks.Application.ActiveCell.FormulaR1C1 = sDatabaseName
      frmProgressBar.ProgressBar1.PerformStep()
      xDayHeader = 0
      Do
        oExcel.Workbooks.Application.Range(Chr(nColumnPostion + xDayHeader).ToString & nRowPostion.ToString).Select()
        ' Full day name from the first seven dates, for example "Monday". The dates themselves
        ' appear on each week's date row.
        oExcel.Workbooks.Application.ActiveCell.FormulaR1C1 = (Schedule.Dates(xDayHeader).DayOfWeek.ToString)
        ColorActiveCell(1, -0.499984740745262)
        xDayHeader += 1
      Loop Until xDayHeader > 6
      nRowPostion += 1
      nCurrentMonth = 0
      ' Week nCount reads Schedule.Dates(nCount * 7) through Schedule.Dates(nCount * 7 + 6), so
      ' the schedule needs Weeks * 7 dates.
      For nCount = 0 To Schedule.Weeks - 1
        frmProgressBar.ProgressBar1.PerformStep()
        PopulateWeek(Schedule, nCount, 7, sFontName, sFontSize, lShowTime, frmProgressBar)
      Next nCount
      Do While frmProgressBar.ProgressBar1.Value < frmProgressBar.ProgressBar1.Maximum
        frmProgressBar.ProgressBar1.PerformStep()
        frmProgressBar.Invalidate()
        Application.DoEvents()
      Loop
      frmProgressBar.Close()
      oExcel.WindowState = Microsoft.Office.Interop.Excel.XlWindowState.xlNormal
      oExcel.ActiveWindow.SelectedSheets.PrintPreview()
    Catch ex As Exception
      If frmProgressBar IsNot Nothing Then frmProgressBar.Close()
      LogError.Write(ex, "PrintPreviewMonth")
    End Try
  End Sub
  ''' <summary>
  ''' Writes one week block starting at row nRowPostion: a date row, then one row per appointment
  ''' line with a cell per day. Day offset d of week w reads Schedule.Dates(d + w * 7); for example,
  ''' week 2 day 3 is index 17. Each step that can fail is logged and skipped, so one bad cell does
  ''' not stop the export.
  ''' </summary>
  Public Shared Sub PopulateWeek(ByVal Schedule As Janus.Windows.Schedule.Schedule, ByVal WeekCounter As Integer, ByVal nNumberOfDaysinWeek As Integer, ByVal sFontName As String, ByVal sFontSize As String, ByVal lShowTime As Boolean, ByVal oProgressDual As Gallanex.Common.Utilities.frmProgressBarDual)
    Dim Sundaydata() As ScheduleAppointment
    Dim MondayData() As ScheduleAppointment
    Dim Tuesdaydata() As ScheduleAppointment
    Dim WednesdayData() As ScheduleAppointment
    Dim ThursdayData() As ScheduleAppointment
    Dim FridayData() As ScheduleAppointment
    Dim SaturdayDataData() As ScheduleAppointment
    Dim nMaxData As Integer
    Dim nDayAppointmentLine As Integer
    Dim nWeekDay As Integer
    Dim sWordWrapFontName As String
    Dim nWordWrapFontSize As Integer
    Try
      ' The second bar tracks appointment lines within this week and is reset for each week.
      oProgressDual.ProgressBar2.Value = 0
      ' The label shows the first date of this week, Schedule.Dates(WeekCounter * 7).
      oProgressDual.lblBottom.Text = "Activities begining " & Schedule.Dates(0 + (WeekCounter * 7)).Date.ToShortDateString
      oProgressDual.Invalidate()
      Application.DoEvents()
      Try
        ' Put Date of Month in Top we are up to the row with Headings
        For xDayHeader = 0 To nNumberOfDaysinWeek - 1
          ' Uses the shared xDayHeader field as the loop variable, with the same column mapping as
          ' the headings.
          oExcel.Workbooks.Application.Range(Chr(nColumnPostion + xDayHeader).ToString & nRowPostion.ToString).Select()
          ' nCurrentMonth keeps its value across the weeks of one export. The first cell whose month
          ' differs from the last one seen shows the month name with the day, for example "March
          ' 1". Other cells show only the day number and get the header border.
          If nCurrentMonth <> Schedule.Dates(xDayHeader + (WeekCounter * 7)).Month Then
            nCurrentMonth = Schedule.Dates(xDayHeader + (WeekCounter * 7)).Month
            oExcel.Workbooks.Application.ActiveCell.FormulaR1C1 = "'" & MonthName(nCurrentMonth, False) & " " & Schedule.Dates(xDayHeader + (WeekCounter * 7)).Day.ToString
          Else
            oExcel.Workbooks.Application.ActiveCell.FormulaR1C1 = Schedule.Dates(xDayHeader + (WeekCounter * 7)).Day.ToString
            ColorActiveCell(1, -0.499984740745262)
          End If
        Next xDayHeader
      Catch ex As Exception
        LogError.Write(ex, "PopulateWeek:Dates")
      End Try
      Sundaydata = Nothing
      MondayData = Nothing
      Tuesdaydata = Nothing
      WednesdayData = Nothing
      ThursdayData = Nothing
      FridayData = Nothing
      SaturdayDataData = Nothing
      nMaxData = 0
      ' Fetches appointments only for the first nNumberOfDaysinWeek day offsets. nMaxData becomes
      ' the largest day count, taken as the last element after sorting; with counts 2, 5, 0, 1, 3,
      ' 0, 4 it is 5.
      Select Case nNumberOfDaysinWeek
        Case 7
          Sundaydata = Gallanex.Common.GridEx.ScheduleFunctions.GetAppointments(Schedule, Schedule.Dates(0 + (WeekCounter * 7)))
          MondayData = Gallanex.Common.GridEx.ScheduleFunctions.GetAppointments(Schedule, Schedule.Dates(1 + (WeekCounter * 7)))
          Tuesdaydata = Gallanex.Common.GridEx.ScheduleFunctions.GetAppointments(Schedule, Schedule.Dates(2 + (WeekCounter * 7)))
          WednesdayData = Gallanex.Common.GridEx.ScheduleFunctions.GetAppointments(Schedule, Schedule.Dates(3 + (WeekCounter * 7)))
          ThursdayData = Gallanex.Common.GridEx.ScheduleFunctions.GetAppointments(Schedule, Schedule.Dates(4 + (WeekCounter * 7)))
          FridayData = Gallanex.Common.GridEx.ScheduleFunctions.GetAppointments(Schedule, Schedule.Dates(5 + (WeekCounter * 7)))
          SaturdayDataData = Gallanex.Common.GridEx.ScheduleFunctions.GetAppointments(Schedule, Schedule.Dates(6 + (WeekCounter * 7)))
          Dim sizes() As Integer = New Integer() {Sundaydata.Length, MondayData.Length, Tuesdaydata.Length, WednesdayData.Length, ThursdayData.Length, FridayData.Length, SaturdayDataData.Length}
          Array.Sort(sizes)
          nMaxData = sizes(6)
        Case 6
          Sundaydata = Gallanex.Common.GridEx.ScheduleFunctions.GetAppointments(Schedule, Schedule.Dates(0 + (WeekCounter * 7)))
          MondayData = Gallanex.Common.GridEx.ScheduleFunctions.GetAppointments(Schedule, Schedule.Dates(1 + (WeekCounter * 7)))
          Tuesdaydata = Gallanex.Common.GridEx.ScheduleFunctions.GetAppointments(Schedule, Schedule.Dates(2 + (WeekCounter * 7)))
          WednesdayData = Gallanex.Common.GridEx.ScheduleFunctions.GetAppointments(Schedule, Schedule.Dates(3 + (WeekCounter * 7)))
          ThursdayData = Gallanex.Common.GridEx.ScheduleFunctions.GetAppointments(Schedule, Schedule.Dates(4 + (WeekCounter * 7)))
          FridayData = Gallanex.Common.GridEx.ScheduleFunctions.GetAppointments(Schedule, Schedule.Dates(5 + (WeekCounter * 7)))
          Dim sizes() As Integer = New Integer() {Sundaydata.Length, MondayData.Length, Tuesdaydata.Length, WednesdayData.Length, ThursdayData.Length, FridayData.Length}
          Array.Sort(sizes)
          nMaxData = sizes(5)
        Case 5
          Sundaydata = Gallanex.Common.GridEx.ScheduleFunctions.GetAppointments(Schedule, Schedule.Dates(0 + (WeekCounter * 7)))
          MondayData = Gallanex.Common.GridEx.ScheduleFunctions.GetAppointments(Schedule, Schedule.Dates(1 + (WeekCounter * 7)))
          Tuesdaydata = Gallanex.Common.GridEx.ScheduleFunctions.GetAppointments(Schedule, Schedule.Dates(2 + (WeekCounter * 7)))
          WednesdayData = Gallanex.Common.GridEx.ScheduleFunctions.GetAppointments(Schedule, Schedule.Dates(3 + (WeekCounter * 7)))
          ThursdayData = Gallanex.Common.GridEx.ScheduleFunctions.GetAppointments(Schedule, Schedule.Dates(4 + (WeekCounter * 7)))
          Dim sizes() As Integer = New Integer() {Sundaydata.Length, MondayData.Length, Tuesdaydata.Length, WednesdayData.Length, ThursdayData.Length}
          Array.Sort(sizes)
          nMaxData = sizes(4)
        Case 4
          Sundaydata = Gallanex.Common.GridEx.ScheduleFunctions.GetAppointments(Schedule, Schedule.Dates(0 + (WeekCounter * 7)))
          MondayData = Gallanex.Common.GridEx.ScheduleFunctions.GetAppointments(Schedule, Schedule.Dates(1 + (WeekCounter * 7)))
          Tuesdaydata = Gallanex.Common.GridEx.ScheduleFunctions.GetAppointments(Schedule, Schedule.Dates(2 + (WeekCounter * 7)))
          WednesdayData = Gallanex.Common.GridEx.ScheduleFunctions.GetAppointments(Schedule, Schedule.Dates(3 + (WeekCounter * 7)))
          Dim sizes() As Integer = New Integer() {Sundaydata.Length, MondayData.Length, Tuesdaydata.Length, WednesdayData.Length}
          Array.Sort(sizes)
          nMaxData = sizes(3)
        Case 3
          Sundaydata = Gallanex.Common.GridEx.ScheduleFunctions.GetAppointments(Schedule, Schedule.Dates(0 + (WeekCounter * 7)))
          MondayData = Gallanex.Common.GridEx.ScheduleFunctions.GetAppointments(Schedule, Schedule.Dates(1 + (WeekCounter * 7)))
          Tuesdaydata = Gallanex.Common.GridEx.ScheduleFunctions.GetAppointments(Schedule, Schedule.Dates(2 + (WeekCounter * 7)))
          Dim sizes() As Integer = New Integer() {Sundaydata.Length, MondayData.Length, Tuesdaydata.Length}
          Array.Sort(sizes)
          nMaxData = sizes(2)
        Case 2
          Sundaydata = Gallanex.Common.GridEx.ScheduleFunctions.GetAppointments(Schedule, Schedule.Dates(0 + (WeekCounter * 7)))
          MondayData = Gallanex.Common.GridEx.ScheduleFunctions.GetAppointments(Schedule, Schedule.Dates(1 + (WeekCounter * 7)))
          Dim sizes() As Integer = New Integer() {Sundaydata.Length, MondayData.Length}
          Array.Sort(sizes)
          nMaxData = sizes(1)
        Case 1
          Sundaydata = Gallanex.Common.GridEx.ScheduleFunctions.GetAppointments(Schedule, Schedule.Dates(0 + (WeekCounter * 7)))
          nMaxData = Sundaydata.Length
      End Select
      ' Every week gets at least three lines, so a quiet week still gets a block of minimum
      ' height.
      If nMaxData < 3 Then nMaxData = 3
      nDayAppointmentLine = 0
      nWeekDay = 0
      ' Moves past the date row written above.
      nRowPostion += 1
      oProgressDual.ProgressBar2.Maximum = nMaxData
      ' Get Printers font preferences
      sWordWrapFontName = "Arial"
      nWordWrapFontSize = 9
      Try
        If sFontName <> String.Empty Then sWordWrapFontName = sFontName
        If sFontSize <> String.Empty Then nWordWrapFontSize = CInt(sFontSize)
      Catch ex As Exception
        LogError.Write(ex, "PopulateWeek:GET_WordWrapFontName")
      End Try
      ' Runs from 0 to nMaxData inclusive, which is nMaxData + 1 rows. Line nMaxData is past every
      ' day's list, so the block always ends with an empty row that carries the bottom border;
      ' with nMaxData 3 there are four rows.
      For nDayAppointmentLine = 0 To nMaxData Step 1
        oProgressDual.ProgressBar2.PerformStep()
        Try
          For nWeekDay = 0 To nNumberOfDaysinWeek - 1 Step 1
            Try
              oExcel.Workbooks.Application.Range(Chr(nColumnPostion + nWeekDay).ToString & nRowPostion.ToString).Select()
            Catch ex As Exception
              LogError.Write(ex, "PopulateWeek:Select_CELL")
            End Try
            Dim csAppointmentText As String = String.Empty
            Dim sApptTime As String = String.Empty
            ' Days with no appointment on this line keep these defaults, so their cell is written
            ' empty, or with only the separating space when times are shown.
            Dim Cleared As Boolean = False
            Try
              ' Offset 0 reads Sundaydata and so on by position. The arrays hold the days at
              ' offsets 0 to 6 of this week, whatever weekday those dates fall on.
              Select Case nWeekDay
                Case 0
                  If Sundaydata.Length > nDayAppointmentLine Then
                    csAppointmentText = GetAppointmentText(Sundaydata(nDayAppointmentLine))
                    sApptTime = GetTimeText(Sundaydata(nDayAppointmentLine))
                    ' GetAppointmentCleared runs last, so if it throws, the text and time are
                    ' already set and the cell is written without strikethrough.
                    Cleared = GetAppointmentCleared(Sundaydata(nDayAppointmentLine))
                  End If
                Case 1
                  If MondayData.Length > nDayAppointmentLine Then
                    csAppointmentText = GetAppointmentText(MondayData(nDayAppointmentLine))
                    sApptTime = GetTimeText(MondayData(nDayAppointmentLine))
                    Cleared = GetAppointmentCleared(MondayData(nDayAppointmentLine))
                  End If
                Case 2
                  If Tuesdaydata.Length > nDayAppointmentLine Then
                    csAppointmentText = GetAppointmentText(Tuesdaydata(nDayAppointmentLine))
                    sApptTime = GetTimeText(Tuesdaydata(nDayAppointmentLine))
                    Cleared = GetAppointmentCleared(Tuesdaydata(nDayAppointmentLine))
                  End If
                Case 3
                  If WednesdayData.Length > nDayAppointmentLine Then
                    csAppointmentText = GetAppointmentText(WednesdayData(nDayAppointmentLine))
                    sApptTime = GetTimeText(WednesdayData(nDayAppointmentLine))
                    Cleared = GetAppointmentCleared(WednesdayData(nDayAppointmentLine))
                  End If
                Case 4
                  If ThursdayData.Length > nDayAppointmentLine Then
                    csAppointmentText = GetAppointmentText(ThursdayData(nDayAppointmentLine))
                    sApptTime = GetTimeText(ThursdayData(nDayAppointmentLine))
                    Cleared = GetAppointmentCleared(ThursdayData(nDayAppointmentLine))
                  End If
                Case 5
                  If FridayData.Length > nDayAppointmentLine Then
                    csAppointmentText = GetAppointmentText(FridayData(nDayAppointmentLine))
                    sApptTime = GetTimeText(FridayData(nDayAppointmentLine))
                    Cleared = GetAppointmentCleared(FridayData(nDayAppointmentLine))
                  End If
                Case 6
                  If SaturdayDataData.Length > nDayAppointmentLine Then
                    csAppointmentText = GetAppointmentText(SaturdayDataData(nDayAppointmentLine))
                    sApptTime = GetTimeText(SaturdayDataData(nDayAppointmentLine))
                    Cleared = GetAppointmentCleared(SaturdayDataData(nDayAppointmentLine))
                  End If
              End Select
            Catch ex As Exception
              LogError.Write(ex, "PopulateWeek:What_DAY")
            End Try
            Try
              If lShowTime Then
                ' Gives, for example, "9:00 AM Team meeting Agenda" when times are shown.
                oExcel.Workbooks.Application.ActiveCell.FormulaR1C1 = sApptTime & " " & csAppointmentText
              Else
                ' Clearing the time makes the bold range below empty and starts the regular range
                ' at character 1.
                sApptTime = String.Empty
                oExcel.Workbooks.Application.ActiveCell.FormulaR1C1 = csAppointmentText
              End If
            Catch ex As Exception
              LogError.Write(ex, "PopulateWeek:Show_TIME")
            End Try
            Try
              ' Bolds the time part, characters 1 through its length. Strikethrough marks cleared
              ' appointments.
              With oExcel.Workbooks.Application.ActiveCell.Characters(Start:=1, Length:=sApptTime.Length).Font
                .Name = sWordWrapFontName
                .FontStyle = "Bold"
                .Size = nWordWrapFontSize
                .Strikethrough = Cleared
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
              ' Starts after the time and its separating space. For "9:00 AM" (7 characters)
              ' the details style begins at character 9.
              With oExcel.Workbooks.Application.ActiveCell.Characters(Start:=If(sApptTime.Length > 0, sApptTime.Length + 2, 1), Length:=csAppointmentText.Length).Font
                .Name = sWordWrapFontName
                .FontStyle = "Regular"
                .Size = nWordWrapFontSize
                .Strikethrough = Cleared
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
            Try
              ' Makes the selected cell wrap its text and align to the top, so multi-line entries
              ' stay inside the cell.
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
              ' Only weekday cells lose their fill. Saturday and Sunday cells keep whatever fill
              ' the cell already had.
              If Schedule.Dates(nWeekDay + (WeekCounter * 7)).DayOfWeek <> System.DayOfWeek.Saturday And Schedule.Dates(nWeekDay + (WeekCounter * 7)).DayOfWeek <> System.DayOfWeek.Sunday Then
                oExcel.Workbooks.Application.ActiveCell.Interior.ColorIndex = Excel.XlColorIndex.xlColorIndexNone
              End If
            Catch ex As Exception
              LogError.Write(ex, "PopulateWeek:Colorize_Weekends")
            End Try
            Try
              'diagonals
              oExcel.Workbooks.Application.Selection.Borders(Excel.XlBordersIndex.xlDiagonalDown).LineStyle = Excel.XlLineStyle.xlLineStyleNone
              oExcel.Workbooks.Application.Selection.Borders(Excel.XlBordersIndex.xlDiagonalUp).LineStyle = Excel.XlLineStyle.xlLineStyleNone
              'left
              oExcel.Workbooks.Application.Selection.Borders(Excel.XlBordersIndex.xlEdgeLeft).LineStyle = Excel.XlLineStyle.xlContinuous
              oExcel.Workbooks.Application.Selection.Borders(Excel.XlBordersIndex.xlEdgeLeft).ThemeColor = 10
              oExcel.Workbooks.Application.Selection.Borders(Excel.XlBordersIndex.xlEdgeLeft).TintAndShade = 0.599963377788629
              'right
              oExcel.Workbooks.Application.Selection.Borders(Excel.XlBordersIndex.xlEdgeRight).LineStyle = Excel.XlLineStyle.xlContinuous
              oExcel.Workbooks.Application.Selection.Borders(Excel.XlBordersIndex.xlEdgeRight).ThemeColor = 10
              oExcel.Workbooks.Application.Selection.Borders(Excel.XlBordersIndex.xlEdgeRight).TintAndShade = 0.599963377788629
              'bottom
              oExcel.Workbooks.Application.Selection.Borders(Excel.XlBordersIndex.xlEdgeBottom).LineStyle = Excel.XlLineStyle.xlContinuous
              oExcel.Workbooks.Application.Selection.Borders(Excel.XlBordersIndex.xlEdgeBottom).ThemeColor = 10
              oExcel.Workbooks.Application.Selection.Borders(Excel.XlBordersIndex.xlEdgeBottom).TintAndShade = 0.399945066682943
            Catch ex As Exception
              LogError.Write(ex, "PopulateWeek:SET_Borders")
            End Try
          Next nWeekDay
        Catch ex As Exception
          LogError.Write(ex, "PopulateWeek:day_appointments")
        End Try
        Try
          ' The final empty line of the block gets a bottom border with the same colour and tint
          ' that ColorActiveCell gives the header cells, closing off the week.
          If nDayAppointmentLine = nMaxData Then
            ' Show the bottom border
            For nWeekDay = 0 To nNumberOfDaysinWeek - 1 Step 1
              oExcel.Workbooks.Application.Range(Chr(nColumnPostion + nWeekDay).ToString & nRowPostion.ToString).Select()
              oExcel.Workbooks.Application.Selection.Borders(Excel.XlBordersIndex.xlEdgeBottom).LineStyle = Excel.XlLineStyle.xlContinuous
              oExcel.Workbooks.Application.Selection.Borders(Excel.XlBordersIndex.xlEdgeBottom).ThemeColor = 1
              oExcel.Workbooks.Application.Selection.Borders(Excel.XlBordersIndex.xlEdgeBottom).TintAndShade = -0.499984740745262
            Next nWeekDay
          End If
        Catch ex As Exception
          LogError.Write(ex, "PopulateWeek:SET_BottomBorder")
        End Try
        ' Advances past the row just written, on every line including the last.
        nRowPostion += 1
        'Release all highlighting
        Try
          ' For every line but the last, inserts a new sheet row at the cursor and pushes the rows
          ' below down, so the block grows without overwriting them. After the last line the
          ' cursor sits on the next existing row, where the next week's date row goes.
          If nDayAppointmentLine <> nMaxData Then
            oExcel.Workbooks.Application.Rows(nRowPostion.ToString & ":" & nRowPostion.ToString).Select()
            ' Clears copy mode so Insert adds an empty row instead of pasting copied cells.
            oExcel.Workbooks.Application.Application.CutCopyMode = False
            oExcel.Workbooks.Application.Selection.Insert()
          End If
        Catch ex As Exception
          LogError.Write(ex, "PopulateWeek:ADD_NewRow")
        End Try
      Next nDayAppointmentLine
    Catch ex As Exception
      LogError.Write(ex, "PopulateWeek")
    End Try
  End Sub
  ''' <summary>
  ''' Returns the schedule's appointments for the given date, as the per-day list that PopulateWeek
  ''' indexes by line.
  ''' </summary>
  Public Shared Function GetAppointments(ByVal Schedule As Janus.Windows.Schedule.Schedule, ByVal CalDate As Date) As Janus.Windows.Schedule.ScheduleAppointment()
    Return Schedule.GetAppointmentsFromDate(CalDate)
  End Function
  ''' <summary>
  ''' Joins subject and description, each trimmed, with one space; an empty description leaves a
  ''' trailing space.
  ''' </summary>
  Public Shared Function GetAppointmentText(ByVal mAppointment As Janus.Windows.Schedule.ScheduleAppointment) As String
    Return mAppointment.Text.Trim & " " & mAppointment.Description.Trim
  End Function
  ''' <summary>
  ''' Converts the appointment's "ACTIVITY IsCleared" value with CBool. PopulateWeek uses it to
  ''' strike through the text.
  ''' </summary>
  Public Shared Function GetAppointmentCleared(ByVal mAppointment As Janus.Windows.Schedule.ScheduleAppointment) As Boolean
    Return CBool(mAppointment.GetValue("ACTIVITY IsCleared"))
  End Function
  ''' <summary>
  ''' All-day appointments show "-" in place of a time. Others show the start time in the current
  ''' culture's short time format, for example "9:00 AM".
  ''' </summary>
  Public Shared Function GetTimeText(ByVal mAppointment As Janus.Windows.Schedule.ScheduleAppointment) As String
    If mAppointment.AllDayEvent = True Then Return "-"
    Return mAppointment.StartTime.ToShortTimeString
  End Function
End Class
