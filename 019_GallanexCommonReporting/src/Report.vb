' Runs saved report layouts without a user, delivers the results, and builds new report layouts
' from table descriptions. AutoRun loads a layout and may append a filter to its query. It then
' renders the report and either prints it after polling the printer's WMI status, or exports it to
' one of several formats. PostPrintAction then e-mails the exported file through SMTP or Outlook
' and may upload it by FTP. Failures go to EmailError, which logs them and mails an administrator
' using a per-user preference store under My Documents. The CreateReport overloads add styles, a
' parent detail band and nested child bands through the Init and AddColumn helpers, then save the
' layout.
Imports Gallanex.Common.Utilities
Imports System.Threading

Imports DevExpress.XtraRichEdit
Imports System.IO

Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraPrinting
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Data.SqlClient
Imports System.Data.Sql
Imports DevExpress.XtraReports
Imports System.Net.Mail
Imports System.Drawing.Printing


''' <summary>
''' Holds shared helpers only; the private CheckPrinter is the one member not declared Shared, so it
''' needs an instance to be called.
''' </summary>
Public Class Report
    ''' <summary>
    ''' Runs one scheduled report described by AutoRunRow. The row supplies the layout file
    ''' (ReportXfile), an optional filter (SQLRunCriteriaAppend), the action, printer name, output
    ''' type and path, the PDF and RTF split modes, and the e-mail and FTP settings read later by
    ''' PostPrintAction. Failures are reported through EmailError rather than thrown. True means the
    ''' run reached its end without an unhandled exception, even when a print was cancelled because
    ''' of printer status. False comes from a failed CreateDocument or from the outer handler.
    ''' </summary>
    Public Shared Function AutoRun(ByVal AutoRunRow As DataRow, ByVal ProductMode As GallanexEnumorators.ProductMode, ByVal TestMode As Boolean, ByVal TestModeEmail As String) As Boolean
        Try
            Cursor.Current = Cursors.WaitCursor


            'This code was gleaned from the post PrintOptions function on DevExpress help pages.  We are 
            'using these options to set the settings for the exports
            Dim o As PdfExportOptions
            Dim p As PdfPermissionsOptions
            Dim f As CsvExportOptions
            Dim l As HtmlExportOptions
            Dim n As MhtExportOptions
            Dim u As RtfExportOptions
            Dim v As TextExportOptions
            Dim w As XlsExportOptions
            Dim x As XlsxExportOptions
            Dim m As ImageExportOptions


            'Create the export options
            o = ExportOptions.pdfExportOptions(AutoRunRow)
            ' Every options object is built from the same row. Below, o feeds both PDF modes, f
            ' CSV, l both HTML types, n MHT, u RTF and its split loop, v text, w XLS, x XLSX, and
            ' m every image type.
            p = ExportOptions.PdfPermissionsOptions(AutoRunRow)
            f = ExportOptions.CsvExportOptions(AutoRunRow)
            l = ExportOptions.HtmlExportOptions(AutoRunRow)
            n = ExportOptions.MhtExportOptions(AutoRunRow)
            u = ExportOptions.RtfExportOptions(AutoRunRow)
            v = ExportOptions.TextExportOptions(AutoRunRow)
            w = ExportOptions.XlsExportOptions(AutoRunRow)
            x = ExportOptions.XlsxExportOptions(AutoRunRow)
            m = ExportOptions.ImageExportOptions(AutoRunRow)

            ' The store sits under My Documents, in a fixed folder with a subfolder named after
            ' the running assembly. PostPrintAction and EmailError open it with the same
            ' expression, so defaults seeded here are what they read.
            Dim PrefStandalone As New Preferences_StandAlone(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\" _
                             & "Gallanex Impact V5" & "\\" _
                             & My.Application.Info.AssemblyName & "\")


            ' Keeps its default value unless the Print action assigns it.
            Dim lPrinterStatus As ExportOptions.PrinterStatus


            'Set the default values if it does not exists
            If PrefStandalone.GetValue("PrinterStatus.Override") = String.Empty Then PrefStandalone.SetValue("PrinterStatus.Override", "FALSE")
            If PrefStandalone.GetValue("PrinterStatus.WaitForQueInMinutes") = String.Empty Then PrefStandalone.SetValue("PrinterStatus.WaitForQueInMinutes", "15")


            ' Only the RTF split branch assigns this, from the number of lines in its page list.
            Dim PageNumber As Integer

            'Create the report
            Dim prtz As New Gallanex.ReportDesigner.XtraReportACT

            ' The layout named in ReportXfile is loaded before anything reads QueryString or
            ' Watermark, because both come from the loaded layout.
            prtz.LoadLayout(AutoRunRow("ReportXfile"))
            Dim s As String

            'Set our print tool parameters
            Dim rpztx As New ReportPrintTool(prtz)
            ' The status dialog shows rendering progress. The margins warning is turned off so
            ' that a layout outside the printable area does not stop an unattended run with a
            ' prompt.
            rpztx.PrintingSystem.ShowPrintStatusDialog = True
            rpztx.PrintingSystem.ShowMarginsWarning = False


            'Remove the water mark on Expired dates
            If True Then
                ' Only a watermark whose text matches exactly is cleared; any other watermark
                ' prints as designed. The enclosing If True always runs.
                If prtz.Watermark.Text = "Impact Trial Mode" Then prtz.Watermark.Text = String.Empty
            End If


            'Does this report have an append to the where string
            Try
                ' A DBNull or empty criterion leaves the query as loaded. QueryString is assigned
                ' only by single complete expressions, so if this step fails the query is either
                ' unchanged or fully rewritten; the error is mailed and the run continues.
                If AutoRunRow("SQLRunCriteriaAppend") IsNot DBNull.Value Then
                    If AutoRunRow("SQLRunCriteriaAppend") <> String.Empty Then
                        ' The test only looks for "WHERE " anywhere in the upper-cased query, so a
                        ' WHERE inside a subquery also turns the append into AND. Example: "SELECT
                        ' * FROM T" plus "X=1" gives "SELECT * FROM T WHERE X=1"; if WHERE is
                        ' already present, "... WHERE A=1 ORDER BY N" gives "... WHERE (A=1 ) AND
                        ' (X=1) ORDER BY N". Where the clause's brackets don't balance (that WHERE
                        ' is inside a subquery), it is left bare and only the condition is bracketed.
                        If prtz.QueryString.ToUpper.IndexOf("WHERE ") = -1 Then
                            prtz.QueryString = prtz.QueryString + " WHERE " + AutoRunRow("SQLRunCriteriaAppend")
                        Else
                            ' The query is cut at the first "WHERE ", found without regard to
                            ' case. The head keeps everything before it, and the tail starts at
                            ' WHERE itself, which is why Substring(6) below skips exactly the six
                            ' characters of "WHERE ".
                            Dim QueryStringASFROMWHERE As String = prtz.QueryString.Substring(0, prtz.QueryString.ToUpper.IndexOf("WHERE "))
                            Dim QueryStringASWHERE As String = prtz.QueryString.Substring(prtz.QueryString.ToUpper.IndexOf("WHERE "))
                            Dim WhereOpen As String = "WHERE (", WhereClose As String = ") AND ("
                            ' Comparing the numbers of pieces from the two splits compares the
                            ' counts of "(" and ")" in the tail. For a tail ending "A=1 AND (B=2",
                            ' the splits give 2 and 1 pieces, so the clause is not wrapped in
                            ' brackets.
                            If QueryStringASWHERE.Split("("c).Length <> QueryStringASWHERE.Split(")"c).Length Then WhereOpen = "WHERE " : WhereClose = " AND ("
                            ' Without ORDER BY, the filter and its closing bracket end the query.
                            ' With ORDER BY, that tail is cut off and put back after the closing
                            ' bracket, so the sort still applies to the filtered result.
                            If QueryStringASWHERE.ToUpper.IndexOf("ORDER BY ") = -1 Then
                                prtz.QueryString = QueryStringASFROMWHERE + WhereOpen + QueryStringASWHERE.Substring(6) + WhereClose + AutoRunRow("SQLRunCriteriaAppend") + ")"
                            Else
                                prtz.QueryString = QueryStringASFROMWHERE + WhereOpen + QueryStringASWHERE.Substring(6, QueryStringASWHERE.ToUpper.IndexOf("ORDER BY ") - 6) + WhereClose + AutoRunRow("SQLRunCriteriaAppend") + ") " + QueryStringASWHERE.Substring(QueryStringASWHERE.ToUpper.IndexOf("ORDER BY "))
                            End If
                        End If
                    End If
                End If
            Catch ex As Exception
                ' The filter step is best effort: its error is mailed with the layout name, and
                ' rendering goes on.
                EmailError(ex, "AutoRunReport:SQLRunCriteriaAppend", AutoRunRow("ReportXfile"))
            End Try

            Try
                ' CreateDocument builds the pages that every export and print below uses. If it
                ' throws there is nothing to deliver, so both tools are disposed and False is
                ' returned.
                prtz.CreateDocument()
            Catch ex As Exception
                ' A particular assembly-load failure gets an explanatory text that ends with the
                ' plugins folder path, and that text is appended to the mailed description.
                ' Although the text ends in a question, no dialog is shown on this path. Any other
                ' failure is mailed with the plain context string.
                If ex.Message.StartsWith("Could not load file or assembly 'ActiveDatabaseSoftware.ActiveQueryBuilder, Version=1.17.8.380") Then
                    s = "Act! uses an older version of some 3rd party files. To run these reports close act! and copy these two files from the 'plugins' folder into the 'tools' folder."
                    s &= vbCr
                    s &= vbCr
                    s &= "ActiveDatabaseSoftware.ActiveQueryBuilder.dll" & vbCr
                    s &= "ActiveDatabaseSoftware.OLEDBMetadataProvider.dll"
                    s &= vbCr
                    s &= vbCr
                    s &= "Folder Location = " & Application.StartupPath & "\plugins\"
                    s &= vbCr
                    s &= vbCr
                    s &= vbCr
                    s &= "Close act and open the folder now?"

                    EmailError(ex, "AutoRunReport:CreateDocument: " & s, AutoRunRow("ReportXfile"))
                Else
                    EmailError(ex, "AutoRunReport:CreateDocument", AutoRunRow("ReportXfile"))
                End If
                rpztx.Dispose()
                prtz.Dispose()
                Return False
            End Try

            ' Stays Nothing unless the single-file PDF branch finds a data row. It is the row
            ' merged into the e-mail subject and bodies, so only that branch can personalise the
            ' mail.
            Dim localdatrow As DataRow
            localdatrow = Nothing
            ' Only the Print and ToFile actions do anything. Any other action value goes straight
            ' to disposal, and the method still returns True.
            Select Case AutoRunRow("action")
                Case ExportOptions.AutoAction.Print

                    ' Idle is the starting status. With the override set to TRUE the printer is
                    ' never queried, and the job goes straight to printing.
                    lPrinterStatus = ExportOptions.PrinterStatus.PrinterIdle

                    'Get override
                    If PrefStandalone.GetValue("PrinterStatus.Override") = String.Empty Then PrefStandalone.SetValue("PrinterStatus.Override", "FALSE")

                    'check for over ride.
                    If Not PrefStandalone.GetValue("PrinterStatus.Override") = "TRUE" Then
                        ' With the override off, the printer named in the row is queried once
                        ' before any waiting.
                        lPrinterStatus = GetPrinterStatus(AutoRunRow("actionprintername"))

                    End If

                    Dim lCnt As Integer = 0
                    ' lMaxTry starts at 5 and is replaced by the stored wait value. A non-numeric
                    ' preference makes Convert throw, and the empty handler keeps 5.
                    Dim lMaxTry As Integer = 5
                    Try
                        lMaxTry = Convert.ToInt32(PrefStandalone.GetValue("PrinterStatus.WaitForQueInMinutes"))

                    Catch ex As Exception

                    End Try

                    'Wait for the printer to come to its senses, one minute per try.
                    While (lPrinterStatus = ExportOptions.PrinterStatus.PrinterUnknown Or lPrinterStatus = ExportOptions.PrinterStatus.PrinterOther) And lCnt < lMaxTry
                        ' Only the Unknown and Other statuses are retried. Each pass sleeps a full
                        ' minute on the calling thread before asking again, so with the seeded
                        ' value of 15 a printer stuck in Other can hold the run for up to 15
                        ' minutes. A stored value of 0 skips the wait entirely.
                        Thread.Sleep(1000 * 60)
                        lPrinterStatus = GetPrinterStatus(AutoRunRow("actionprintername"))
                        lCnt = lCnt + 1
                    End While

                    ' Idle, Printing and WarmingUp count as ready. Every other status, including
                    ' Unknown or Other still present after the wait, cancels the print and mails
                    ' the status name.
                    If lPrinterStatus = ExportOptions.PrinterStatus.PrinterIdle Or
                   lPrinterStatus = ExportOptions.PrinterStatus.PrinterPrinting Or
                   lPrinterStatus = ExportOptions.PrinterStatus.PrinterWarmingUp Then

                        ' A second print tool does the actual printing. CreateDocument(False)
                        ' rebuilds the pages, Print sends them to the printer named in the row,
                        ' and the tool is disposed straight afterwards.
                        Dim lPrinterTool As New ReportPrintTool(prtz)
                        lPrinterTool.Report.CreateDocument(False)
                        lPrinterTool.Print(AutoRunRow("actionprintername").ToString)
                        lPrinterTool.Dispose()
                    Else
                        EmailError(New Exception("Printer not ready :" & lPrinterStatus.ToString), "The printer returned the status of " & lPrinterStatus.ToString & " so the print job was cancelled.", AutoRunRow("ReportXfile"))
                    End If
                Case ExportOptions.AutoAction.ToFile

                    'if the drect dose not exist then create it
                    Dim PathOnly As String = Global.Gallanex.Common.Utilities.Computer.JustPath(AutoRunRow("actionoutputfilename"))
                    ' The output folder is created first so that every export below can write to
                    ' it. PathOnly also holds the folder used for the per-range files of the PDF
                    ' and RTF split modes.
                    If Not IO.Directory.Exists(PathOnly) Then IO.Directory.CreateDirectory(PathOnly)

                    ' DirectCast needs the stored value to unbox as this enum. Each branch exports
                    ' a file and passes the same output path to PostPrintAction, which checks that
                    ' the file exists before mailing or uploading it.
                    Select Case DirectCast(AutoRunRow("actionoutputtype"), ExportOptions.AutoActionOutputType)
                        Case ExportOptions.AutoActionOutputType.csv
                            ' CSV, image, HTML, XML and MHT pass Nothing as the merge row, so
                            ' their mails use the stored subject and body templates without
                            ' merging.
                            rpztx.PrintingSystem.ExportToCsv(AutoRunRow("actionoutputfilename"), f)
                            PostPrintAction(AutoRunRow, Nothing, AutoRunRow("actionoutputfilename"), TestMode, TestModeEmail)

                        ' All five image types share one options object, so the image format
                        ' written is decided by m, built from the row, not by which of these
                        ' values matched.
                        Case ExportOptions.AutoActionOutputType.gif,
                            ExportOptions.AutoActionOutputType.jpeg,
                            ExportOptions.AutoActionOutputType.bmp,
                            ExportOptions.AutoActionOutputType.Tif,
                            ExportOptions.AutoActionOutputType.png

                            rpztx.PrintingSystem.ExportToImage(AutoRunRow("actionoutputfilename"), m)
                            PostPrintAction(AutoRunRow, Nothing, AutoRunRow("actionoutputfilename"), TestMode, TestModeEmail)

                        Case ExportOptions.AutoActionOutputType.html
                            rpztx.PrintingSystem.ExportToHtml(AutoRunRow("actionoutputfilename"), l)
                            PostPrintAction(AutoRunRow, Nothing, AutoRunRow("actionoutputfilename"), TestMode, TestModeEmail)

                        Case ExportOptions.AutoActionOutputType.xml

                            'Get the data set of the report.
                            Dim lDataSet As DataSet = DirectCast(prtz.DataSource, DataSet)

                            ' This branch writes the report's DataSource cast to a DataSet, so the
                            ' file holds the data rather than rendered pages. A source that is not
                            ' a DataSet makes DirectCast throw, and the outer handler reports it.
                            lDataSet.WriteXml(AutoRunRow("actionoutputfilename"))
                            PostPrintAction(AutoRunRow, Nothing, AutoRunRow("actionoutputfilename"), TestMode, TestModeEmail)

                        Case ExportOptions.AutoActionOutputType.Mht
                            rpztx.PrintingSystem.ExportToMht(AutoRunRow("actionoutputfilename"), n)
                            PostPrintAction(AutoRunRow, Nothing, AutoRunRow("actionoutputfilename"), TestMode, TestModeEmail)

                        Case ExportOptions.AutoActionOutputType.HTML_PageBreak
                            ' HTML_PageBreak uses the same call and the same options as html; any
                            ' page-break behaviour has to come from l.
                            rpztx.PrintingSystem.ExportToHtml(AutoRunRow("actionoutputfilename"), l)
                            PostPrintAction(AutoRunRow, Nothing, AutoRunRow("actionoutputfilename"), TestMode, TestModeEmail)

                        Case ExportOptions.AutoActionOutputType.PDF
                            ' pdfExportMode 0 writes one PDF. Mode 1 writes the full PDF plus one
                            ' file per page-break group. Any other value writes nothing here, and
                            ' PostPrintAction then reports a missing file unless a file already
                            ' exists at that path.
                            Select Case Convert.ToInt32(AutoRunRow("pdfExportMode"))
                                Case 0
                                    rpztx.PrintingSystem.ExportToPdf(AutoRunRow("actionoutputfilename"), o)

                                    'Now create the history record from the first page of the document
                                    Dim DV As New System.Data.DataView
                                    ' When the page-break column exists, the view keeps only rows
                                    ' numbered above 0 and sorts them by that number, so its first
                                    ' row belongs to the first group. Without the column, the view
                                    ' holds every current row of the first table in stored order.
                                    If DirectCast(prtz.DataSource, DataSet).Tables(0).Columns.Contains("ImpactReportPageBreakNumber") = False Then
                                        DV = New DataView(DirectCast(prtz.DataSource, DataSet).Tables(0), String.Empty, String.Empty, DataViewRowState.CurrentRows)
                                    Else
                                        DV = New DataView(DirectCast(prtz.DataSource, DataSet).Tables(0), "ImpactReportPageBreakNumber>0", "ImpactReportPageBreakNumber", DataViewRowState.CurrentRows)
                                    End If
                                    ' The view's first row supplies the field values for the e-mail
                                    ' merge. An empty view leaves localdatrow as Nothing, and the
                                    ' merge is skipped.
                                    If DV.Count > 0 Then
                                        localdatrow = DV(0).Row
                                    End If

                                Case 1
                                    ' Splitting needs the page-break column in the first table of
                                    ' the DataSet. Without it the job is cancelled with an error
                                    ' mail and no file is written.
                                    If DirectCast(prtz.DataSource, DataSet).Tables(0).Columns.Contains("ImpactReportPageBreakNumber") = False Then
                                        EmailError(New Exception("No page break was found on the report. One page break need to be added to the report to split into seperate documents."), "The print job was cancelled.", AutoRunRow("ReportXfile"))
                                    Else
                                        ' The whole document is exported first because the loop
                                        ' below narrows o.PageRange for each part.
                                        rpztx.PrintingSystem.ExportToPdf(AutoRunRow("actionoutputfilename"), o)
                                        Dim mostRecentBreak As Integer = 1
                                        Dim pageBreakNumber As Integer = 1
                                        Dim DV As New DataView(DirectCast(prtz.DataSource, DataSet).Tables(0), "ImpactReportPageBreakNumber>0", "ImpactReportPageBreakNumber", DataViewRowState.CurrentRows)
                                        ' Each row's break number is the last page of one group,
                                        ' and the next group starts one page later. With sorted
                                        ' break numbers 2 and 5, the first pass exports pages 1-2
                                        ' to 1.pdf and moves the start to 3. The second pass
                                        ' exports 3-5 to 3.pdf. A one-page group gets a
                                        ' single-number range such as "4".
                                        For Each i As DataRowView In DV
                                            pageBreakNumber = CInt(i.Row("ImpactReportPageBreakNumber"))
                                            If mostRecentBreak = pageBreakNumber Then
                                                o.PageRange = mostRecentBreak.ToString
                                            Else
                                                o.PageRange = mostRecentBreak.ToString & "-" & pageBreakNumber.ToString
                                            End If

                                            Dim FileName As String = String.Empty
                                            ' FileName is still the String.Empty instance here, so
                                            ' each part is named after the first page of its range
                                            ' and written into the output folder.
                                            If FileName IsNot String.Empty Then
                                                rpztx.PrintingSystem.ExportToPdf(PathOnly & "\" & FileName & ".pdf", o)
                                            Else
                                                rpztx.PrintingSystem.ExportToPdf(PathOnly & "\" & mostRecentBreak.ToString & ".pdf", o)
                                            End If
                                            ' The next group begins on the page after this row's
                                            ' break number.
                                            mostRecentBreak = 1 + pageBreakNumber
                                        Next


                                    End If

                            End Select

                            ' Both PDF modes share this call, and only mode 0 can have set
                            ' localdatrow. The file delivered is always the full PDF at the row's
                            ' output path.
                            PostPrintAction(AutoRunRow, localdatrow, AutoRunRow("actionoutputfilename"), TestMode, TestModeEmail)

                        Case ExportOptions.AutoActionOutputType.RTF
                            ' RTFExportMode 0 writes one file. Mode 1 also writes one file per
                            ' group listed in a text file in the temp folder named after the
                            ' report's DisplayName. Any other value writes nothing here.
                            Select Case Convert.ToInt32(AutoRunRow("RTFExportMode"))
                                Case 0
                                    rpztx.PrintingSystem.ExportToRtf(AutoRunRow("actionoutputfilename"), u)


                                Case 1
                                    rpztx.PrintingSystem.ExportToRtf(AutoRunRow("actionoutputfilename"), u)
                                    ' The group list is read here, not produced. If the file is
                                    ' missing, ReadAllText throws and the outer handler mails the
                                    ' failure. In each line that holds a comma, the text before
                                    ' the comma is the last page of a group and the text after it
                                    ' is a file name.
                                    Dim pstring As String = Path.GetTempPath() & "\" & prtz.DisplayName & ".txt"

                                    'Get the text by page
                                    Dim docText As String
                                    docText = My.Computer.FileSystem.ReadAllText(pstring)

                                    'Get the text page count
                                    PageNumber = docText.Split(vbCrLf).Length
                                    Dim FromPage As Integer = 1

                                    'For each page
                                    Dim iRecord As Integer
                                    Dim FileName As String

                                    Dim ToPage As Integer = 1
                                    ' Example: lines "3,Smith" and "5,Jones" export pages 1-3 to
                                    ' Smith.rtf and then 4-5 to Jones.rtf. A line without a comma
                                    ' changes nothing, because FromPage is recomputed from the
                                    ' unchanged ToPage. ToPage is filled by implicit conversion,
                                    ' so text before the comma that is not a number throws.
                                    For iRecord = 0 To docText.Split(vbCrLf).Length - 1
                                        'does it contains a comma
                                        If docText.Split(vbCrLf)(iRecord).ToString.Contains(",") Then
                                            ToPage = docText.Split(vbCrLf)(iRecord).Split(",")(0)
                                            'DO we have one or more?
                                            If FromPage = ToPage Then
                                                u.PageRange = FromPage.ToString
                                            Else
                                                u.PageRange = FromPage.ToString & "-" & ToPage.ToString
                                            End If

                                            'Get the file name
                                            FileName = docText.Split(vbCrLf)(iRecord).Split(",")(1)
                                            If FileName IsNot String.Empty Then
                                                rpztx.PrintingSystem.ExportToRtf(PathOnly & "\" & FileName & ".rtf", u)
                                            Else
                                                rpztx.PrintingSystem.ExportToRtf(PathOnly & "\" & FromPage.ToString & ".rtf", u)
                                            End If

                                        End If

                                        'Next group.
                                        FromPage = 1 + ToPage
                                    Next

                            End Select

                            ' As with PDF, the file mailed or uploaded is the full RTF at the
                            ' row's output path; the split files are only written to the folder.
                            PostPrintAction(AutoRunRow, localdatrow, AutoRunRow("actionoutputfilename"), TestMode, TestModeEmail)


                        Case ExportOptions.AutoActionOutputType.txt
                            rpztx.PrintingSystem.ExportToText(AutoRunRow("actionoutputfilename"), v)
                            ' For text and spreadsheet output localdatrow is still Nothing at this
                            ' point, since only the PDF branch assigns it.
                            PostPrintAction(AutoRunRow, localdatrow, AutoRunRow("actionoutputfilename"), TestMode, TestModeEmail)

                        Case ExportOptions.AutoActionOutputType.xls
                            rpztx.PrintingSystem.ExportToXls(AutoRunRow("actionoutputfilename"), w)
                            PostPrintAction(AutoRunRow, localdatrow, AutoRunRow("actionoutputfilename"), TestMode, TestModeEmail)

                        Case ExportOptions.AutoActionOutputType.xlsx
                            rpztx.PrintingSystem.ExportToXlsx(AutoRunRow("actionoutputfilename"), x)
                            PostPrintAction(AutoRunRow, localdatrow, AutoRunRow("actionoutputfilename"), TestMode, TestModeEmail)

                    End Select
            End Select


            ' Both tools are disposed on this path and after a failed CreateDocument.
            rpztx.Dispose()
            prtz.Dispose()
            Return True
        Catch ex As Exception
            ' Any exception not handled above is mailed with the layout name and turns the result
            ' into False.
            EmailError(ex, "AutoRunReport", AutoRunRow("ReportXfile"))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Delivers a finished file. When the file exists, it is optionally e-mailed (as the body for
    ''' option 0, as an attachment for option 1) and then optionally uploaded by FTP. When it does
    ''' not exist, only an error mail is sent. ReportRow, when not Nothing, fills the
    ''' &lt;&lt;field&gt;&gt; markers in the subject and bodies. Each delivery step has its own
    ''' handler, so a failed e-mail does not stop the upload. In test mode, failures are shown in a
    ''' message box instead of being logged and mailed.
    ''' </summary>
    Public Shared Sub PostPrintAction(ByVal StartUpRow As DataRow,
                                      ByVal ReportRow As DataRow,
                                      ByVal ReportFileName As String,
                                      ByVal TestMode As Boolean,
                                      ByVal TestModeEmail As String)
        Try
            'Create the name of the Export file. We have to build up the name because we are exporting more than one file if there 
            'is a FileNameBookMark01 assigned in the Query. Otherwise the file name may be static and we just use the datarow returned.

            If IO.File.Exists(ReportFileName) Then

                ' Opens the same preference store as AutoRun to read the mail client, sender and
                ' SMTP settings.
                Dim PrefStandalone As New Preferences_StandAlone(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\" _
                             & "Gallanex Impact V5" & "\\" _
                             & My.Application.Info.AssemblyName & "\")

                ' A stored value of "0" selects SMTP and any other value selects Outlook; the If
                ' below always overwrites this starting value.
                Dim emailclient As ExportOptions.EmailClient = ExportOptions.EmailClient.OutLook
                If PrefStandalone.GetValue("EmailClient") Is String.Empty Then PrefStandalone.SetValue("EmailClient", CStr(0))
                If PrefStandalone.GetValue("EmailClient") = "0" Then
                    emailclient = ExportOptions.EmailClient.SMTP
                Else
                    emailclient = ExportOptions.EmailClient.OutLook
                End If

                ' EMAILEmail and EMAILOption are compared through implicit conversion, so the row
                ' must hold values that convert to Boolean and to a number. An EMAILOption other
                ' than 0 or 1 sends nothing.
                If StartUpRow("EMAILEmail") = True Then
                    If StartUpRow("EMAILOption") = 0 Then
                        'EMAIL BOX
                        If ReportFileName.ToUpper.EndsWith(".HTML") Then
                            Try

                                'Email this file
                                Dim Emailto As String = StartUpRow("EMAILTo")
                                Dim Emailcc As String = StartUpRow("EMAILCc")
                                Dim Emailbcc As String = StartUpRow("EMAILBcc")
                                Dim BodySubject As String = StartUpRow("EMAILSubject")
                                ' BodyAsHTML is a String holding "True" or "False", and it
                                ' converts back to Boolean for the EMAILAsPlaintext parameter.
                                ' Setting it to False below therefore means the HTML body is sent.
                                Dim BodyAsHTML As String = True
                                Dim BodyHTML As String = StartUpRow("EMAILBodyHTML")
                                'Use the html from the file
                                BodyHTML = Global.Gallanex.Common.Utilities.Computer.GetTextFromFile(ReportFileName)
                                BodyAsHTML = False
                                Dim BodyText As String = StartUpRow("EMAILBodyText")

                                'Get the images from the folder
                                Dim folderName As String = IO.Directory.GetParent(ReportFileName).FullName & "\" & System.IO.Path.GetFileNameWithoutExtension(ReportFileName) & "_files\"
                                ' Starts as a one-slot array holding Nothing, which is what gets
                                ' passed on when the folder is missing; the Outlook sender skips
                                ' Nothing entries.
                                Dim images(0) As String
                                If System.IO.Directory.Exists(folderName) Then
                                    Dim pngFiles() As String = System.IO.Directory.GetFiles(folderName, "*.png")
                                    Dim jpgFiles() As String = System.IO.Directory.GetFiles(folderName, "*.jpg")
                                    Dim gifFiles() As String = System.IO.Directory.GetFiles(folderName, "*.gif")
                                    Dim bmpFiles() As String = System.IO.Directory.GetFiles(folderName, "*.bmp")
                                    Dim tifFiles() As String = System.IO.Directory.GetFiles(folderName, "*.tif")
                                    Dim numberOfItems As Integer = 0
                                    numberOfItems = pngFiles.Length
                                    numberOfItems = numberOfItems + jpgFiles.Length
                                    numberOfItems = numberOfItems + gifFiles.Length
                                    numberOfItems = numberOfItems + bmpFiles.Length
                                    numberOfItems = numberOfItems + tifFiles.Length
                                    ' The total minus one is the upper bound for ReDim. Two PNG
                                    ' files and one JPG give ReDim images(2), which is three
                                    ' slots. An empty folder gives images(-1), a zero-length
                                    ' array.
                                    numberOfItems = numberOfItems - 1
                                    ReDim images(numberOfItems)
                                    Dim curCount As Integer = 0
                                    Dim output As String
                                    ' Slots are filled type by type in the order PNG, JPG, GIF,
                                    ' BMP, TIF, with curCount as the running index.
                                    For Each output In pngFiles
                                        images(curCount) = output
                                        curCount = curCount + 1
                                    Next output
                                    For Each output In jpgFiles
                                        images(curCount) = output
                                        curCount = curCount + 1
                                    Next output
                                    For Each output In gifFiles
                                        images(curCount) = output
                                        curCount = curCount + 1
                                    Next output
                                    For Each output In bmpFiles
                                        images(curCount) = output
                                        curCount = curCount + 1
                                    Next output
                                    For Each output In tifFiles
                                        images(curCount) = output
                                        curCount = curCount + 1
                                    Next output
                                End If

                                'Merge the report values into the subject and body
                                If Not ReportRow Is Nothing Then
                                    ' The subject and plain text use the << >> markers and the
                                    ' HTML body uses the entity-encoded form. Each is merged from
                                    ' the stored template, not from its current value.
                                    BodySubject = MergeStringUsingBrackets(StartUpRow("EMAILSubject"), ReportRow)
                                    BodyHTML = MergeHTMLUsingBrackets(StartUpRow("EMAILBodyHTML"), ReportRow)
                                    BodyText = MergeStringUsingBrackets(StartUpRow("EMAILBodyText"), ReportRow)
                                End If

                                Dim FromAddress As String = PrefStandalone.GetValue("FromAddress")
                                Dim SMTPAttachment As String = String.Empty

                                ' The stored SMTP host, user name and password are decrypted
                                ' before use, while the port is kept as plain text. They are read
                                ' even when Outlook sends the mail.
                                Dim SMTPClient As String = Global.Gallanex.Common.Utilities.Security.Decrypt(PrefStandalone.GetValue("SMTPClient"))
                                Dim SMTPUserName As String = Global.Gallanex.Common.Utilities.Security.Decrypt(PrefStandalone.GetValue("SMTPUserName"))
                                Dim SMTPPassword As String = Global.Gallanex.Common.Utilities.Security.Decrypt(PrefStandalone.GetValue("SMTPPassword"))
                                Dim SMTPPort As String = PrefStandalone.GetValue("SMTPPort")


                                ' SMTPAttachment is empty in this branch. The SMTP sender attaches
                                ' only a path that exists, and the Outlook sender attaches only
                                ' paths that exist, so neither attaches anything here.
                                If emailclient = ExportOptions.EmailClient.OutLook Then
                                    ' Outlook gets the image list so it can attach the images and
                                    ' point the HTML at them. TestMode fills both its preview and
                                    ' its test-mode parameters, so a test run displays the draft
                                    ' instead of sending it. The SMTP path gets no images, and in
                                    ' test mode it sends only to TestModeEmail.
                                    SendReportEmailviaOutLook(ReportFileName, Emailto, Emailcc, Emailbcc, BodySubject, BodyHTML, BodyText, BodyAsHTML, FromAddress, SMTPAttachment, SMTPClient, SMTPUserName, SMTPPassword, images, TestMode, TestMode)
                                Else
                                    SendReportEmailviaSMTP(ReportFileName, Emailto, Emailcc, Emailbcc, BodySubject, BodyHTML, BodyText, BodyAsHTML, FromAddress, SMTPAttachment, SMTPClient, SMTPPort, SMTPUserName, SMTPPassword, TestMode, TestModeEmail)
                                End If
                            Catch ex As Exception
                                ' Test runs show the error. Live runs log it and mail it, passing
                                ' the option value where a layout file name is normally given.
                                If TestMode Then
                                    MessageBox.Show("Email As Body" & vbCr & vbCr & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Else
                                    LogError.Write(ex, "Email As Body")
                                    EmailError(ex, "Email As Body", StartUpRow("EMAILOption").ToString)
                                End If
                            End Try
                        Else
                            If TestMode Then
                                MessageBox.Show("Error in Email As Body: The file type must be set to 'EMAIL - Email Body", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Else
                                LogError.Write(New Exception("Error in Email As Body: The file type must be set to 'EMAIL - Email Body"), "Email As Body")
                                EmailError(New Exception("Error in Email As Body: The file type must be set to 'EMAIL - Email Body"), "Email As Body", StartUpRow("EMAILOption").ToString)
                            End If
                        End If

                    ElseIf StartUpRow("EMAILOption") = 1 Then
                        'AS ATTACHMENT
                        Try

                            'Email this file
                            Dim Emailto As String = StartUpRow("EMAILTo")
                            Dim Emailcc As String = StartUpRow("EMAILCc")
                            Dim Emailbcc As String = StartUpRow("EMAILBcc")
                            Dim BodySubject As String = StartUpRow("EMAILSubject")

                            Dim BodyHTML As String = StartUpRow("EMAILBodyHTML")
                            Dim BodyText As String = StartUpRow("EMAILBodyText")

                            'Merge the report values into the subject and body
                            If Not ReportRow Is Nothing Then
                                BodySubject = MergeStringUsingBrackets(StartUpRow("EMAILSubject"), ReportRow)
                                BodyHTML = MergeHTMLUsingBrackets(StartUpRow("EMAILBodyHTML"), ReportRow)
                                BodyText = MergeStringUsingBrackets(StartUpRow("EMAILBodyText"), ReportRow)
                            End If


                            ' The SMTP sender uses this as the From address.
                            Dim FromAddress As String = PrefStandalone.GetValue("FromAddress")

                            ' The attachment is the exported file, unless EMAILAttachmentName is
                            ' set; in that case a renamed copy beside it is attached and the
                            ' original is kept.
                            Dim SMTPAttachment As String = ReportFileName

                            'Rename the file to the given description.
                            If Not StartUpRow("EMAILAttachmentName") = String.Empty Then
                                ' The copy keeps the original extension and overwrites any earlier
                                ' copy of the same name.
                                Dim NewFileName As String = Global.Gallanex.Common.Utilities.Computer.JustPath(ReportFileName) + "\" + StartUpRow("EMAILAttachmentName") + Global.Gallanex.Common.Utilities.Computer.JustExtension(ReportFileName)
                                IO.File.Copy(ReportFileName, NewFileName, True)
                                SMTPAttachment = NewFileName
                            End If


                            ' Here the string is "True", which converts to EMAILAsPlaintext =
                            ' True. Attachment mails therefore carry BodyText as the SMTP body, or
                            ' a plain-format body in Outlook.
                            Dim BodyAsHTML As String = True

                            Dim SMTPClient As String = Global.Gallanex.Common.Utilities.Security.Decrypt(PrefStandalone.GetValue("SMTPClient"))
                            Dim SMTPUserName As String = Global.Gallanex.Common.Utilities.Security.Decrypt(PrefStandalone.GetValue("SMTPUserName"))
                            Dim SMTPPassword As String = Global.Gallanex.Common.Utilities.Security.Decrypt(PrefStandalone.GetValue("SMTPPassword"))
                            Dim SMTPPort As String = PrefStandalone.GetValue("SMTPPort")

                            If emailclient = ExportOptions.EmailClient.OutLook Then
                                ' No images are passed for attachments. Outlook splits
                                ' SMTPAttachment on commas, while the SMTP sender attaches it as
                                ' one path.
                                SendReportEmailviaOutLook(ReportFileName, Emailto, Emailcc, Emailbcc, BodySubject, BodyHTML, BodyText, BodyAsHTML, FromAddress, SMTPAttachment, SMTPClient, SMTPUserName, SMTPPassword, Nothing, TestMode, TestMode)

                            Else
                                ' The SMTP sender attaches the file only if it exists, which the
                                ' copy above ensures for a renamed attachment.
                                SendReportEmailviaSMTP(ReportFileName, Emailto, Emailcc, Emailbcc, BodySubject, BodyHTML, BodyText, BodyAsHTML, FromAddress, SMTPAttachment, SMTPClient, SMTPPort, SMTPUserName, SMTPPassword, TestMode, TestModeEmail)
                            End If

                        Catch ex As Exception
                            If TestMode Then
                                MessageBox.Show("Email As attachment" & vbCr & vbCr & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

                            Else
                                LogError.Write(ex, "Email As attachment")
                                EmailError(ex, "Email as attachment", StartUpRow("EMAILOption").ToString)
                            End If
                        End Try
                    End If
                End If

                'FTP copy 
                If StartUpRow("FTPCopy") = True Then
                    Try

                        ' The FTP server and credentials come encrypted in the report row, not
                        ' from the preference store, and are decrypted before they reach the
                        ' client.
                        Dim lFTPServer As String = Global.Gallanex.Common.Utilities.Security.Decrypt(StartUpRow("FTPServer"))
                        Dim lFTPUserName As String = Global.Gallanex.Common.Utilities.Security.Decrypt(StartUpRow("FTPUserName"))
                        Dim lFTPPassword As String = Global.Gallanex.Common.Utilities.Security.Decrypt(StartUpRow("FTPPassword"))

                        'Send the file
                        Dim ftpclient As New Global.Gallanex.Common.Utilities.FTP.FTPclient(Global.Gallanex.Common.Utilities.Security.Decrypt(StartUpRow("FTPServer")), Global.Gallanex.Common.Utilities.Security.Decrypt(StartUpRow("FTPUserName")), Global.Gallanex.Common.Utilities.Security.Decrypt(StartUpRow("FTPPassword")))
                        ' The file is uploaded with an empty remote-name argument; how that maps
                        ' to a remote path is left to the FTP client.
                        ftpclient.Upload(ReportFileName, "")
                    Catch ex As Exception
                        If TestMode Then
                            MessageBox.Show("FTP Copy" & vbCr & vbCr & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

                        Else
                            LogError.Write(ex, "FTP Copy")
                            EmailError(ex, "FTPCopy", StartUpRow("FTPCopy").ToString)
                        End If
                    End Try
                End If

            Else
                ' A missing file means the export produced no output, so no delivery is attempted.
                EmailError(New Exception("File was not generated. Unknown error"), "PostPrintAction", ReportFileName)
            End If


        Catch ex As Exception
            ' Catches failures outside the per-step handlers, such as a column missing from
            ' StartUpRow, and mails them under the layout name.
            EmailError(ex, "AutoRunReport", StartUpRow("ReportXfile"))
        End Try
    End Sub

    ''' <summary>
    ''' Reports a failure centrally. It logs the exception with its description and file name. Then,
    ''' unless PrinterStatus.Override is "TRUE", it mails the description to the configured
    ''' administrator address. It never throws, since its own failures are only logged, which lets
    ''' every catch block in this class call it. The override preference therefore silences these
    ''' mails as well as printer checks.
    ''' </summary>
    Friend Shared Sub EmailError(ByVal myException As Exception, ByVal sDescription As String, ByVal ReportFileName As String)
        Try
            ' Every exception that passes through here gets this same Source string, whatever
            ' raised it.
            myException.Source = "frmImpactReportDesigner:GetPrinterStatus"
            LogError.Write(myException, "EmailError: " & sDescription & ". Reportx: " & ReportFileName)


            Dim PrefStandalone As New Preferences_StandAlone(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\" _
                             & "Gallanex Impact V5" & "\\" _
                             & My.Application.Info.AssemblyName & "\")

            'Set the default values if it does not exists
            If PrefStandalone.GetValue("EmailClient") Is String.Empty Then PrefStandalone.SetValue("EmailClient", CStr(0))

            If Not PrefStandalone.GetValue("PrinterStatus.Override") = "TRUE" Then
                ' If any of the three stored SMTP settings is empty, no mail is sent, and the gap
                ' is logged instead.
                If PrefStandalone.GetValue("SMTPClient") = String.Empty Or PrefStandalone.GetValue("SMTPUserName") = String.Empty Or PrefStandalone.GetValue("SMTPPassword") = String.Empty Then
                    Dim myExcep As New System.Exception("SMTPClient, SMTPUserName or SMTPPassword is missing. Could not send admin error email!")
                    myExcep.Source = "EmailError"
                    LogError.Write(myExcep, "SMTPClient, SMTPUserName or SMTPPassword is missing. Could not send admin error email!")
                    Exit Sub
                End If

                'Get the Email Info
                Dim Emailto As String = PrefStandalone.GetValue("EmailAddress")
                ' The mail body is only the description text; the exception itself reaches only
                ' the log.
                Dim BodyText As String = sDescription
                Dim BodySubject As String = PrefStandalone.GetValue("EmailSubject")
                Dim FromAddress As String = PrefStandalone.GetValue("FromAddress")
                Dim SMTPClient As String = Global.Gallanex.Common.Utilities.Security.Decrypt(PrefStandalone.GetValue("SMTPClient"))
                Dim SMTPUserName As String = Global.Gallanex.Common.Utilities.Security.Decrypt(PrefStandalone.GetValue("SMTPUserName"))
                Dim SMTPPassword As String = Global.Gallanex.Common.Utilities.Security.Decrypt(PrefStandalone.GetValue("SMTPPassword"))

                ' The return value is not checked; a failed send is logged inside
                ' SendErrorEmailviaSMTP.
                SendErrorEmailviaSMTP(ReportFileName, Emailto, BodyText, BodySubject, FromAddress, SMTPClient, SMTPUserName, SMTPPassword)
            End If

        Catch ex As Exception
            LogError.Write(ex, "EmailError")
        End Try

    End Sub


    ''' <summary>
    ''' Sends one HTML mail to the administrator. It returns True when Send completes, or logs the
    ''' failure and returns False. Addresses go through MailAddressCollection.Add, which accepts a
    ''' comma-separated list in one string.
    ''' </summary>
    Public Shared Function SendErrorEmailviaSMTP(ByVal ReportFileName As String,
                                                  ByVal sEmailAddress As String,
                                                  ByVal sMessageBody As String,
                                                  ByVal sEmailSubject As String,
                                                  ByVal sFromAddress As String,
                                                  ByVal sSMTPClient As String,
                                                  ByVal sSMTPUserName As String,
                                                  ByVal sSMTPPassword As String) As Boolean
        ' This function will mail the error to the administrator.  Set up the outgoing mail
        ' properties and use SMTP to send it.

        Try
            Dim Letter As New MailMessage

            Letter.Subject = sEmailSubject
            ' Nothing returns False. An empty string reaches Add, which throws, and the handlers
            ' below catch that.
            If sEmailAddress Is Nothing Then
                Return False
            Else
                Letter.To.Add(sEmailAddress)
            End If

            ' A malformed from address throws FormatException, which gets the address-format hint
            ' below.
            Dim myFROMValues As New MailAddress(sFromAddress)
            Letter.From = myFROMValues
            Letter.Body = sMessageBody
            Letter.IsBodyHtml = True

            ' Credentials are always attached. No port is set, so SmtpClient's default applies.
            Dim Mailserver As New System.Net.Mail.SmtpClient(sSMTPClient)
            Mailserver.Credentials = New System.Net.NetworkCredential(sSMTPUserName, sSMTPPassword)
            Mailserver.Send(Letter)

            Return True

        Catch smtpEx As SmtpException
            ' SMTP failures are logged with the status code and the full exception text;
            ' address-format problems get a hint about address form.
            LogError.Write(smtpEx, smtpEx.StatusCode.ToString & ": " & smtpEx.Message & vbCrLf & vbCrLf & smtpEx.ToString)
        Catch FormatEx As FormatException
            LogError.Write(FormatEx, "FormatException: Check the email addresses.  They should all be of the form '<Name>@<Address>'.  Use a comma to separate multiple addresses")
        Catch ex As Exception
            LogError.Write(ex, "SendErrorEmailviaSMTP")
        End Try

        Return False
    End Function


    ''' <summary>
    ''' Sends the report mail through SmtpClient. Every failure is logged and shown in a message box
    ''' in test mode. Recipients are split on semicolons. In test mode, mail goes only to
    ''' TestModeEmailTo, with no CC or BCC, and an empty test address returns False without sending.
    ''' EMAILAsPlaintext chooses the body: False sends BodyHTML as HTML, True sends BodyText.
    ''' Returns True on success and False on any failure.
    ''' </summary>
    Public Shared Function SendReportEmailviaSMTP(ByVal ReportFileName As String,
                                                  ByVal Emailto As String,
                                                  ByVal Emailcc As String,
                                                  ByVal Emailbcc As String,
                                                  ByVal EmailSubject As String,
                                                  ByVal BodyHTML As String,
                                                  ByVal BodyText As String,
                                                  ByVal EMAILAsPlaintext As Boolean,
                                                  ByVal EmailFrom As String,
                                                  ByVal EMAILAttachment As String,
                                                  ByVal SMTPClient As String,
                                                  ByVal SMTPPort As String,
                                                  ByVal SMTPUserName As String,
                                                  ByVal SMTPPassword As String,
                                                  ByVal TestMode As Boolean,
                                                  ByVal TestModeEmailTo As String) As Boolean
        Try

            Dim Letter As New MailMessage
            ' An Emailto of Nothing returns False even in test mode, where it would not be used.
            If Emailto Is Nothing Then
                Return False
            Else
                If TestMode Then
                    If TestModeEmailTo = String.Empty Then Return False
                    ' Each piece is added as its own address, so two addresses joined by a
                    ' semicolon give two recipients. A trailing semicolon leaves an empty piece,
                    ' which MailAddressCollection.Add rejects with ArgumentException, so the
                    ' general handler abandons the whole send.
                    Dim emailArray As String() = TestModeEmailTo.Split(";")
                    For Each email As String In emailArray
                        Letter.To.Add(email)
                    Next
                Else
                    Dim emailArray As String() = Emailto.Split(";")
                    For Each email As String In emailArray
                        Letter.To.Add(email)
                    Next
                    'Carbon copy email address
                    If Not Emailcc Is String.Empty Then
                        ' CC and BCC are skipped when the list is the String.Empty instance, and
                        ' they are never added in test mode.
                        emailArray = Emailcc.Split(";")
                        For Each email As String In emailArray
                            Letter.CC.Add(email)
                        Next
                    End If
                    'Blind carbon copy email address
                    If Not Emailbcc Is String.Empty Then
                        emailArray = Emailbcc.Split(";")
                        For Each email As String In emailArray
                            Letter.Bcc.Add(email)
                        Next
                    End If
                End If
            End If
            Letter.Subject = EmailSubject
            Letter.From = New MailAddress(EmailFrom)
            ' A path that does not exist is ignored, and the mail is still sent without an
            ' attachment.
            If System.IO.File.Exists(EMAILAttachment) Then
                Dim attachFile As New System.Net.Mail.Attachment(EMAILAttachment)
                Letter.Attachments.Add(attachFile)
            End If

            'Body As html or plain text
            Letter.IsBodyHtml = Not EMAILAsPlaintext
            If Letter.IsBodyHtml Then
                Letter.Body = BodyHTML
            Else
                Letter.Body = BodyText
            End If

            Dim Mailserver As New System.Net.Mail.SmtpClient(SMTPClient)
            Mailserver.Credentials = New System.Net.NetworkCredential(SMTPUserName, SMTPPassword)
            ' The port is applied only when the stored text is numeric; otherwise SmtpClient keeps
            ' its default.
            If IsNumeric(SMTPPort) Then
                Mailserver.Port = Convert.ToInt32(SMTPPort)
            End If
            Mailserver.Send(Letter)
            ' Disposing the message after a successful send also disposes its attachment, which
            ' releases the file.
            Letter.Dispose()
            Return True

        Catch smtpEx As SmtpException
            LogError.Write(smtpEx, smtpEx.StatusCode.ToString & ": " & smtpEx.Message & vbCrLf & vbCrLf & smtpEx.ToString)
            ' In test mode the most specific text is shown: the inner exception's message and,
            ' when present, the message of that exception's own inner exception.
            If TestMode Then
                If Not smtpEx.InnerException Is Nothing Then
                    If Not smtpEx.InnerException.InnerException Is Nothing Then
                        MessageBox.Show(
                        "SmtpException: " & smtpEx.InnerException.Message & vbCr &
                        vbCr &
                        "InnerException: " & smtpEx.InnerException.InnerException.Message,
                        "Impact",
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Error)
                    Else
                        MessageBox.Show(
                        "SmtpException: " & smtpEx.InnerException.Message,
                        "Impact",
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Error)
                    End If
                Else
                    MessageBox.Show(
                    "SmtpException: " & smtpEx.Message,
                    "Impact",
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Error)
                End If
            End If
        Catch FormatEx As FormatException
            LogError.Write(FormatEx, "FormatException: Check the email addresses.  They should all be of the form '<Name>@<Address>'.  Use a comma to separate multiple addresses")
            If TestMode Then
                If Not FormatEx.InnerException Is Nothing Then
                    MessageBox.Show(
                    "FormatException: " & FormatEx.InnerException.Message,
                    "Impact",
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Error)
                Else
                    MessageBox.Show(
                    "FormatException: " & FormatEx.Message,
                    "Impact",
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Error)
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "SendReportEmailviaSMTP")
            If TestMode Then
                If Not ex.InnerException Is Nothing Then
                    MessageBox.Show(
                    "Exception: " & ex.InnerException.Message,
                    "Impact",
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Error)
                Else
                    MessageBox.Show(
                    "Exception: " & ex.Message,
                    "Impact",
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Error)
                End If
            End If
        End Try

        Return False

    End Function

    ''' <summary>
    ''' Builds a mail item through late-bound Outlook automation. It attaches inline images and
    ''' listed files, then either displays the item (lPreview) or sends it. EMAILAsPlaintext chooses
    ''' between HTMLBody and the plain Body. Returns True when Display or Send completes, and False
    ''' after logging any failure; in test mode the failure is also shown with a restart hint.
    ''' </summary>
    Public Shared Function SendReportEmailviaOutLook(ByVal ReportFileName As String,
                                                     ByVal sEmailAddress As String,
                                                     ByVal ccList As String,
                                                     ByVal bccList As String,
                                                     ByVal sEmailSubject As String,
                                                     ByVal BodyHTML As String,
                                                     ByVal BodyText As String,
                                                     ByVal EMAILAsPlaintext As Boolean,
                                                     ByVal EmailFrom As String,
                                                     ByVal EMAILAttachment As String,
                                                     ByVal SMTPClient As String,
                                                     ByVal SMTPUserName As String,
                                                     ByVal SMTPPassword As String,
                                                     ByVal images As String(),
                                                     ByVal lPreview As Boolean,
                                                     ByVal TestMode As Boolean) As Boolean

        Try

            ' This function will send an Outlook email with the current report attached to it.
            ' It requires a referance to: Microsoft Outlook 14.0 Object Library
            Dim appOutLook As Object = CreateObject("Outlook.Application.15")

            ' CreateObject needs the versioned Outlook ProgID to be registered; otherwise it
            ' throws, and the general handler returns False.
            Dim letter As Microsoft.Office.Interop.Outlook.MailItem = appOutLook.CreateItem(Microsoft.Office.Interop.Outlook.OlItemType.olMailItem)
            letter.To = sEmailAddress
            If ccList IsNot Nothing OrElse ccList IsNot String.Empty Then
                letter.CC = ccList
            End If
            If bccList IsNot Nothing OrElse bccList IsNot String.Empty Then
                letter.BCC = bccList
            End If
            letter.Subject = sEmailSubject
            ' Each image is attached, and every src that points to it through its folder name is
            ' rewritten to a cid: reference to its file name. For a folder "My Report_files" and
            ' file a.png, src="My%20Report_files/a.png" becomes src="cid:a.png", because spaces in
            ' the folder name are matched as %20.
            If Not images Is Nothing Then
                For Each imageFile As String In images
                    If imageFile <> Nothing Then
                        Dim attach As Microsoft.Office.Interop.Outlook.Attachment = letter.Attachments.Add(imageFile)
                        BodyHTML = BodyHTML.Replace("src=""" & Directory.GetParent(imageFile).Name.Replace(" ", "%20") & "/" & System.IO.Path.GetFileName(imageFile) & """", "src=""cid:" & System.IO.Path.GetFileName(imageFile) & """")
                    End If
                Next
            End If
            ' With EMAILAsPlaintext False, the rewritten HTML is sent. With True, BodyText is sent
            ' in plain format and the image rewriting has no effect on it.
            If EMAILAsPlaintext = False Then
                letter.BodyFormat = Microsoft.Office.Interop.Outlook.OlBodyFormat.olFormatHTML
                letter.HTMLBody = BodyHTML
            Else
                letter.BodyFormat = Microsoft.Office.Interop.Outlook.OlBodyFormat.olFormatPlain
                letter.Body = BodyText
            End If

            ' EMAILAttachment is split on commas, with double quotes as the quote character, so a
            ' quoted path may contain commas. Entries whose path does not exist are skipped.
            For Each item As Object In Global.Gallanex.Common.Utilities.Strings.SplitDelimitedLine(EMAILAttachment, ",", Chr(34))
                If IO.File.Exists(DirectCast(item, MySection).Section) Then

                    letter.Attachments.Add(DirectCast(item, MySection).Section)
                End If
            Next



            ' Both callers pass TestMode here, so test runs open the draft for review instead of
            ' sending it.
            If lPreview Then
                letter.Display()
            Else
                letter.Send()
            End If

            Return True

        Catch smtpEx As SmtpException
            LogError.Write(smtpEx, smtpEx.StatusCode.ToString & ": " & smtpEx.Message & vbCrLf & vbCrLf & smtpEx.ToString)
            ' The three handlers log first; only in test mode do they also show a message box,
            ' with the inner message when there is one.
            If TestMode Then
                If Not smtpEx.InnerException Is Nothing Then
                    MessageBox.Show(
                        "SmtpException: " & smtpEx.InnerException.Message & vbCr &
                        vbCr &
                        "Try restarting the PC to correct this issue.",
                        "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    MessageBox.Show(
                        "SmtpException: " & smtpEx.Message & vbCr &
                        vbCr &
                        "Try restarting the PC to correct this issue.",
                        "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
        Catch FormatEx As FormatException
            LogError.Write(FormatEx, "FormatException: Check the email addresses.  They should all be of the form '<Name>@<Address>'.  Use a comma to separate multiple addresses")
            If TestMode Then
                If Not FormatEx.InnerException Is Nothing Then
                    MessageBox.Show(
                        "FormatException: " & FormatEx.InnerException.Message & vbCr &
                        vbCr &
                        "Try restarting the PC to correct this issue.",
                        "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    MessageBox.Show(
                        "FormatException: " & FormatEx.Message & vbCr &
                        vbCr &
                        "Try restarting the PC to correct this issue.",
                        "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "SendReportEmailviaOutLook")
            If TestMode Then
                If Not ex.InnerException Is Nothing Then
                    MessageBox.Show(
                        "Exception: " & ex.InnerException.Message & vbCr &
                        vbCr &
                        "Try restarting the PC to correct this issue.",
                        "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    MessageBox.Show(
                        "Exception: " & ex.Message & vbCr &
                        vbCr &
                        "Try restarting the PC to correct this issue.",
                        "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Returns whether the installed printer settings accept printerName: it assigns the name to a
    ''' new PrintDocument's settings and reads IsValid. Any exception counts as not valid.
    ''' </summary>
    Private Function CheckPrinter(ByVal printerName As String) As Boolean
        Try
            Dim tstDocument As New PrintDocument
            tstDocument.PrinterSettings.PrinterName = printerName
            Return tstDocument.PrinterSettings.IsValid
        Catch ex As Exception
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Finds the printer through WMI's win32_Printer instances on the local machine and returns its
    ''' PrinterStatus as ExportOptions.PrinterStatus. Returns PrinterUnknown when no printer's Name
    ''' equals PrinterName. A WMI failure is not caught here, so it reaches the caller; in AutoRun
    ''' that is the outer handler.
    ''' </summary>
    Public Shared Function GetPrinterStatus(ByVal PrinterName As String) As ExportOptions.PrinterStatus
        Dim strComputer As String = "localhost"
        Dim objWMIService As Object = GetObject("winmgmts://" & strComputer)
        Dim colPrinters As Object = objWMIService.InstancesOf("win32_Printer")
        Dim PrnStat As ExportOptions.PrinterStatus
        PrnStat = ExportOptions.PrinterStatus.PrinterUnknown
        For Each objprinter As Object In colPrinters
            ' The first printer whose Name equals PrinterName decides; its status is returned
            ' through implicit conversion to the enum.
            If PrinterName = objprinter.Name Then
                Return objprinter.PrinterStatus
            End If
        Next
        Return PrnStat
    End Function


    ''' <summary>
    ''' Merges &lt;&lt; &gt;&gt; markers by passing them to the four-argument overload; after a
    ''' logged failure there, the result is an empty string.
    ''' </summary>
    Public Shared Function MergeStringUsingBrackets(ByVal RawTextString As String, ByVal ReportRow As DataRow) As String
        Dim MergedString = ""
        Try
            MergedString = MergeStringUsingBrackets(RawTextString, ReportRow, "<<", ">>")

            Return MergedString

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' HTML counterpart of MergeStringUsingBrackets; it returns the merged text, or an empty string
    ''' when the worker logged a failure.
    ''' </summary>
    Public Shared Function MergeHTMLUsingBrackets(ByVal RawTextString As String, ByVal ReportRow As DataRow) As String
        Dim MergedString = ""

        Try
            ' In HTML bodies the markers appear entity-encoded, e.g. &lt;&lt;Name&gt;&gt;, so
            ' those are the brackets searched for.
            MergedString = MergeStringUsingBrackets(RawTextString, ReportRow, "&lt;&lt;", "&gt;&gt;")

            Return MergedString

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Replaces each LeftBracket+name+RightBracket marker with that column's value from ReportRow
    ''' and returns the text. Each pass takes the first left bracket, finds the next right bracket
    ''' after it, and replaces every occurrence of that marker at once. For example, "Hi
    ''' &lt;&lt;First&gt;&gt;, &lt;&lt;First&gt;&gt;" with First = Ann becomes "Hi Ann, Ann" in one
    ''' pass. A left bracket with no right bracket after it ends the loop and leaves the rest as it
    ''' is. Exceptions are logged, and String.Empty is returned.
    ''' </summary>
    Public Shared Function MergeStringUsingBrackets(ByVal RawTextString As String, ByVal ReportRow As DataRow, ByVal LeftBracket As String, ByVal RightBracket As String) As String
        Try

            Dim stind = -1
            Dim endind = -1
            Dim fieldname = ""

            'First look for a switched
            Do Until RawTextString.IndexOf(LeftBracket) = -1
                endind = -1
                stind = -1

                stind = RawTextString.IndexOf(LeftBracket)
                endind = RawTextString.IndexOf(RightBracket, stind + LeftBracket.Length)

                If Not stind = -1 And Not endind = -1 Then
                    ' The length is end minus start minus the right bracket's length, which equals
                    ' the field name's length only because both bracket pairs passed in are the
                    ' same length. Example: "Dear <<Name>>" gives start 5, end 11 and length 11 -
                    ' 5 - 2 = 4, so "Name". The right bracket is searched for after the left one,
                    ' so a right bracket earlier in the text does not end the field.
                    fieldname = RawTextString.Substring(stind + LeftBracket.Length, endind - stind - RightBracket.Length)
                    'Look for the variable is available
                    If ReportRow.Table.Columns.Contains(fieldname) Then

                        ' The column value reaches Replace through implicit conversion to String.
                        RawTextString = RawTextString.Replace(LeftBracket & fieldname & RightBracket, ReportRow(fieldname))

                    Else
                        ' A name that is not a column replaces the whole text, not just the
                        ' marker, with a line of underscores. With no left bracket left, the loop
                        ' then ends.
                        RawTextString = "____________________"
                    End If
                Else
                    Exit Do

                End If

            Loop

            Return RawTextString

        Catch ex As Exception
            LogError.Write(ex, "MergeStringUsingBrackets")
        End Try

        Return String.Empty
    End Function


    ''' <summary>
    ''' Opens the interactive run dialog for a saved layout file; a missing file raises an exception
    ''' that is only logged. The dialog is shown only when its CanRun is true. It is marked as
    ''' started from the designer when the owner form is a frmReportDesigner.
    ''' </summary>
    Public Shared Sub RunReport(ByVal CurrentConnectionString As String,
                                ByVal CurrentDatabase As String,
                                ByVal ReportNameandPath As String,
                                ByVal CurrentUserSecurityRole As Data.SecurityRoles,
                                ByVal ProductMode As GallanexEnumorators.ProductMode,
                                ByVal OwnerForm As System.Windows.Forms.Form,
                                ByVal SQLString As String)
        Try
            If IO.File.Exists(ReportNameandPath) Then
                ' Using disposes the form even when ShowDialog is skipped or throws.
                Using ir As New frmRun(CurrentConnectionString, CurrentDatabase, ReportNameandPath, CurrentUserSecurityRole, ProductMode, SQLString)
                    If TypeOf OwnerForm Is frmReportDesigner Then ir.RanFromDesigner = True
                    If ir.CanRun Then ir.ShowDialog()
                End Using
                ' A full collection runs after every pass through the dialog, whether or not it
                ' was shown.
                GC.Collect()
            Else
                Throw New Exception("File does not exists: " & ReportNameandPath)
            End If

        Catch ex As Exception
            ' The same assembly-load failure handled in AutoRun is explained to the user here.
            ' Answering Yes opens the plugins folder, shows a reminder and kills the current
            ' process, so nothing after Kill runs. Failures that do not end in Kill are logged.
            If ex.Message.StartsWith("Could not load file or assembly 'ActiveDatabaseSoftware.ActiveQueryBuilder, Version=1.17.8.380") Then
                Dim s As String = "Act! uses an older version of some 3rd party files. To run these reports close act! and copy these two files from the 'plugins' folder into the 'tools' folder."
                s &= vbCr
                s &= vbCr
                s &= "ActiveDatabaseSoftware.ActiveQueryBuilder.dll" & vbCr
                s &= "ActiveDatabaseSoftware.OLEDBMetadataProvider.dll"
                s &= vbCr
                s &= vbCr
                s &= "Folder Location = " & Application.StartupPath & "\plugins\"
                s &= vbCr
                s &= vbCr
                s &= vbCr
                s &= "Close act and open the folder now?"


                If MessageBox.Show(s, "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                    Process.Start(Application.StartupPath & "\plugins\")
                    MessageBox.Show("Remember to copy from the 'plugins' to the 'tools' folder.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Process.GetCurrentProcess.Kill()
                End If
            End If
            LogError.Write(ex, "RunReport: " & ReportNameandPath)
        End Try
    End Sub

    ''' <summary>
    ''' Should be called to insitate a new empty report.
    ''' </summary>


    Public Shared Function CreateReport(ByVal CurrentConnectionString As String,
                                        ByVal ReportType As ExportOptions.ReportType,
                                        ByVal QueryTableName As String,
                                        ByVal QueryString As String,
                                        ByVal CurrentDatabase As String,
                                        ByVal ReportNameandPath As String,
                                        ByVal Description As String,
                                        ByVal Author As String,
                                        ByVal Security As Data.SecurityRoles,
                                        ByVal Category As String,
                                        ByVal ApplyOddEvenStyle As Boolean) As Gallanex.ReportDesigner.XtraReportACT

        ' Builds a query-based report with the Basic styles and every access flag stored as the
        ' string "FALSE". It sets the report-name label and the sample script, then saves the
        ' layout to ReportNameandPath when that is not the String.Empty instance, overwriting any
        ' file already there. Returns the report, or Nothing after logging if any step throws.
        Try


            'Create the report
            Dim myReport As New Gallanex.ReportDesigner.XtraReportACT
            myReport.ReportPath = ReportNameandPath
            myReport.CurrentDatabase = CurrentDatabase
            myReport.ScriptLanguage = DevExpress.XtraReports.ScriptLanguage.VisualBasic
            myReport.Landscape = False
            myReport.ReportType = ReportType

            ' The styles are added before anything refers to them by name.
            InitStyles(myReport, ExportOptions.ReportStyle.Basic)
            myReport.QueryLayout = String.Empty
            myReport.QueryString = QueryString
            myReport.QueryTableName = QueryTableName

            myReport.Description = Description
            myReport.Author = Author
            myReport.HideReportRunner = "FALSE"
            myReport.AccessInContacts = "FALSE"
            myReport.AccessInCompanies = "FALSE"
            myReport.AccessInGroups = "FALSE"
            myReport.AccessInOpportunities = "FALSE"
            myReport.AccessInTaskList = "FALSE"
            myReport.SecurityRole = Security
            myReport.Category = Category

            ' The header text and sample script are set before saving, so the saved layout
            ' includes them.
            PopulateHeader(myReport, ReportNameandPath)
            PopulateScript(myReport)

            If Not ReportNameandPath Is String.Empty Then
                ' FileMode.Create truncates an existing file, and FileShare.ReadWrite lets other
                ' handles stay open on it during the save.
                Using layoutStream As IO.FileStream = New IO.FileStream(ReportNameandPath, IO.FileMode.Create, IO.FileAccess.ReadWrite, IO.FileShare.ReadWrite)
                    myReport.SaveLayout(layoutStream)
                End Using
            End If

            Return myReport
        Catch ex As Exception
            LogError.Write(ex, "CreateReport")
        End Try


        Return Nothing
    End Function

    ''' <summary>
    ''' Forwards with multi-column mode None, across-then-down layout, a column count of 1, and
    ''' spacing and width of -1. The count of 1 keeps the width division in InitParentFields and
    ''' InitChildFields from shrinking columns. With mode None, InitParentBand does not apply the
    ''' other values.
    ''' </summary>
    Public Shared Function CreateReport(ByVal CurrentConnectionString As String,
                                        ByVal ReportType As ExportOptions.ReportType,
                                        ByVal ScriptLanguage As DevExpress.XtraReports.ScriptLanguage,
                                        ByVal Landscape As Boolean,
                                        ByVal Style As ExportOptions.ReportStyle,
                                        ByVal TableInformation As String,
                                        ByVal CurrentDatabase As String,
                                        ByVal ReportNameandPath As String,
                                        ByVal Description As String,
                                        ByVal Author As String,
                                        ByVal Security As Data.SecurityRoles,
                                        ByVal Category As String,
                                        ByVal CascadeStyle As Boolean,
                                        ByVal MultiColumnMode As Integer,
                                        ByVal ApplyOddEvenStyle As Boolean) As Gallanex.ReportDesigner.XtraReportACT

        Return CreateReport(CurrentConnectionString, ReportType, ScriptLanguage, Landscape, Style, TableInformation, CurrentDatabase, ReportNameandPath, Description, Author, Security, Category, CascadeStyle, DevExpress.XtraReports.UI.MultiColumnMode.None, ColumnLayout.AcrossThenDown, 1, -1, -1, ApplyOddEvenStyle)
    End Function

    ''' <summary>
    ''' Builds a report from a table description. The first table becomes the parent detail band,
    ''' with its fields across the page. Each later table becomes a DetailReportBand of fields bound
    ''' through its data member. With CascadeStyle, each child nests inside the previous one and
    ''' starts to the right of the columns before it; without it, each child sits at report level.
    ''' Saves like the query overload and returns Nothing after logging on failure.
    ''' </summary>
    Public Shared Function CreateReport(ByVal CurrentConnectionString As String,
                                        ByVal ReportType As ExportOptions.ReportType,
                                        ByVal ScriptLanguage As DevExpress.XtraReports.ScriptLanguage,
                                        ByVal Landscape As Boolean,
                                        ByVal Style As ExportOptions.ReportStyle,
                                        ByVal TableInformation As String,
                                        ByVal CurrentDatabase As String,
                                        ByVal ReportNameandPath As String,
                                        ByVal Description As String,
                                        ByVal Author As String,
                                        ByVal Security As Data.SecurityRoles,
                                        ByVal Category As String,
                                        ByVal CascadeStyle As Boolean,
                                        ByVal MultiColumnMode As MultiColumnMode,
                                        ByVal MultiColumnLayout As ColumnLayout,
                                        ByVal MultiColumnCount As Integer,
                                        ByVal MultiColumnSpacing As Integer,
                                        ByVal MultiColumnWidth As Integer,
                                        ByVal ApplyOddEvenStyle As Boolean) As Gallanex.ReportDesigner.XtraReportACT

        Try


            'Create the report
            Dim myReport As New Gallanex.ReportDesigner.XtraReportACT
            myReport.ReportPath = ReportNameandPath
            myReport.CurrentDatabase = CurrentDatabase
            myReport.ScriptLanguage = ScriptLanguage
            myReport.Landscape = Landscape
            myReport.ReportType = ReportType

            ' The styles come first because the bands and labels built below refer to them by
            ' name.
            InitStyles(myReport, Style)

            ' The description is stored on the report and read back through ReportDataSet before
            ' it is split.
            myReport.ReportDataSet = TableInformation

            myReport.Description = Description
            myReport.Author = Author
            myReport.HideReportRunner = "FALSE"
            myReport.AccessInContacts = "FALSE"
            myReport.AccessInCompanies = "FALSE"
            myReport.AccessInGroups = "FALSE"
            myReport.AccessInOpportunities = "FALSE"
            myReport.AccessInTaskList = "FALSE"
            myReport.SecurityRole = Security
            myReport.Category = Category

            PopulateHeader(myReport, ReportNameandPath)
            PopulateScript(myReport)

            'Parctially half the report
            Dim PosLeft As Integer = 0

            'Start this off with a null value
            Dim ChildBand As DevExpress.XtraReports.UI.Band = Nothing

            ' Only the first child gets a bookmark binding. BookMarkText is built from the first
            ' table and its first column: table Contact with columns "Name,City" gives
            ' "Contact.Name". It is cleared after the first child is built.
            Dim BookmarkDataMember As Boolean = True
            Dim BookMarkText As String = String.Empty

            Dim mydataset As New DataSet(CurrentDatabase)

            ' Tables are separated by TableInfoClass.delimiterTable and parsed one at a time.
            ' Index 0 is the parent, so the order of the description decides the band structure.
            Dim tablePaths As String() = myReport.ReportDataSet.Split(TableInfoClass.delimiterTable)
            For tableIndex As Integer = 0 To tablePaths.Length - 1
                Dim itable As New TableInfoClass(tablePaths(tableIndex))

                If tablePaths.Length = 1 Then
                End If

                If tableIndex = 0 Then
                    If BookmarkDataMember Then
                        ' The report's Bookmark is set to the parent table name, in addition to
                        ' the column binding passed to the first child.
                        myReport.Bookmark = itable.TableName
                        BookMarkText = itable.TableName & "." & itable.Columns.Split(",")(0)
                    End If

                    ' InitParentBand also sets both margins to 75, and every width calculation
                    ' that follows reads them, so it must run first.
                    InitParentBand(itable.TableName, myReport, MultiColumnMode, MultiColumnLayout, MultiColumnCount, MultiColumnSpacing, MultiColumnWidth, ApplyOddEvenStyle)

                    'Get the data source
                    If Not itable.ConnectionString = "ACTLOGON" Then
                        ' A table whose connection string differs from the marker checked above
                        ' uses its own connection. That choice carries over to every later table
                        ' that uses the marker.
                        CurrentConnectionString = itable.ConnectionString
                    End If

                    ' The fields are laid out first. Afterwards PosLeft is set to the printable
                    ' width divided by the parent's column count, capped at 150, and it marks
                    ' where cascaded child columns begin. With 700 printable and four columns, 700
                    ' / 4 = 175, which is capped to 150.
                    InitParentFields(CurrentConnectionString,
                                     itable.TableName,
                                     itable.Columns,
                                     itable.ColumnsGrouped,
                                     itable.ColumnsSorted,
                                     MultiColumnCount,
                                     myReport,
                                     ApplyOddEvenStyle,
                                     CurrentDatabase)

                    'Set the width of the parent.
                    PosLeft = (myReport.PageWidth - myReport.Margins.Left - myReport.Margins.Right) / itable.Columns.Split(",").Length

                    'Don't let the fields get larger than one inch
                    If PosLeft > 150 Then PosLeft = 150
                Else

                    'Create the child band
                    ChildBand = InitChildBand(itable.TableName, itable.Datamember, myReport, ChildBand)

                    'Add the fields
                    If Not itable.ConnectionString = "ACTLOGON" Then
                        CurrentConnectionString = itable.ConnectionString
                    End If

                    ' The child's columns start at PosLeft, and BookMarkText reaches only the
                    ' first child's first header.
                    InitChildFields(CurrentConnectionString,
                                        itable.TableName,
                                        itable.Datamember,
                                        itable.Columns,
                                        itable.ColumnsGrouped,
                                        itable.ColumnsSorted,
                                        myReport,
                                        ChildBand,
                                        PosLeft,
                                        MultiColumnCount,
                                        BookMarkText,
                                        ApplyOddEvenStyle,
                                        CurrentDatabase)

                    'Reset it after the first time
                    BookMarkText = String.Empty

                    'Should we cascaded the master or not.
                    If CascadeStyle = False Then
                        ' Without cascading, the next child attaches at report level and PosLeft
                        ' stays at the parent's width, so every child starts at the same offset.
                        ' With cascading, this band becomes the parent of the next one, and
                        ' PosLeft grows by the width left per child column, capped at 150. For
                        ' example, with 700 printable, PosLeft 150 and three columns, 550 / 3 =
                        ' 183.3 rounds to 183 on assignment, is capped to 150, and PosLeft becomes
                        ' 300.
                        ChildBand = Nothing
                    Else

                        'Set the width of the child based on the what's left of the width.
                        Dim ChildColumnWidth As Integer = (myReport.PageWidth - myReport.Margins.Left - myReport.Margins.Right - PosLeft) / itable.Columns.Split(",").Length

                        'Don't let the fields get larger than one inch
                        If ChildColumnWidth > 150 Then ChildColumnWidth = 150


                        'Buildup the left side to add the next set of columns on.
                        PosLeft = PosLeft + ChildColumnWidth

                    End If

                End If

            Next

            ' The layout is saved after all bands exist, so the file holds the finished structure.
            If Not ReportNameandPath Is String.Empty Then
                Using layoutStream As IO.FileStream = New IO.FileStream(ReportNameandPath, IO.FileMode.Create, IO.FileAccess.ReadWrite, IO.FileShare.ReadWrite)
                    myReport.SaveLayout(layoutStream)
                End Using
            End If

            Return myReport
        Catch ex As Exception
            LogError.Write(ex, "CreateReport")
        End Try

        Return Nothing
    End Function


    ''' <summary>
    ''' Prepares the parent bands. It sets both margins to 75 and reuses the first detail band found
    ''' anywhere in the report, or creates one. It names the band, sets its height to 20, styles it
    ''' and applies the multi-column settings unless the mode is None. It always adds a new report
    ''' header band. Only a newly created detail band is added to Bands, since a found one is
    ''' already in the band tree. Errors are logged, not thrown.
    ''' </summary>
    Public Shared Sub InitParentBand(ByVal MasterBandName As String,
                                           ByVal Report As Gallanex.ReportDesigner.XtraReportACT,
                                           ByVal MultiColumnMode As MultiColumnMode,
                                           ByVal MultiColumnLayout As ColumnLayout,
                                           ByVal MultiColumnCount As Integer,
                                           ByVal MultiColumnSpacing As Integer,
                                           ByVal MultiColumnWidth As Integer,
                                           ByVal ApplyOddEvenStyle As Boolean)
        Try
            ' Every width calculation in this class reads these margins back from Report.Margins.
            Report.Margins.Left = 75
            Report.Margins.Right = 75


            Dim CreateNewBand As Boolean = False

            'Get TheMaster Band
            Dim LocalDetailBand As DevExpress.XtraReports.UI.DetailBand
            ' DetailBandList also searches nested detail report bands, so the band reused is the
            ' first in that search order and can be a nested one.
            If DetailBandList(Report).Count = 0 Then
                LocalDetailBand = New DevExpress.XtraReports.UI.DetailBand
                CreateNewBand = True
            Else
                LocalDetailBand = DetailBandList(Report)(0)
                CreateNewBand = False
            End If

            LocalDetailBand.Height = 20

            'DetailBand
            LocalDetailBand.Name = MasterBandName & "_detail"
            ' The odd/even styles are set only when requested, and their names must match the ones
            ' InitStyles adds.
            If ApplyOddEvenStyle Then
                LocalDetailBand.StyleName = "StyleParentRow"
                LocalDetailBand.OddStyleName = "StyleParentOdd"
                LocalDetailBand.EvenStyleName = "StyleParentEven"
            End If

            'ReportHeader
            Dim itemReportHeaderBand As New DevExpress.XtraReports.UI.ReportHeaderBand
            itemReportHeaderBand.Height = 20
            itemReportHeaderBand.Name = MasterBandName & "_header"

            ' With mode None, the count, spacing and width are not applied, so the -1 values from
            ' the forwarding overload never reach the band.
            If MultiColumnMode <> DevExpress.XtraReports.UI.MultiColumnMode.None Then
                LocalDetailBand.MultiColumn.ColumnCount = MultiColumnCount
                LocalDetailBand.MultiColumn.ColumnSpacing = MultiColumnSpacing
                LocalDetailBand.MultiColumn.ColumnWidth = MultiColumnWidth
                LocalDetailBand.MultiColumn.Layout = MultiColumnLayout
                LocalDetailBand.MultiColumn.Mode = MultiColumnMode
            End If


            If CreateNewBand Then
                ' A new detail band is added together with the header; a reused one is already in
                ' the report, so only the header is added.
                Report.Bands.AddRange(New DevExpress.XtraReports.UI.Band() {LocalDetailBand, itemReportHeaderBand})
            Else
                Report.Bands.AddRange(New DevExpress.XtraReports.UI.Band() {itemReportHeaderBand})
            End If


        Catch ex As Exception
            LogError.Write(ex, "InitMasterBand")
        End Try
    End Sub


    ''' <summary>
    ''' Creates a DetailReportBand bound to DataMember. It holds a detail band and a group header
    ''' band, each 20 high and named from DetailsBandName. AddColumnLabel and AddColumnLabelHeader
    ''' later reach these through Bands(0) and Bands(1) of the returned band. The new band nests
    ''' inside reportBandParent when one is given, and that parent must then be a DetailReportBand;
    ''' otherwise it goes at report level. Returns Nothing after logging on failure.
    ''' </summary>
    Public Shared Function InitChildBand(ByVal DetailsBandName As String, ByVal DataMember As String, ByVal Report As Gallanex.ReportDesigner.XtraReportACT, ByVal reportBandParent As DevExpress.XtraReports.UI.Band) As DevExpress.XtraReports.UI.Band
        Try

            ' ItemDetailReportBand
            Dim itemDetailReportBand As New DevExpress.XtraReports.UI.DetailReportBand
            ' DataMember ties the band to its part of the report's data source, and
            ' PrintOnEmptyDataSource False keeps the band from printing when that data is empty.
            itemDetailReportBand.Name = DetailsBandName
            itemDetailReportBand.DataMember = DataMember
            itemDetailReportBand.PrintOnEmptyDataSource = False

            ' GroupDetailBand
            Dim groupDetailBand As New DevExpress.XtraReports.UI.DetailBand
            groupDetailBand.Name = DetailsBandName & "_details"
            groupDetailBand.HeightF = 20

            ' GroupHeaderBand 
            Dim groupHeaderBand1 As New DevExpress.XtraReports.UI.GroupHeaderBand
            groupHeaderBand1.Name = DetailsBandName & "_header"
            groupHeaderBand1.HeightF = 20

            'Add the bands
            itemDetailReportBand.Bands.AddRange(New DevExpress.XtraReports.UI.Band() {groupDetailBand, groupHeaderBand1})

            If Not reportBandParent Is Nothing Then
                CType(reportBandParent, DevExpress.XtraReports.UI.DetailReportBand).Bands.Add(itemDetailReportBand)
            Else
                Report.Bands.AddRange(New DevExpress.XtraReports.UI.Band() {itemDetailReportBand})
            End If

            Return itemDetailReportBand

        Catch ex As Exception
            LogError.Write(ex, "InitDetailBand")
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Adds the parent's columns, sort fields and groups. Sort fields go on the report's Detail
    ''' band in ascending order, in the order listed. Each grouped column gets its own group header
    ''' band, holding a full-width label bound to TableName.column. Column lists are split on commas
    ''' without trimming, so a space after a comma stays part of the next name. Errors are logged,
    ''' not thrown.
    ''' </summary>
    Public Shared Sub InitParentFields(ByVal ConnectionString As String,
                                       ByVal TableName As String,
                                       ByVal Columns As String,
                                       ByVal ColumnsGrouped As String,
                                       ByVal ColumnsSorted As String,
                                       ByVal ColumnCount As Integer,
                                       ByVal Report As Gallanex.ReportDesigner.XtraReportACT,
                                       ByVal OddEven As Boolean,
                                       ByVal CurrentDatabase As String)

        Try
            If Not Columns = String.Empty Then

                Dim PosLeft As Integer = 0

                ' Each column gets an equal share of the printable width, divided again by
                ' ColumnCount, and assignment to Integer rounds the result. With 700 printable,
                ' four columns and a count of 1, columns are 175 wide at 0, 175, 350 and 525. A
                ' ColumnCount of 0 overflows the conversion, and the handler logs it.
                Dim Columnwidth As Integer = (Report.PageWidth - Report.Margins.Left - Report.Margins.Right) / Columns.Split(",").Length / ColumnCount

                For Each field As String In Columns.Split(",")


                    ' AddColumnAndHeader may add nothing for a column without metadata, but
                    ' PosLeft still advances past it.
                    AddColumnAndHeader(ConnectionString, Report, TableName, field, Columnwidth, PosLeft, False, False, CurrentDatabase)
                    PosLeft += Columnwidth

                Next

            End If


            If Not ColumnsSorted = String.Empty Then
                ' Sort fields apply to the rows of the report's Detail band, in ascending order,
                ' first listed column first.
                Dim mydetail As DevExpress.XtraReports.UI.DetailBand = DirectCast(Report.Bands(BandKind.Detail), DevExpress.XtraReports.UI.DetailBand)


                For Each s As String In ColumnsSorted.Split(",")
                    mydetail.SortFields.Add(New DevExpress.XtraReports.UI.GroupField(s, DevExpress.XtraReports.UI.XRColumnSortOrder.Ascending))
                Next

            End If


            If Not ColumnsGrouped = String.Empty Then
                For Each s As String In ColumnsGrouped.Split(",")


                    ' One group header is added per grouped column, in list order. Each groups on
                    ' that column and shows it in a light-blue label.
                    Dim groupheader As New DevExpress.XtraReports.UI.GroupHeaderBand
                    groupheader.HeightF = 20
                    groupheader.Name = "groupheader_" & s.Replace(" ", "_")

                    Report.Bands.Add(groupheader)
                    Dim GroupField1 As DevExpress.XtraReports.UI.GroupField = New DevExpress.XtraReports.UI.GroupField(s)
                    groupheader.GroupFields.Add(GroupField1)

                    Dim xrTab As New DevExpress.XtraReports.UI.XRLabel()

                    ' Spanning the full printable width from Left 0 gives the group caption a line
                    ' of its own.
                    xrTab.WidthF = Report.PageWidth - Report.Margins.Left - Report.Margins.Right
                    xrTab.LeftF = 0
                    xrTab.Name = s.Replace(" ", "_")
                    xrTab.CanGrow = False
                    xrTab.WordWrap = False
                    If OddEven Then
                        xrTab.StyleName = "StyleParentRow"
                        xrTab.OddStyleName = "StyleParentOdd"
                        xrTab.EvenStyleName = "StyleParentEven"
                    End If
                    xrTab.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
                    xrTab.BackColor = Color.LightBlue

                    xrTab.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, TableName & "." & s)})
                    groupheader.Controls.Add(xrTab)
                Next
            End If


        Catch ex As Exception
            LogError.Write(ex, "InitMasterBand")
        End Try
    End Sub


    ''' <summary>
    ''' Adds a child table's columns, starting at posLeft. For each column, a header label goes into
    ''' the band's group header and a value control goes into its detail band. Width is the space to
    ''' the right of posLeft, shared among the columns and divided by ColumnCount: 700 printable,
    ''' posLeft 150, two columns and a count of 1 give 275 each. Band must be one made by
    ''' InitChildBand. Errors are logged, not thrown.
    ''' </summary>
    Public Shared Sub InitChildFields(ByVal ConnectionString As String,
                                      ByVal ChildTableName As String,
                                      ByVal DataMember As String,
                                      ByVal Columns As String,
                                      ByVal ColumnsGrouped As String,
                                      ByVal ColumnsSorted As String,
                                      ByVal Report As Gallanex.ReportDesigner.XtraReportACT,
                                      ByVal Band As DevExpress.XtraReports.UI.Band,
                                      ByVal posLeft As Integer,
                                      ByVal ColumnCount As Integer,
                                      ByVal BookmarkDataMember As String,
                                      ByVal ApplyOddEvenStyle As Boolean,
                                      ByVal CurrentDatabase As String)

        Try

            Dim ColumnWidth As Integer
            If Not Columns Is String.Empty Then
                ColumnWidth = (Report.PageWidth - Report.Margins.Left - Report.Margins.Right - posLeft) / Columns.Split(",").Length / ColumnCount

                For Each field As String In Columns.Split(",")
                    Dim xrTab As New DevExpress.XtraReports.UI.XRControl
                    xrTab = AddColumnLabelHeader(ConnectionString, Report, Band, DataMember & "." & field, "Text", field, ChildTableName, ColumnWidth, posLeft, False, False, BookmarkDataMember)
                    ' Clearing the bookmark after the first header limits each child to one
                    ' bookmark binding.
                    BookmarkDataMember = String.Empty

                    ' The value control never gets a bookmark here. Its metadata lookup uses
                    ' ChildTableName and the DataMember-qualified name, falling back to the bare
                    ' column name.
                    xrTab = AddColumnLabel(ConnectionString, Report, Band, DataMember & "." & field, "Text", field, ChildTableName, ColumnWidth, posLeft, False, False, String.Empty, CurrentDatabase)

                    posLeft += ColumnWidth
                Next
            End If

            If Not ColumnsSorted Is String.Empty Then
                ' Sort fields go to Band's own detail band; group headers go to Band itself.
                Dim mydetail As DevExpress.XtraReports.UI.DetailBand = DirectCast(CType(Band, DevExpress.XtraReports.UI.DetailReportBand).Bands(0), DevExpress.XtraReports.UI.DetailBand)


                For Each s As String In ColumnsSorted.Split(",")
                    mydetail.SortFields.Add(New DevExpress.XtraReports.UI.GroupField(s, DevExpress.XtraReports.UI.XRColumnSortOrder.Ascending))
                Next

            End If


            If Not ColumnsGrouped Is String.Empty Then
                For Each s As String In ColumnsGrouped.Split(",")


                    Dim groupheader As New DevExpress.XtraReports.UI.GroupHeaderBand
                    groupheader.HeightF = 20
                    groupheader.Name = "groupheader_" & s.Replace(" ", "_")

                    ' Grouped columns bind to ChildTableName.column, while the value fields above
                    ' bind through DataMember.
                    CType(Band, DevExpress.XtraReports.UI.DetailReportBand).Bands.Add(groupheader)
                    Dim GroupField1 As DevExpress.XtraReports.UI.GroupField = New DevExpress.XtraReports.UI.GroupField(s)
                    groupheader.GroupFields.Add(GroupField1)

                    Dim xrTab As New DevExpress.XtraReports.UI.XRLabel()

                    xrTab.WidthF = Report.PageWidth - Report.Margins.Left - Report.Margins.Right
                    xrTab.LeftF = 0
                    xrTab.Name = s.Replace(" ", "_")
                    xrTab.CanGrow = False
                    xrTab.WordWrap = False
                    If ApplyOddEvenStyle Then
                        xrTab.StyleName = "StyleChildRow"
                        xrTab.OddStyleName = "StyleChildOdd"
                        xrTab.EvenStyleName = "StyleChildEven"
                    End If
                    xrTab.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
                    xrTab.BackColor = Color.LightBlue

                    xrTab.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, ChildTableName & "." & s)})
                    groupheader.Controls.Add(xrTab)
                Next
            End If


        Catch ex As Exception
            LogError.Write(ex, "InitChildFields")
        End Try
    End Sub


    ''' <summary>
    ''' Adds the parent and child styles to the report's style sheet.
    ''' </summary>

    Public Shared Sub InitStyles(ByVal Report As Gallanex.ReportDesigner.XtraReportACT, ByVal Style As ExportOptions.ReportStyle)

        ' Builds eight styles for the chosen theme and adds them all to the report's style sheet:
        ' header, row, odd and even, for both parent and child. The AddColumn helpers refer to the
        ' header and row styles, and the bands refer to the odd and even styles when odd/even
        ' styling is on. A Style value other than Basic or LightBlueOrange still adds eight
        ' styles, but with default settings and no names.
        Dim StyleParentHeader As New DevExpress.XtraReports.UI.XRControlStyle
        Dim StyleParentRow As New DevExpress.XtraReports.UI.XRControlStyle
        Dim StyleParentOdd As New DevExpress.XtraReports.UI.XRControlStyle
        Dim StyleParentEven As New DevExpress.XtraReports.UI.XRControlStyle
        Dim StyleChildHeader As New DevExpress.XtraReports.UI.XRControlStyle
        Dim StyleChildRow As New DevExpress.XtraReports.UI.XRControlStyle
        Dim StyleChildOdd As New DevExpress.XtraReports.UI.XRControlStyle
        Dim StyleChildEven As New DevExpress.XtraReports.UI.XRControlStyle

        ' The two themes set the same properties and differ mainly in colours. In both, UseBorders
        ' is on only for the child header, odd and even styles.
        Select Case Style
            Case ExportOptions.ReportStyle.Basic
                'StyleParentHeader
                StyleParentHeader.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
                StyleParentHeader.ForeColor = Color.White
                StyleParentHeader.BackColor = Color.LightGray
                StyleParentHeader.StyleUsing.UseBackColor = True
                StyleParentHeader.StyleUsing.UseBorders = False
                StyleParentHeader.Padding = New DevExpress.XtraPrinting.PaddingInfo(5, 0, 0, 0)
                StyleParentHeader.BorderColor = Color.White
                StyleParentHeader.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Solid
                StyleParentHeader.Borders = DevExpress.XtraPrinting.BorderSide.All
                StyleParentHeader.BorderWidth = 1
                StyleParentHeader.Name = "StyleParentHeader"

                'StyleParentRow
                StyleParentRow.BackColor = Color.WhiteSmoke
                StyleParentRow.StyleUsing.UseBackColor = True
                StyleParentRow.StyleUsing.UseBorders = False
                StyleParentRow.Padding = New DevExpress.XtraPrinting.PaddingInfo(5, 0, 0, 0)
                StyleParentRow.BorderColor = Color.White
                StyleParentRow.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Solid
                StyleParentRow.Borders = DevExpress.XtraPrinting.BorderSide.All
                StyleParentRow.BorderWidth = 1
                StyleParentRow.Name = "StyleParentRow"

                'StyleParentOdd
                StyleParentOdd.BackColor = Color.White
                StyleParentOdd.StyleUsing.UseBackColor = True
                StyleParentOdd.StyleUsing.UseBorders = False
                StyleParentOdd.Padding = New DevExpress.XtraPrinting.PaddingInfo(5, 0, 0, 0)
                StyleParentOdd.BorderColor = Color.White
                StyleParentOdd.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Solid
                StyleParentOdd.Borders = DevExpress.XtraPrinting.BorderSide.All
                StyleParentOdd.BorderWidth = 1
                StyleParentOdd.Name = "StyleParentOdd"

                'StyleParentEven
                StyleParentEven.BackColor = Color.WhiteSmoke
                StyleParentEven.StyleUsing.UseBackColor = True
                StyleParentEven.StyleUsing.UseBorders = False
                StyleParentEven.Padding = New DevExpress.XtraPrinting.PaddingInfo(5, 0, 0, 0)
                StyleParentEven.BorderColor = Color.White
                StyleParentEven.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Solid
                StyleParentEven.Borders = DevExpress.XtraPrinting.BorderSide.All
                StyleParentEven.BorderWidth = 1
                StyleParentEven.Name = "StyleParentEven"

                'StyleChildHeader
                StyleChildHeader.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
                StyleChildHeader.ForeColor = Color.White
                StyleChildHeader.BackColor = Color.LightGray
                StyleChildHeader.StyleUsing.UseBackColor = True
                StyleChildHeader.StyleUsing.UseBorders = True
                StyleChildHeader.Padding = New DevExpress.XtraPrinting.PaddingInfo(5, 0, 0, 0)
                StyleChildHeader.BorderColor = Color.White
                StyleChildHeader.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Solid
                StyleChildHeader.Borders = DevExpress.XtraPrinting.BorderSide.All
                StyleChildHeader.BorderWidth = 1
                StyleChildHeader.Name = "StyleChildHeader"

                'StyleChildRow
                StyleChildRow.BackColor = Color.WhiteSmoke
                StyleChildRow.StyleUsing.UseBackColor = True
                StyleChildRow.StyleUsing.UseBorders = False
                StyleChildRow.Padding = New DevExpress.XtraPrinting.PaddingInfo(5, 0, 0, 0)
                StyleChildRow.BorderColor = Color.LightGray
                StyleChildRow.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Solid
                StyleChildRow.Borders = DevExpress.XtraPrinting.BorderSide.All
                StyleChildRow.BorderWidth = 1
                StyleChildRow.Name = "StyleChildRow"

                'StyleChildOdd
                StyleChildOdd.BackColor = Color.White
                StyleChildOdd.StyleUsing.UseBackColor = True
                StyleChildOdd.StyleUsing.UseBorders = True
                StyleChildOdd.Padding = New DevExpress.XtraPrinting.PaddingInfo(5, 0, 0, 0)
                StyleChildOdd.BorderColor = Color.LightGray
                StyleChildOdd.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Solid
                StyleChildOdd.Borders = DevExpress.XtraPrinting.BorderSide.All
                StyleChildOdd.BorderWidth = 1
                StyleChildOdd.Name = "StyleChildOdd"

                'StyleChildEven
                StyleChildEven.BackColor = Color.WhiteSmoke
                StyleChildEven.StyleUsing.UseBackColor = True
                StyleChildEven.StyleUsing.UseBorders = True
                StyleChildEven.Padding = New DevExpress.XtraPrinting.PaddingInfo(5, 0, 0, 0)
                StyleChildEven.BorderColor = Color.LightGray
                StyleChildEven.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Solid
                StyleChildEven.Borders = DevExpress.XtraPrinting.BorderSide.All
                StyleChildEven.BorderWidth = 1
                StyleChildEven.Name = "StyleChildEven"

            Case ExportOptions.ReportStyle.LightBlueOrange
                'StyleParentHeader
                StyleParentHeader.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
                StyleParentHeader.ForeColor = Color.White
                StyleParentHeader.BackColor = Color.FromArgb(84, 132, 213)
                StyleParentHeader.StyleUsing.UseBackColor = True
                StyleParentHeader.StyleUsing.UseBorders = False
                StyleParentHeader.Padding = New DevExpress.XtraPrinting.PaddingInfo(5, 0, 0, 0)
                StyleParentHeader.BorderColor = Color.White
                StyleParentHeader.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Solid
                StyleParentHeader.Borders = DevExpress.XtraPrinting.BorderSide.All
                StyleParentHeader.BorderWidth = 1
                StyleParentHeader.Name = "StyleParentHeader"

                'StyleParentRow
                StyleParentRow.BackColor = Color.FromArgb(196, 220, 255)
                StyleParentRow.StyleUsing.UseBackColor = True
                StyleParentRow.StyleUsing.UseBorders = False
                StyleParentRow.Padding = New DevExpress.XtraPrinting.PaddingInfo(5, 0, 0, 0)
                StyleParentRow.BorderColor = Color.White
                StyleParentRow.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Solid
                StyleParentRow.Borders = DevExpress.XtraPrinting.BorderSide.All
                StyleParentRow.BorderWidth = 1
                StyleParentRow.Name = "StyleParentRow"

                'StyleParentOdd
                StyleParentOdd.BackColor = Color.FromArgb(196, 220, 255)
                StyleParentOdd.StyleUsing.UseBackColor = True
                StyleParentOdd.StyleUsing.UseBorders = False
                StyleParentOdd.Padding = New DevExpress.XtraPrinting.PaddingInfo(5, 0, 0, 0)
                StyleParentOdd.BorderColor = Color.White
                StyleParentOdd.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Solid
                StyleParentOdd.Borders = DevExpress.XtraPrinting.BorderSide.All
                StyleParentOdd.BorderWidth = 1
                StyleParentOdd.Name = "StyleParentOdd"

                'StyleParentEven
                StyleParentEven.BackColor = Color.WhiteSmoke
                StyleParentEven.StyleUsing.UseBackColor = True
                StyleParentEven.StyleUsing.UseBorders = False
                StyleParentEven.Padding = New DevExpress.XtraPrinting.PaddingInfo(5, 0, 0, 0)
                StyleParentEven.BorderColor = Color.White
                StyleParentEven.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Solid
                StyleParentEven.Borders = DevExpress.XtraPrinting.BorderSide.All
                StyleParentEven.BorderWidth = 1
                StyleParentEven.Name = "StyleParentEven"

                'StyleChildHeader
                StyleChildHeader.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
                StyleChildHeader.ForeColor = Color.White
                StyleChildHeader.BackColor = Color.FromArgb(244, 155, 24)
                StyleChildHeader.StyleUsing.UseBackColor = True
                StyleChildHeader.StyleUsing.UseBorders = True
                StyleChildHeader.Padding = New DevExpress.XtraPrinting.PaddingInfo(5, 0, 0, 0)
                StyleChildHeader.BorderColor = Color.White
                StyleChildHeader.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Solid
                StyleChildHeader.Borders = DevExpress.XtraPrinting.BorderSide.All
                StyleChildHeader.BorderWidth = 1
                StyleChildHeader.Name = "StyleChildHeader"

                'StyleChildRow
                StyleChildRow.BackColor = Color.FromArgb(196, 220, 255)
                StyleChildRow.StyleUsing.UseBackColor = True
                StyleChildRow.StyleUsing.UseBorders = False
                StyleChildRow.Padding = New DevExpress.XtraPrinting.PaddingInfo(5, 0, 0, 0)
                StyleChildRow.BorderColor = Color.FromArgb(244, 155, 24)
                StyleChildRow.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Solid
                StyleChildRow.Borders = DevExpress.XtraPrinting.BorderSide.All
                StyleChildRow.BorderWidth = 1
                StyleChildRow.Name = "StyleChildRow"

                'StyleChildOdd
                StyleChildOdd.BackColor = Color.FromArgb(255, 237, 196)
                StyleChildOdd.StyleUsing.UseBackColor = True
                StyleChildOdd.StyleUsing.UseBorders = True
                StyleChildOdd.Padding = New DevExpress.XtraPrinting.PaddingInfo(5, 0, 0, 0)
                StyleChildOdd.BorderColor = Color.FromArgb(244, 155, 24)
                StyleChildOdd.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Solid
                StyleChildOdd.Borders = DevExpress.XtraPrinting.BorderSide.All
                StyleChildOdd.BorderWidth = 1
                StyleChildOdd.Name = "StyleChildOdd"

                'StyleChildEven
                StyleChildEven.BackColor = Color.WhiteSmoke
                StyleChildEven.StyleUsing.UseBackColor = True
                StyleChildEven.StyleUsing.UseBorders = True
                StyleChildEven.Padding = New DevExpress.XtraPrinting.PaddingInfo(5, 0, 0, 0)
                StyleChildEven.BorderColor = Color.FromArgb(244, 155, 24)
                StyleChildEven.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Solid
                StyleChildEven.Borders = DevExpress.XtraPrinting.BorderSide.All
                StyleChildEven.BorderWidth = 1
                StyleChildEven.Name = "StyleChildEven"

        End Select

        ' This fixes each style's position in the sheet, while other code finds the styles through
        ' the Name set above.
        Report.StyleSheet.AddRange(New XRControlStyle() {StyleParentHeader, StyleParentRow, StyleParentOdd, StyleParentEven,
                                                         StyleChildHeader, StyleChildRow, StyleChildOdd, StyleChildEven})
    End Sub

    ''' <summary>
    ''' Looks up the column's metadata. When a row is returned, it adds a header label to the
    ''' report's PageHeader band and a bound value control to its Detail band, at the same Left and
    ''' width. The first metadata row gives the bound column (FUNCTIONCOLUMN), the caption and
    ''' control names (DISPLAYNAME), and the type. Memo becomes rich text bound to Rtf; any other
    ''' type becomes a label bound to Text. With no metadata row, nothing is added. Failures are
    ''' logged and the column is skipped.
    ''' </summary>
    Public Shared Sub AddColumnAndHeader(ByVal ConnectionString As String,
                             ByVal Report As XtraReport,
                             ByVal TableName As String,
                             ByVal DataMember As String,
                             ByVal ColumnWidth As Integer,
                             ByVal Left As Integer,
                             ByVal CanGrow As Boolean,
                             ByVal WordWrap As Boolean,
                             ByVal CurrentDatabase As String)

        Try

            Dim dtsrc As DataTable = Data.GetACTDataFieldByFunctionColumn(ConnectionString, TableName, DataMember, CurrentDatabase)
            If dtsrc.Rows.Count > 0 Then
                Dim fn As String = dtsrc.Rows(0)("FUNCTIONCOLUMN").ToString
                Dim dn As String = dtsrc.Rows(0)("DISPLAYNAME").ToString

                'Header
                Dim ItemHeader As New DevExpress.XtraReports.UI.XRLabel
                ItemHeader.WidthF = ColumnWidth
                ItemHeader.LeftF = Left

                ' Width is clipped at the right margin. With 700 printable, Left 600 and width
                ' 175, 600 + 175 - 1 = 774 exceeds 700, so the width becomes 100.
                If Left + ColumnWidth - 1 > Report.PageWidth - Report.Margins.Left - Report.Margins.Right Then
                    ItemHeader.WidthF = Report.PageWidth - Report.Margins.Left - Report.Margins.Right - Left
                End If


                ' Control names replace spaces with underscores: "Last Name" gives
                ' header_Last_Name for the caption and Last_Name for the value.
                ItemHeader.Name = "header_" & dn.Replace(" ", "_")
                ItemHeader.Text = " " & dn
                ItemHeader.CanGrow = CanGrow
                ItemHeader.WordWrap = WordWrap
                ' The header, odd and even styles all point to StyleParentHeader, so captions
                ' never alternate.
                ItemHeader.StyleName = "StyleParentHeader"
                ItemHeader.OddStyleName = "StyleParentHeader"
                ItemHeader.EvenStyleName = "StyleParentHeader"

                'add to Master title sheet
                Report.Bands(BandKind.PageHeader).Controls.Add(ItemHeader)

                'Master
                Select Case dtsrc.Rows(0)("ACTDATATYPE").ToString.ToUpper
                    ' The type match ignores case, because both sides are upper-cased.
                    Case "Memo".ToUpper
                        'Rich Text List box
                        Dim ItemRtf As New DevExpress.XtraReports.UI.XRRichText

                        ItemRtf.WidthF = ColumnWidth
                        ItemRtf.LeftF = Left

                        If Left + ColumnWidth - 1 > Report.PageWidth - Report.Margins.Left - Report.Margins.Right Then
                            ItemRtf.WidthF = Report.PageWidth - Report.Margins.Left - Report.Margins.Right - Left
                        End If

                        ItemRtf.Name = dn.Replace(" ", "_")
                        ItemRtf.CanGrow = CanGrow
                        ItemRtf.WordWrap = WordWrap
                        ItemRtf.StyleName = "StyleParentRow"
                        ItemRtf.OddStyleName = "StyleParentRow"
                        ItemRtf.EvenStyleName = "StyleParentRow"
                        ItemRtf.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
                        ItemRtf.BorderColor = Color.Gray

                        ' The binding is TableName.FUNCTIONCOLUMN from the metadata, not the
                        ' column name passed in.
                        ItemRtf.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Rtf", Nothing, TableName & "." & fn)})

                        'Add to Master detail
                        Report.Bands(BandKind.Detail).Controls.Add(ItemRtf)

                    Case Else

                        'Master
                        Dim ItemLabel As New DevExpress.XtraReports.UI.XRLabel()

                        ItemLabel.WidthF = ColumnWidth
                        ItemLabel.LeftF = Left

                        If Left + ColumnWidth - 1 > Report.PageWidth - Report.Margins.Left - Report.Margins.Right Then
                            ItemLabel.WidthF = Report.PageWidth - Report.Margins.Left - Report.Margins.Right - Left
                        End If


                        ItemLabel.Name = dn.Replace(" ", "_")
                        ItemLabel.CanGrow = CanGrow
                        ItemLabel.WordWrap = WordWrap
                        ItemLabel.StyleName = "StyleParentRow"
                        ItemLabel.OddStyleName = "StyleParentRow"
                        ItemLabel.EvenStyleName = "StyleParentRow"
                        ItemLabel.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
                        ItemLabel.BorderColor = Color.Gray

                        ItemLabel.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, TableName & "." & fn)})
                        If dtsrc.Rows(0)("ACTDATATYPE").ToString = "Date" Then

                        End If

                        'Add to Master detail
                        Report.Bands(BandKind.Detail).Controls.Add(ItemLabel)

                End Select

            End If

        Catch ex As Exception
            LogError.Write(ex, "AddColumnAndHeader")
        End Try

    End Sub

    ''' <summary>
    ''' Adds a caption label for a child column to Bands(1) of the DetailReportBand, clipped at the
    ''' right margin in the same way as parent headers. There is no metadata lookup, so HeaderText,
    ''' the raw column name, is the caption. Returns the label, or Nothing after logging.
    ''' </summary>
    Public Shared Function AddColumnLabelHeader(ByVal ConnectionString As String,
                                       ByVal Report As XtraReport,
                                       ByVal ReportBand As DevExpress.XtraReports.UI.Band,
                                       ByVal DataMember As String,
                                       ByVal PropertyName As String,
                                       ByVal HeaderText As String,
                                       ByVal TableName As String,
                                       ByVal ColumnWidth As Integer,
                                       ByVal Left As Integer,
                                       ByVal CanGrow As Boolean,
                                       ByVal WordWrap As Boolean,
                                       ByVal BookmarkDataMember As String) As DevExpress.XtraReports.UI.XRLabel
        Try

            Dim ItemHeader As New XRLabel
            ItemHeader.WidthF = ColumnWidth
            ItemHeader.LeftF = Left

            If Left + ColumnWidth - 1 > Report.PageWidth - Report.Margins.Left - Report.Margins.Right Then
                ItemHeader.WidthF = Report.PageWidth - Report.Margins.Left - Report.Margins.Right - Left
            End If

            ItemHeader.Name = "header_" & HeaderText.Replace(" ", "_")
            ItemHeader.Text = " " & HeaderText
            ItemHeader.CanGrow = CanGrow
            ItemHeader.WordWrap = WordWrap
            ItemHeader.StyleName = "StyleChildHeader"
            ItemHeader.OddStyleName = "StyleChildHeader"
            ItemHeader.EvenStyleName = "StyleChildHeader"
            ' Captions use the child header style for every row, with justified middle alignment.
            ItemHeader.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleJustify

            'Add to Master title sheet
            CType(ReportBand, DetailReportBand).Bands(1).Controls.Add(ItemHeader)

            ' The Bookmark is bound only when BookmarkDataMember is not the String.Empty instance,
            ' which InitChildFields ensures for the first header only.
            If Not BookmarkDataMember Is String.Empty Then ItemHeader.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Bookmark", Nothing, BookmarkDataMember)})

            Return ItemHeader
        Catch ex As Exception
            LogError.Write(ex, "AddColumn")
        End Try

        Return Nothing

    End Function

    ''' <summary>
    ''' Adds the bound value control for a child column to Bands(0). The type comes from the first
    ''' metadata row. The lookup is tried with DataMember and, if that finds nothing and DataMember
    ''' contains a dot, again with the part after the last dot. Memo binds Rtf to DataMember, and
    ''' other types bind PropertyName to DataMember, not to FUNCTIONCOLUMN. Returns the control, or
    ''' Nothing when no metadata is found or a step throws.
    ''' </summary>
    Public Shared Function AddColumnLabel(ByVal ConnectionString As String,
                                      ByVal Report As XtraReport,
                                      ByVal ReportBand As DevExpress.XtraReports.UI.Band,
                                      ByVal DataMember As String,
                                      ByVal PropertyName As String,
                                      ByVal HeaderText As String,
                                      ByVal TableName As String,
                                      ByVal ColumnWidth As Integer,
                                      ByVal Left As Integer,
                                      ByVal CanGrow As Boolean,
                                      ByVal WordWrap As Boolean,
                                      ByVal BookmarkDataMember As String,
                                      ByVal CurrentDatabase As String) As DevExpress.XtraReports.UI.XRControl
        Try

            Dim dtsrc As DataTable = Data.GetACTDataFieldByFunctionColumn(ConnectionString, TableName, DataMember, CurrentDatabase)
            If dtsrc.Rows.Count = 0 Then
                ' "Orders.Total" falls back to "Total"; the part after the last dot is used, so
                ' deeper paths drop every qualifier.
                If Not DataMember.IndexOf(".") = -1 Then dtsrc = Data.GetACTDataFieldByFunctionColumn(ConnectionString, TableName, DataMember.Substring(DataMember.LastIndexOf(".") + 1), CurrentDatabase)
            End If

            If dtsrc.Rows.Count > 0 Then
                Dim fn As String = dtsrc.Rows(0)("FUNCTIONCOLUMN").ToString
                Dim dn As String = dtsrc.Rows(0)("DISPLAYNAME").ToString


                Select Case dtsrc.Rows(0)("ACTDATATYPE").ToString.ToUpper
                    Case "Memo".ToUpper
                        'Rich Text List box
                        Dim ItemRtf As New DevExpress.XtraReports.UI.XRRichText

                        ItemRtf.WidthF = ColumnWidth
                        ItemRtf.LeftF = Left

                        If Left + ColumnWidth - 1 > Report.PageWidth - Report.Margins.Left - Report.Margins.Right Then
                            ItemRtf.WidthF = Report.PageWidth - Report.Margins.Left - Report.Margins.Right - Left
                        End If


                        ItemRtf.CanGrow = CanGrow
                        ItemRtf.WordWrap = WordWrap
                        ' Names join the caption and the table, so "Due Date" in Orders gives
                        ' Due_Date_Orders and the same column in two child tables gets distinct
                        ' names.
                        ItemRtf.Name = HeaderText.Replace(" ", "_") & "_" & TableName
                        ItemRtf.StyleName = "StyleChildRow"
                        ItemRtf.OddStyleName = "StyleChildOdd"
                        ItemRtf.EvenStyleName = "StyleChildEven"
                        ItemRtf.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft

                        ItemRtf.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Rtf", Nothing, DataMember)})

                        'Bind the bookmark data member if one was set.
                        If Not BookmarkDataMember Is String.Empty Then ItemRtf.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Bookmark", Nothing, BookmarkDataMember)})

                        ' Value controls go into Bands(0), the detail band created by
                        ' InitChildBand.
                        CType(ReportBand, DetailReportBand).Bands.Item(0).Controls.Add(ItemRtf)

                        Return ItemRtf
                    Case Else

                        'Master
                        Dim ItemLabel As New DevExpress.XtraReports.UI.XRLabel()
                        ItemLabel.WidthF = ColumnWidth
                        ItemLabel.LeftF = Left

                        If Left + ColumnWidth - 1 > Report.PageWidth - Report.Margins.Left - Report.Margins.Right Then
                            ItemLabel.WidthF = Report.PageWidth - Report.Margins.Left - Report.Margins.Right - Left
                        End If
                        ItemLabel.CanGrow = CanGrow
                        ItemLabel.WordWrap = WordWrap
                        ItemLabel.Name = HeaderText.Replace(" ", "_") & "_" & TableName
                        ItemLabel.StyleName = "StyleChildRow"
                        ItemLabel.OddStyleName = "StyleChildOdd"
                        ItemLabel.EvenStyleName = "StyleChildEven"
                        ItemLabel.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
                        ' Only the label binds through PropertyName; InitChildFields passes
                        ' "Text".
                        ItemLabel.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding(PropertyName, Nothing, DataMember)})

                        'Bind the bookmark data member if one was set.
                        If Not BookmarkDataMember Is String.Empty Then ItemLabel.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Bookmark", Nothing, BookmarkDataMember)})
                        CType(ReportBand, DetailReportBand).Bands.Item(0).Controls.Add(ItemLabel)
                        Return ItemLabel
                End Select

            End If

        Catch ex As Exception
            LogError.Write(ex, "AddColumn")
        End Try

        Return Nothing

    End Function

    ''' <summary>
    ''' Sets the label named xrlblReportName, found by a recursive search, to the file name without
    ''' folder or extension. A report without that label is left alone. Returns True, and exceptions
    ''' go to the caller.
    ''' </summary>
    Public Shared Function PopulateHeader(ByVal Report As Gallanex.ReportDesigner.XtraReportACT, ByVal ReportNameandPath As String) As Object
        Try
            'POPULATE HEADER
            Dim xrLblReportName As DevExpress.XtraReports.UI.XRLabel = Report.FindControl("xrlblReportName", True)

            If Not xrLblReportName Is Nothing Then
                xrLblReportName.Text = Global.Gallanex.Common.Utilities.Computer.JustFileNameNoExt(ReportNameandPath)
            End If

            Return True
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Appends a sample BeforePrint handler to ScriptsSource in the report's script language, and
    ''' does nothing for JScript. It appends rather than replaces, so each call adds another copy.
    ''' Returns True, and exceptions go to the caller.
    ''' </summary>
    Public Shared Function PopulateScript(ByVal Report As Gallanex.ReportDesigner.XtraReportACT) As Object
        Try
            'POPULATE the script
            'populates the current report text
            'instantiate the ScriptLanguage


            Select Case Report.ScriptLanguage
                Case DevExpress.XtraReports.ScriptLanguage.VisualBasic
                    Report.ScriptsSource &= _
                    "'----------------------------------------------------------------------------------------)" & vbCrLf & _
                    " ' Example script to open the debugger" & vbCrLf & _
                    "'  Gallanex.Common.Reporting.Data.OpenDebugger(me,sender,e)" & vbCrLf & _
                    "'----------------------------------------------------------------------------------------)" & vbCrLf & _
                    vbCrLf &
                    "Private Sub xrLabel1_BeforePrint(ByVal sender As Object,ByVal e As System.Drawing.Printing.PrintEventArgs)" & vbCrLf & _
                    "     ' This script populates the [MyRecord] fields" & vbCrLf & _
                    "     sender.text = Gallanex.Common.Reporting.Data.GetMyRecord(sender,e)" & vbCrLf & _
                    "End Sub"


                Case DevExpress.XtraReports.ScriptLanguage.CSharp
                    Report.ScriptsSource &= "private void xrLabel1_BeforePrint(object sender, System.Drawing.Printing.PrintEventArgs e) {" & vbCrLf & _
                    "        XRLabel label = (XRLabel)sender; " & vbCrLf & _
                    "        label.Text = Gallanex.Common.Reporting.Data.GetMyRecord(sender,e); }"

                Case DevExpress.XtraReports.ScriptLanguage.JScript

            End Select

            Return True
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Collects every DetailBand in the report: top-level bands in index order and, for each
    ''' DetailReportBand, those nested inside it, depth first. On failure, the list gathered so far
    ''' is returned after logging.
    ''' </summary>
    Public Shared Function DetailBandList(ByVal Report As Gallanex.ReportDesigner.XtraReportACT) As List(Of DevExpress.XtraReports.UI.DetailBand)

        Dim myBandList As New List(Of DevExpress.XtraReports.UI.DetailBand)

        Try

            For i As Integer = 0 To Report.Bands.Count - 1
                If TypeOf Report.Bands(i) Is DevExpress.XtraReports.UI.DetailBand Then
                    myBandList.Add(DirectCast(Report.Bands(i), DevExpress.XtraReports.UI.DetailBand))
                End If

                If TypeOf Report.Bands(i) Is DevExpress.XtraReports.UI.DetailReportBand Then
                    GetBandsRecursive(TryCast(Report.Bands(i), DevExpress.XtraReports.UI.DetailReportBand), myBandList)
                End If

            Next


            Return myBandList

        Catch ex As Exception
            LogError.Write(ex, "GetBands")
        End Try

        Return myBandList
    End Function

    ''' <summary>
    ''' Appends the DetailBands directly inside db to bandsList and recurses into nested
    ''' DetailReportBands. Errors are logged, and what was added before the error stays in the list.
    ''' </summary>
    Public Shared Sub GetBandsRecursive(ByVal db As DevExpress.XtraReports.UI.DetailReportBand, ByRef bandsList As List(Of DevExpress.XtraReports.UI.DetailBand))

        Try
            For i As Integer = 0 To db.Bands.Count - 1
                If TypeOf db.Bands(i) Is DevExpress.XtraReports.UI.DetailBand Then
                    bandsList.Add(DirectCast(db.Bands(i), DevExpress.XtraReports.UI.DetailBand))
                Else
                    If TypeOf db.Bands(i) Is DevExpress.XtraReports.UI.DetailReportBand Then
                        GetBandsRecursive(TryCast(db.Bands(i), DevExpress.XtraReports.UI.DetailReportBand), bandsList)
                    End If
                End If
            Next

        Catch ex As Exception
            LogError.Write(ex, "GetBands")
        End Try

    End Sub


    ''' <summary>
    ''' Shows a modal marquee progress form titled "Opening report." on the calling thread, and
    ''' blocks until the form closes or the thread is aborted. An abort lands in the
    ''' ThreadAbortException handler, which hides and closes the form; any other exception does the
    ''' same. Finally always disposes the form.
    ''' </summary>
    Public Shared Sub ShowContinuousProgressBar()
        Dim localfrmProgress As New frmProgressBar
        Try
            ' Each step first checks that the thread is still Running, so the form is not set up
            ' or shown once an abort has begun.
            If Thread.CurrentThread.ThreadState = Threading.ThreadState.Running Then
                If Thread.CurrentThread.ThreadState = Threading.ThreadState.Running Then localfrmProgress.ProgressBar1.Style = ProgressBarStyle.Marquee
                If Thread.CurrentThread.ThreadState = Threading.ThreadState.Running Then localfrmProgress.Text = "Opening report."
                If Thread.CurrentThread.ThreadState = Threading.ThreadState.Running Then localfrmProgress.ProgressBar1.MarqueeAnimationSpeed = 40
                If Thread.CurrentThread.ThreadState = Threading.ThreadState.Aborted Or
               Thread.CurrentThread.ThreadState = Threading.ThreadState.AbortRequested Then Exit Sub
                ' ShowDialog blocks here until the form closes or an abort interrupts it.
                If Thread.CurrentThread.ThreadState = Threading.ThreadState.Running Then localfrmProgress.ShowDialog()
            End If
        Catch ex As Threading.ThreadAbortException
            If Not localfrmProgress.IsDisposed Then
                localfrmProgress.Hide()
                localfrmProgress.Close()
            End If
        Catch ex As Exception
            If Not localfrmProgress.IsDisposed Then
                localfrmProgress.Hide()
                localfrmProgress.Close()
            End If
        Finally
            ' Runs on every exit path, including the early Exit Sub.
            localfrmProgress.Dispose()
        End Try
    End Sub

End Class
