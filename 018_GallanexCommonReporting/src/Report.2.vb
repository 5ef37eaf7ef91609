' Runs one scheduled report row from start to finish. It loads a saved layout into an
' XtraReportACT, may narrow its SQL with a condition from the row, and builds the document. It
' then prints it, exports it in one of several formats, or splits it into one file per page-break
' group and hands each file to PostPrintAction. The DataRow is both input and shared state: e-mail
' settings from the layout and per-group recipients are written back into it before it is passed
' to PostPrintAction. An optional last step logs on to the Act framework and creates one activity
' per contact found in the report's first data table.
Imports DevExpress.XtraPrinting
Imports System.IO
Imports Gallanex.Common
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Utilities
Imports DevExpress.XtraReports.UI
Imports Gallanex.Common.Reporting.Gallanex.ReportDesigner
Partial Public Class Report
    ''' <summary>
    ''' Runs one scheduled row: it loads the layout, may append a filter, builds the document,
    ''' carries out the row's action and may create activities. It returns False only when the
    ''' output folder cannot be created. Many step failures are emailed and the run continues, while
    ''' layout load, document build and activity failures are rethrown. If PreviewReport is Nothing, a new report
    ''' is created.
    ''' </summary>
    Public Shared Function AutoRun(ByVal CurrentConnectionString As String, ByVal Logger As ReportLogFile, ByVal AutoRunRow As DataRow, ByVal ProductMode As GallanexEnumorators.ProductMode, ByVal TestMode As Boolean, ByVal TestModeEmail As String, ByVal PreviewReport As XtraReportACT, ByVal padFile As String, ByVal usr As String, ByVal pwd As String) As Boolean
        ' Everything below sits in this block, and its handler logs and rethrows. Apart from the
        ' False return for an output folder that cannot be created, a failure is either absorbed
        ' by a step's own handler or ends the call with an exception.
        Try


            '//CUSTOMISE THE OUTPUT FORMAT OUTPUT
            Dim pdfExportOptions As DevExpress.XtraPrinting.PdfExportOptions = ExportOptions.pdfExportOptions(AutoRunRow)
            Dim pdfPermissionsOptions As PdfPermissionsOptions = ExportOptions.PdfPermissionsOptions(AutoRunRow)
            Dim csvExportOptions As CsvExportOptions = ExportOptions.CsvExportOptions(AutoRunRow)
            Dim htmlExportOptions As HtmlExportOptions = ExportOptions.HtmlExportOptions(AutoRunRow)
            Dim mhtExportOptions As MhtExportOptions = ExportOptions.MhtExportOptions(AutoRunRow)
            Dim rtfExportOptions As RtfExportOptions = ExportOptions.RtfExportOptions(AutoRunRow)
            Dim textExportOptions As TextExportOptions = ExportOptions.TextExportOptions(AutoRunRow)
            Dim xlsExportOptions As XlsExportOptions = ExportOptions.XlsExportOptions(AutoRunRow)
            Dim xlsxExportOptions As XlsxExportOptions = ExportOptions.XlsxExportOptions(AutoRunRow)
            Dim imageExportOptions As ImageExportOptions = ExportOptions.ImageExportOptions(AutoRunRow)

            '//REM :: CREATE REPORT :: REM\\
            ' A report made here is disposed at the end; one passed in stays the caller's.
            Dim OwnReport As Boolean = PreviewReport Is Nothing
            If PreviewReport Is Nothing Then

                ' If construction fails, a modal message box waits for a user and the error is
                ' emailed. PreviewReport then stays Nothing, so the LoadLayout call below fails
                ' and its handler rethrows.
                Try
                    PreviewReport = New XtraReportACT()

                    Logger.Write(" AutoRun : XtraReportACT NEW")
                Catch ex As Exception
                    MessageBox.Show(ex.Message, "Impact Reports", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Logger.Write(" AutoRun : EmailError 02 = " & ex.Message)
                    EmailError(Logger, ex, "AutoRunReport:NEW Reporting.Gallanex.ReportDesigner.XtraReportACT", AutoRunRow("ReportXfile"))
                End Try

            End If
            '//REM :: XtraRepXtraReportACTortFile :: REM\\
            Try
                ' If loading fails, the error is logged, emailed and rethrown.
                PreviewReport.LoadLayout(AutoRunRow("ReportXfile"))
            Catch ex As Exception
                ' The log is opened.
                Logger.Open()
                Logger.Write(" AutoRun : EmailError 03 = " & ex.Message)
                EmailError(Logger, ex, "AutoRunReport:LoadLayout", AutoRunRow("ReportXfile"))
                Throw
            End Try


            Try
                ' Set only after LoadLayout has filled the report. A failure is logged and
                ' emailed, and the run continues with the layout as loaded.
                PreviewReport.AutorunMode = True
            Catch ex As Exception
                Logger.Write(" AutoRun : EmailError 04 = " & ex.Message & vbCr)
                EmailError(Logger, ex, "AutoRunReport:AutorunMode = True", AutoRunRow("ReportXfile"))
            End Try


            ' Stays Nothing if its construction fails; the closing disposals test for Nothing
            ' before calling Dispose.
            Dim PrintReport As ReportPrintTool = Nothing

            Try
                ' The ToFile exports below all write from this tool's PrintingSystem, so they
                ' contain the pages that CreateDocument produces further down.
                PrintReport = New ReportPrintTool(PreviewReport, False)
            Catch ex As Exception
                Logger.Write(" AutoRun : EmailError 05 = " & ex.Message & vbCr)
                EmailError(Logger, ex, "AutoRunReport:NEW ReportPrintTool", AutoRunRow("ReportXfile"))
            End Try

            Try
                ' An unattended run must not open the progress window the printing system would
                ' otherwise show.
                PrintReport.PrintingSystem.ShowPrintStatusDialog = False
            Catch ex As Exception
                Logger.Write(" AutoRun : EmailError 06 = " & ex.Message & vbCr)
                EmailError(Logger, ex, "AutoRunReport:ShowPrintStatusDialog", AutoRunRow("ReportXfile"))
            End Try


            Try
                ' Suppresses the prompt about margins outside the printable area, which would
                ' otherwise wait for a user.
                PrintReport.PrintingSystem.ShowMarginsWarning = False
            Catch ex As Exception
                Logger.Write(" AutoRun : EmailError 07 = " & ex.Message & vbCr)
                EmailError(Logger, ex, "AutoRunReport:ShowMarginsWarning", AutoRunRow("ReportXfile"))
            End Try

            Try
                ' Only a watermark whose text equals this literal exactly, case included, is
                ' cleared; any other watermark text saved in the layout is kept.
                If PreviewReport.Watermark.Text = "Impact Trial Mode" Then PreviewReport.Watermark.Text = String.Empty
            Catch ex As Exception
                Logger.Write(" AutoRun : EmailError 08 = " & ex.Message & vbCr)
                EmailError(Logger, ex, "AutoRunReport:Watermark", AutoRunRow("ReportXfile"))
            End Try

            Try
                If PreviewReport.Watermark.Text = "Impact Trial Mode" Then PreviewReport.Watermark.Text = String.Empty
            Catch ex As Exception
                Logger.Write(" AutoRun : EmailError 08 = " & ex.Message & vbCr)
                EmailError(Logger, ex, "AutoRunReport:Watermark", AutoRunRow("ReportXfile"))
            End Try
            '////////////////////////////////////////
            '  TRY SETTING email etc FROM report file
            '////////////////////////////////////////
            If Not CurrentConnectionString Is String.Empty Then
                PreviewReport.CurrentConnectionString = CurrentConnectionString
            End If
            ' Non-empty e-mail settings saved in the layout take precedence over the schedule row.
            ' They are written into AutoRunRow itself, so the caller's DataRow is changed and
            ' every PostPrintAction call below receives these values.
            If PreviewReport.EmailTo <> "" Then AutoRunRow("EMAILTo") = PreviewReport.EmailTo
            If PreviewReport.EmailCc <> "" Then AutoRunRow("EMAILCc") = PreviewReport.EmailCc
            If PreviewReport.EmailSubject <> "" Then AutoRunRow("EMAILSubject") = PreviewReport.EmailSubject
            If PreviewReport.EmailBody <> "" Then AutoRunRow("EMAILBodyHTML") = PreviewReport.EmailBody

            'SQL
            Try
                ' The criteria column is ignored when it is DBNull, empty or the text TRUE in any
                ' case. Any other value is treated as a SQL condition, such as
                ' [Contact].[ContactID] = 5, and its bracketed names decide whether it may be
                ' appended.
                If AutoRunRow("SQLRunCriteriaAppend") Is DBNull.Value Then
                ElseIf AutoRunRow("SQLRunCriteriaAppend") = String.Empty Then
                ElseIf AutoRunRow("SQLRunCriteriaAppend").ToUpper = "TRUE" Then
                Else
                    '//append download to sql running
                    Dim SQLRunCriteriaAppendAcceptableField As Boolean = False
                    ' Takes the text after the first character up to the first ], and accepts the
                    ' condition when the query contains FROM followed by that name. For
                    ' [Contact].[ContactID] = 5, IndexOf("]") is 8, Substring(1, 7) gives Contact,
                    ' and the test is for FROM CONTACT. With no ] at all the length is -2,
                    ' Substring throws, and this block's handler emails the error, leaving the
                    ' query unchanged.
                    If PreviewReport.QueryString.ToUpper.Contains("FROM " & AutoRunRow("SQLRunCriteriaAppend").ToString.Substring(1, AutoRunRow("SQLRunCriteriaAppend").ToString.IndexOf("]") - 1).ToUpper) Then
                        SQLRunCriteriaAppendAcceptableField = True
                        Logger.Write(" AutoRun : XtraReportACT SQLRunCriteriaAppend FROM [TableName]")
                    ElseIf AutoRunRow("SQLRunCriteriaAppend").ToString.ToUpper.StartsWith("[CONTACT].[CONTACTID]") And PreviewReport.QueryString.ToUpper.Contains("CONTACTID") Then
                        SQLRunCriteriaAppendAcceptableField = True
                        Logger.Write(" AutoRun : XtraReportACT SQLRunCriteriaAppend [CONTACT].[CONTACTID]")
                    ElseIf AutoRunRow("SQLRunCriteriaAppend").ToString.ToUpper.StartsWith("[CONTACTID]") And PreviewReport.QueryString.ToUpper.Contains("CONTACTID") Then
                        SQLRunCriteriaAppendAcceptableField = True
                        Logger.Write(" AutoRun : XtraReportACT SQLRunCriteriaAppend CONTACTID")
                    ElseIf AutoRunRow("SQLRunCriteriaAppend").ToString.ToUpper.Contains("[COMPANY].[COMPANYID]") And PreviewReport.QueryString.ToUpper.Contains("COMPANYID") Then
                        SQLRunCriteriaAppendAcceptableField = True
                        Logger.Write(" AutoRun : XtraReportACT SQLRunCriteriaAppend [COMPANY].[COMPANYID]")
                    ElseIf AutoRunRow("SQLRunCriteriaAppend").ToString.ToUpper.Contains("[COMPANYID]") And PreviewReport.QueryString.ToUpper.Contains("COMPANYID") Then
                        SQLRunCriteriaAppendAcceptableField = True
                        Logger.Write(" AutoRun : XtraReportACT SQLRunCriteriaAppend COMPANYID")
                    ElseIf AutoRunRow("SQLRunCriteriaAppend").ToString.ToUpper.Contains("[GROUP].[GROUPID]") And PreviewReport.QueryString.ToUpper.Contains("GROUPID") Then
                        SQLRunCriteriaAppendAcceptableField = True
                        Logger.Write(" AutoRun : XtraReportACT SQLRunCriteriaAppend [GROUP].GROUPID")
                    ElseIf AutoRunRow("SQLRunCriteriaAppend").ToString.ToUpper.Contains("[GROUPID]") And PreviewReport.QueryString.ToUpper.Contains("GROUPID") Then
                        SQLRunCriteriaAppendAcceptableField = True
                        Logger.Write(" AutoRun : XtraReportACT SQLRunCriteriaAppend GROUPID")
                    ElseIf AutoRunRow("SQLRunCriteriaAppend").ToString.ToUpper.Contains("[OPPORTUNITY].[OPPORTUNITYID]") And PreviewReport.QueryString.ToUpper.Contains("OPPORTUNITYID") Then
                        SQLRunCriteriaAppendAcceptableField = True
                        Logger.Write(" AutoRun : XtraReportACT SQLRunCriteriaAppend [OPPORTUNITY].[OPPORTUNITYID]")
                    ElseIf AutoRunRow("SQLRunCriteriaAppend").ToString.ToUpper.Contains("[OPPORTUNITYID]") And PreviewReport.QueryString.ToUpper.Contains("OPPORTUNITYID") Then
                        SQLRunCriteriaAppendAcceptableField = True
                        Logger.Write(" AutoRun : XtraReportACT SQLRunCriteriaAppend OPPORTUNITYID")
                    ElseIf AutoRunRow("SQLRunCriteriaAppend").ToString.ToUpper.Contains("[ACTIVITYID]") And PreviewReport.QueryString.ToUpper.Contains("ACTIVITYID") Then
                        SQLRunCriteriaAppendAcceptableField = True
                        Logger.Write(" AutoRun : XtraReportACT SQLRunCriteriaAppend ACTIVITYID")
                    Else
                        Try
                            Dim ImpactIDStringBuilderTo As String = (AutoRunRow("SQLRunCriteriaAppend").ToString.Substring(1, AutoRunRow("SQLRunCriteriaAppend").ToString.IndexOf("]") - 1) & "ID").ToUpper
                            If AutoRunRow("SQLRunCriteriaAppend").ToString.ToUpper.StartsWith("[" & ImpactIDStringBuilderTo & "]") And PreviewReport.QueryString.ToUpper.Contains(ImpactIDStringBuilderTo) Then
                                SQLRunCriteriaAppendAcceptableField = True
                                Logger.Write(" AutoRun : XtraReportACT SQLRunCriteriaAppend " & ImpactIDStringBuilderTo)
                            End If
                        Catch ex As Exception
                        End Try
                    End If

                    ' When no branch accepted the condition, only a log line is written and the
                    ' query is left as it was.
                    If SQLRunCriteriaAppendAcceptableField Then

                        ' Keyword searches run on an upper-cased copy, but the indexes found are
                        ' applied to the original text, so the query keeps its own casing. Both
                        ' keywords are matched together with a trailing space.
                        If PreviewReport.QueryString.ToUpper.IndexOf("WHERE ") = -1 Then 'no where
                            If PreviewReport.QueryString.ToUpper.IndexOf("ORDER BY ") = -1 Then 'no order by
                                ' With neither WHERE nor ORDER BY, the condition is simply
                                ' appended. SELECT * FROM Contact becomes SELECT * FROM Contact
                                ' WHERE [Contact].[ContactID] = 5.
                                PreviewReport.QueryString &= " WHERE " + AutoRunRow("SQLRunCriteriaAppend")
                            Else 'THERE IS AN ORDER BY
                                ' The condition is inserted before ORDER BY so the sort stays
                                ' last. SELECT * FROM Contact ORDER BY Name becomes SELECT * FROM
                                ' Contact  WHERE c ORDER BY Name, with the space that already
                                ' stood before ORDER BY kept.
                                PreviewReport.QueryString = PreviewReport.QueryString.Substring(0, PreviewReport.QueryString.ToUpper.IndexOf("ORDER BY ")) + " WHERE " + AutoRunRow("SQLRunCriteriaAppend") + " " + PreviewReport.QueryString.Substring(PreviewReport.QueryString.ToUpper.IndexOf("ORDER BY "))
                            End If

                        Else 'WHERE THERE is A WHERE
                            ' The split is at the first "WHERE " anywhere in the text, including
                            ' inside a subquery. The existing clause and the condition are each
                            ' put in parentheses and joined with AND. For example, "… WHERE A=1
                            ' ORDER BY N" becomes "… WHERE (A=1 ) AND (f) ORDER BY N". Where the
                            ' clause's brackets don't balance (that WHERE is inside a subquery),
                            ' it is left bare and only the condition is bracketed.
                            Dim QueryStringASFROMWHERE As String = PreviewReport.QueryString.Substring(0, PreviewReport.QueryString.ToUpper.IndexOf("WHERE "))
                            Dim QueryStringASWHERE As String = PreviewReport.QueryString.Substring(PreviewReport.QueryString.ToUpper.IndexOf("WHERE "))
                            Dim WhereOpen As String = "WHERE (", WhereClose As String = ") AND ("
                            ' Split returns one part more than there are separators, so equal part
                            ' counts mean the tail from WHERE onward holds as many ( as )
                            ' characters.
                            If QueryStringASWHERE.Split("("c).Length <> QueryStringASWHERE.Split(")"c).Length Then WhereOpen = "WHERE " : WhereClose = " AND ("
                            If QueryStringASWHERE.ToUpper.IndexOf("ORDER BY ") = -1 Then 'no order by
                                ' Substring(6) drops the six characters of "WHERE ", leaving only
                                ' the existing condition to wrap.
                                PreviewReport.QueryString = QueryStringASFROMWHERE + WhereOpen + QueryStringASWHERE.Substring(6) + WhereClose + AutoRunRow("SQLRunCriteriaAppend") + ")"
                            Else 'THERE IS AN ORDER BY
                                ' The ORDER BY index is taken within the tail, so the existing
                                ' condition runs from offset 6 up to that index, and the sort
                                ' clause is copied after the closing bracket.
                                PreviewReport.QueryString = QueryStringASFROMWHERE + WhereOpen + QueryStringASWHERE.Substring(6, QueryStringASWHERE.ToUpper.IndexOf("ORDER BY ") - 6) + WhereClose + AutoRunRow("SQLRunCriteriaAppend") + ") " + QueryStringASWHERE.Substring(QueryStringASWHERE.ToUpper.IndexOf("ORDER BY "))
                            End If
                        End If
                    Else
                        Logger.Write(" AutoRun : XtraReportACT SQLRunCriteriaAppend Could NOT append: " + AutoRunRow("SQLRunCriteriaAppend"))
                    End If
                End If
            Catch ex As Exception
                EmailError(Logger, ex, "AutoRunReport:SQLRunCriteriaAppend", AutoRunRow("ReportXfile"))
            End Try


            Try
                Logger.Write(" AutoRun : CreateDocument:ControlType =" & PreviewReport.ControlType)

                ' The connection string is split on ; and its first four parts are logged by
                ' position, with labels that assume the order provider, data source, database,
                ' user. The fifth part is never written, and the sixth is logged as a timeout only
                ' when more than five parts exist. A shorter string throws
                ' IndexOutOfRangeException; the empty handler absorbs it and the remaining log
                ' lines are skipped.
                Try
                    Logger.Write(" AutoRun : CreateDocument:PROVIDER =" & PreviewReport.CurrentConnectionString.Split(";")(0))
                    Logger.Write(" AutoRun : CreateDocument:DATASOURCE =" & PreviewReport.CurrentConnectionString.Split(";")(1))
                    Logger.Write(" AutoRun : CreateDocument:DB =" & PreviewReport.CurrentConnectionString.Split(";")(2))
                    Logger.Write(" AutoRun : CreateDocument:USER =" & PreviewReport.CurrentConnectionString.Split(";")(3))
                    Logger.Write(" AutoRun : CreateDocument:PW =<nice try :) >")
                    If PreviewReport.CurrentConnectionString.Split(";").Length > 5 Then Logger.Write(" AutoRun : CreateDocument:TIMEOUT =" & PreviewReport.CurrentConnectionString.Split(";")(5))
                Catch ex As Exception
                End Try
                Logger.Write(" AutoRun : CreateDocument:Query =" & PreviewReport.QueryString)
                If PreviewReport.ScriptsSource <> "" Then Logger.Write(" AutoRun : " & PreviewReport.ScriptsSource)
                ' Any appended filter is already in QueryString at this point, which is where the
                ' pages exported below are produced. A failure goes on to the outer handler.
                PreviewReport.CreateDocument()
                Logger.Write(" AutoRun : XtraReportACT CreateDocument")
            Catch ex As Exception
                Throw ex
            End Try
            ' This is the row handed to PostPrintAction in the PDF single-file, RTF single-file,
            ' TXT, XLS and XLSX branches; the activity block may also assign it.
            Dim dr As DataRow = Nothing
            ' A DBNull action skips both the output step and activity creation, because the
            ' activity block is nested inside this test. An action value that matches no case
            ' skips output but still reaches the activity block.
            If Not AutoRunRow("action") Is DBNull.Value Then
                Select Case AutoRunRow("action")
                    Case ExportOptions.AutoAction.Print
                        ' Printer preferences are stored in a file under the machine-wide common
                        ' application data folder, on a path ending with this assembly's name, so
                        ' every user of the machine shares them.
                        Dim Preferences As New Preferences_StandAlone(System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & GallanexEnumorators.GallanexSupportFolder & My.Application.Info.AssemblyName & "\")
                        Logger.Write(" AutoRun : Preferences = " & Preferences.AppConfigFilename & vbCr)
                        Try
                            ' Missing keys are seeded with FALSE and 15 on first use. A failure
                            ' shows a modal message box, which waits for a user, and is emailed;
                            ' printing is still attempted.
                            If Preferences.GetValue("PrinterStatus.Override") = String.Empty Then
                                Preferences.SetValue("PrinterStatus.Override", "FALSE")
                                Logger.Write(" AutoRun : PrinterStatus.Override = FALSE" & vbCr)
                            End If
                            If Preferences.GetValue("PrinterStatus.WaitForQueInMinutes") = String.Empty Then
                                Preferences.SetValue("PrinterStatus.WaitForQueInMinutes", "15")
                                Logger.Write(" AutoRun : PrinterStatus.WaitForQueInMinutes = 15" & vbCr)
                            End If


                        Catch ex As Exception

                            Try
                                If AutoRunRow("ReportXfile") Is DBNull.Value Then
                                    MessageBox.Show(ex.Message, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Else
                                    If MessageBox.Show(AutoRunRow("ReportXfile").ToString & vbCr & vbCr & ex.Message, "Impact Reports", MessageBoxButtons.YesNo, MessageBoxIcon.Error) = Windows.Forms.DialogResult.Yes Then Logger.Open()
                                End If
                            Catch ex2 As Exception
                                MessageBox.Show(ex.Message & vbCr & vbCr & ex2.Message, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try
                            Logger.Write(" AutoRun : EmailError 01 = " & ex.Message & vbCr)
                            EmailError(Logger, ex, "AutoRunReport:SetPreferences", AutoRunRow("ReportXfile"))
                        End Try

                        Logger.Write(" AutoRun : XtraReportACT action=PRINT" & vbCr)
                        ' Starting at PrinterIdle means the job prints without any status query
                        ' when the override is on. Only the exact upper-case text TRUE turns the
                        ' override on, so a stored value of true or True still queries the
                        ' printer.
                        Dim PrinterChecksPassed As ExportOptions.PrinterStatus = ExportOptions.PrinterStatus.PrinterIdle 'force OK

                        If Preferences.GetValue("PrinterStatus.Override") = String.Empty Then Preferences.SetValue("PrinterStatus.Override", "FALSE")
                        If Not Preferences.GetValue("PrinterStatus.Override") = "TRUE" Then
                            'check for printer status!!!!
                            PrinterChecksPassed = GetPrinterStatus(AutoRunRow("actionprintername"))
                        End If
                        Dim i As Integer = 0
                        ' 5 applies only when the stored value cannot be converted to an integer;
                        ' the seeded default is 15.
                        Dim PrinterWaitForQueInMinutes As Integer = 5
                        Try : PrinterWaitForQueInMinutes = Convert.ToInt32(Preferences.GetValue("PrinterStatus.WaitForQueInMinutes"))
                        Catch ex As Exception : End Try
                        ' Only Unknown and Other cause a wait. Each pass sleeps one minute on the
                        ' calling thread and queries again, so with the default of 15 a printer
                        ' that stays Unknown holds the run for 15 minutes before the job is
                        ' dropped. Any other status ends the wait at once.
                        Do While (PrinterChecksPassed = ExportOptions.PrinterStatus.PrinterUnknown Or PrinterChecksPassed = ExportOptions.PrinterStatus.PrinterOther) And i < PrinterWaitForQueInMinutes
                            Threading.Thread.Sleep(60000) 'wait 1 minute before checking the printer again
                            PrinterChecksPassed = GetPrinterStatus(AutoRunRow("actionprintername"))
                            i = i + 1
                        Loop

                        ' Only these three statuses lead to printing. Any other status, including
                        ' a printer still Unknown after the wait, emails an error naming the
                        ' status and skips the job; the run still returns True.
                        If PrinterChecksPassed = ExportOptions.PrinterStatus.PrinterIdle Or PrinterChecksPassed = ExportOptions.PrinterStatus.PrinterPrinting Or PrinterChecksPassed = ExportOptions.PrinterStatus.PrinterWarmingUp Then
                            ' Passing False to CreateDocument makes the pages finish building
                            ' before Print is called. The job goes to actionprintername, the
                            ' printer whose status was checked.
                            Dim PrintToolBase As ReportPrintTool = New ReportPrintTool(PreviewReport, False)
                            PrintToolBase.Report.CreateDocument(False)
                            PrintToolBase.Print(AutoRunRow("actionprintername").ToString)
                            PrintToolBase.Dispose()
                        Else
                            EmailError(Logger, New Exception("Printer not ready :" + PrinterChecksPassed.ToString), "The printer returned the status of " + PrinterChecksPassed.ToString + " so the print job was cancelled.", AutoRunRow("ReportXfile"))
                        End If

                    Case ExportOptions.AutoAction.ToFile
                        Logger.Write(" AutoRun : XtraReportACT action=ToFILE" + vbCr)
                        ' The output folder comes from actionoutputfilename through
                        ' Computer.JustPath and is created when missing. The split branches also
                        ' write their numbered files into this folder.
                        Dim justPathName As String = Computer.JustPath(AutoRunRow("actionoutputfilename"))
                        If Not Directory.Exists(justPathName) Then
                            Try
                                Directory.CreateDirectory(justPathName)
                            Catch ex As Exception
                                Try
                                    If AutoRunRow("ReportXfile") Is DBNull.Value Then
                                        MessageBox.Show(ex.Message, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    Else
                                        If MessageBox.Show(AutoRunRow("ReportXfile").ToString & vbCr & vbCr & ex.Message, "Impact Reports", MessageBoxButtons.YesNo, MessageBoxIcon.Error) = Windows.Forms.DialogResult.Yes Then Logger.Open()
                                    End If
                                Catch ex2 As Exception
                                    MessageBox.Show(ex.Message & vbCr & vbCr & ex2.Message, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End Try
                                ' This is the only path that returns False. The print tool is
                                ' disposed, and the report is disposed only when it was created in
                                ' this call.
                                If PrintReport IsNot Nothing Then PrintReport.Dispose()
                                If OwnReport Then PreviewReport.Dispose()
                                Return False
                            End Try
                        End If

                        ' DirectCast unboxes only when the column holds a boxed value of the enum
                        ' or of its exact underlying type; any other numeric type throws
                        ' InvalidCastException, which ends the run through the outer handler. An
                        ' output type matching no case exports nothing.
                        Select Case DirectCast(AutoRunRow("actionoutputtype"), ExportOptions.AutoActionOutputType)
                            Case ExportOptions.AutoActionOutputType.CSV
                                Logger.Write(" AutoRun : XtraReportACT action=CSV" + vbCr)
                                ' A single-file export writes the whole document to
                                ' actionoutputfilename and passes Nothing as the data row.
                                PrintReport.PrintingSystem.ExportToCsv(AutoRunRow("actionoutputfilename"), csvExportOptions)
                                PostPrintAction(Logger, AutoRunRow, Nothing, AutoRunRow("actionoutputfilename"), TestMode, TestModeEmail)
                            Case ExportOptions.AutoActionOutputType.IMG
                                Logger.Write(" AutoRun : XtraReportACT action=IMG" + vbCr)
                                PrintReport.PrintingSystem.ExportToImage(AutoRunRow("actionoutputfilename"), imageExportOptions)
                                PostPrintAction(Logger, AutoRunRow, Nothing, AutoRunRow("actionoutputfilename"), TestMode, TestModeEmail)
                            Case ExportOptions.AutoActionOutputType.HTML
                                Logger.Write(" AutoRun : XtraReportACT action=HTML" + vbCr)
                                PrintReport.PrintingSystem.ExportToHtml(AutoRunRow("actionoutputfilename"), htmlExportOptions)
                                PostPrintAction(Logger, AutoRunRow, Nothing, AutoRunRow("actionoutputfilename"), TestMode, TestModeEmail)
                            Case ExportOptions.AutoActionOutputType.XML
                                Logger.Write(" AutoRun : XtraReportACT action=XML" + vbCr)
                                ' Writes the report's DataSource rather than the rendered pages,
                                ' so the file holds the raw data; the DataSource must be a
                                ' DataSet.
                                DirectCast(PreviewReport.DataSource, System.Data.DataSet).WriteXml(AutoRunRow("actionoutputfilename"))
                                PostPrintAction(Logger, AutoRunRow, Nothing, AutoRunRow("actionoutputfilename"), TestMode, TestModeEmail)
                            Case ExportOptions.AutoActionOutputType.MHT
                                Logger.Write(" AutoRun : XtraReportACT action=MHT" + vbCr)
                                PrintReport.PrintingSystem.ExportToMht(AutoRunRow("actionoutputfilename"), mhtExportOptions)
                                PostPrintAction(Logger, AutoRunRow, Nothing, AutoRunRow("actionoutputfilename"), TestMode, TestModeEmail)
                            Case ExportOptions.AutoActionOutputType.EMAIL
                                Logger.Write(" AutoRun : XtraReportACT action=EMAIL" + vbCr)

                                ' HTMLExportMode 3 splits the document into one HTML file per
                                ' page-break group, and any other value writes one file. A DBNull
                                ' value makes Convert.ToInt32 throw InvalidCastException.
                                Select Case Convert.ToInt32(AutoRunRow("HTMLExportMode"))
                                    Case 3
                                        Logger.Write(" AutoRun : XtraReportACT action=PDF pdfExportMode=Split files on page breaks" + vbCr)
                                        'VALIDATE IF THERE ARE MULTIPLE PAGES WITH Helper PAGE BREAK COLUMN
                                        If Not DirectCast(PreviewReport.DataSource, System.Data.DataSet).Tables(0).Columns.Contains("ImpactReportPageBreakNumber") Then
                                            EmailError(Logger, New Exception("No page break was found on the report. One page break need to be added to the report to split into seperate documents."), "The print job was cancelled.", AutoRunRow("ReportXfile"))
                                        Else
                                            Dim emailfilestobeviewable As Boolean = False
                                            Logger.Write(" AutoRun : XtraReportACT action=PDF pdfExportMode=Split files on page breaks" + vbCr)
                                            'VALIDATE IF THERE ARE MULTIPLE PAGES WITH Helper PAGE BREAK COLUMN
                                            If Not DirectCast(PreviewReport.DataSource, System.Data.DataSet).Tables(0).Columns.Contains("ImpactReportPageBreakNumber") Then
                                                EmailError(Logger, New Exception("No page break was found on the report. One page break need to be added to the report to split into seperate documents."), "The print job was cancelled.", AutoRunRow("ReportXfile"))
                                            Else
                                                'GOT TO HERE ONLY IF THERE ARE MULTIPLE PAGES WITH Helper PAGE BREAK COLUMN

                                                Dim CurrentPageBreak As Short = 0 'page zero - which is 1
                                                ' Only rows with a page-break number above zero, in
                                                ' ascending order, produce a file; rows with zero or
                                                ' DBNull in that column are skipped.
                                                Dim PageBreakDV As New System.Data.DataView(DirectCast(PreviewReport.DataSource, System.Data.DataSet).Tables(0), "ImpactReportPageBreakNumber>0", "ImpactReportPageBreakNumber", DataViewRowState.CurrentRows)

                                                ' True when EMAILTo contains no @, in which case its
                                                ' text is read as a column name and each group's
                                                ' recipient comes from that column of the group's
                                                ' row. The name and the flag are captured before the
                                                ' loop because the loop overwrites EMAILTo with each
                                                ' address.
                                                Dim EMAILToColumnIsAnEmail As Boolean = Not AutoRunRow("EMAILTo").ToString.Contains("@")
                                                Dim EMAILToColumnName As String = AutoRunRow("EMAILTo")
                                                For Each drv As DataRowView In PageBreakDV
                                                    ' Page ranges here come from PageBreakArray, not
                                                    ' from the view rows; the rows only set how many
                                                    ' files are made and which row supplies the
                                                    ' recipient. With PageBreakArray 1, 4, 7 and 9
                                                    ' pages, the files cover 1-3, 4-6 and 7-9.
                                                    ' PageBreakArray needs at least as many entries as
                                                    ' the view has rows.
                                                    If CurrentPageBreak + 1 < PreviewReport.PageBreakArray.Count Then
                                                        htmlExportOptions.PageRange = PreviewReport.PageBreakArray(CurrentPageBreak).ToString & "-" & (PreviewReport.PageBreakArray(CurrentPageBreak + 1) - 1).ToString
                                                    Else
                                                        htmlExportOptions.PageRange = PreviewReport.PageBreakArray(CurrentPageBreak).ToString & "-" & PreviewReport.Pages.Count.ToString
                                                    End If
                                                    htmlExportOptions.ExportMode = HtmlExportMode.SingleFilePageByPage
                                                    htmlExportOptions.RemoveSecondarySymbols = True
                                                    ' Each part goes into justPathName as the base name
                                                    ' from Computer.JustFileNameNoExt, a space, the
                                                    ' 1-based part number and .html. Parts are numbered
                                                    ' 1, 2, 3 by position, whatever their page-break
                                                    ' numbers are.
                                                    Dim ExportFileName As String = justPathName & "\" & Computer.JustFileNameNoExt(AutoRunRow("actionoutputfilename")) & " " & (CurrentPageBreak + 1).ToString & ".html"
                                                    PrintReport.PrintingSystem.ExportToHtml(ExportFileName, htmlExportOptions)
                                                    If EMAILToColumnIsAnEmail Then AutoRunRow("EMAILTo") = drv.Row(EMAILToColumnName)
                                                    Logger.Write(" AutoRun : XtraReportACT action=PDF PostPrintAction" + vbCr)
                                                    ' PostPrintAction runs once per part with that
                                                    ' part's row and file, after EMAILTo has been
                                                    ' switched to that part's recipient.
                                                    PostPrintAction(Logger, AutoRunRow, drv.Row, ExportFileName, TestMode, TestModeEmail)

                                                    CurrentPageBreak += 1
                                                Next
                                            End If
                                        End If
                                    Case Else
                                        PrintReport.PrintingSystem.ExportToHtml(AutoRunRow("actionoutputfilename"), htmlExportOptions)
                                        PostPrintAction(Logger, AutoRunRow, Nothing, AutoRunRow("actionoutputfilename"), TestMode, TestModeEmail)
                                End Select
                            Case ExportOptions.AutoActionOutputType.PDF
                                Logger.Write(" AutoRun : XtraReportACT action=PDF" + vbCr)

                                ' pdfExportMode 0 writes one file and 1 splits on page breaks; any
                                ' other value exports nothing and skips PostPrintAction.
                                Select Case Convert.ToInt32(AutoRunRow("pdfExportMode"))
                                    Case 0
                                        Logger.Write(" AutoRun : XtraReportACT action=PDF pdfExportMode=Single File" + vbCr)
                                        PrintReport.PrintingSystem.ExportToPdf(AutoRunRow("actionoutputfilename"), pdfExportOptions)
                                        'VALIDATE IF THERE ARE MULTIPLE PAGES WITH Helper PAGE BREAK COLUMN
                                        Dim PageBreakDV As New System.Data.DataView
                                        ' Without the helper column the view holds every row in
                                        ' table order. With it, the view holds only rows numbered
                                        ' above zero, sorted by that number.
                                        If Not DirectCast(PreviewReport.DataSource, System.Data.DataSet).Tables(0).Columns.Contains("ImpactReportPageBreakNumber") Then
                                            PageBreakDV = New System.Data.DataView(DirectCast(PreviewReport.DataSource, System.Data.DataSet).Tables(0), "", "", DataViewRowState.CurrentRows)
                                        Else
                                            PageBreakDV = New System.Data.DataView(DirectCast(PreviewReport.DataSource, System.Data.DataSet).Tables(0), "ImpactReportPageBreakNumber>0", "ImpactReportPageBreakNumber", DataViewRowState.CurrentRows)
                                        End If
                                        ' dr is the first row of the filtered, sorted view. In
                                        ' the TXT, XLS, XLSX and single-file RTF branches, dr is
                                        ' still Nothing.
                                        If PageBreakDV.Count > 0 Then dr = PageBreakDV(0).Row

                                        Logger.Write(" AutoRun : XtraReportACT action=PDF PostPrintAction" + vbCr)
                                        PostPrintAction(Logger, AutoRunRow, dr, AutoRunRow("actionoutputfilename"), TestMode, TestModeEmail)
                                    Case 1
                                        Logger.Write(" AutoRun : XtraReportACT action=PDF pdfExportMode=Split files on page breaks" + vbCr)
                                        'VALIDATE IF THERE ARE MULTIPLE PAGES WITH Helper PAGE BREAK COLUMN
                                        If Not DirectCast(PreviewReport.DataSource, System.Data.DataSet).Tables(0).Columns.Contains("ImpactReportPageBreakNumber") Then
                                            ' Splitting needs the ImpactReportPageBreakNumber
                                            ' column in the first table; without it nothing is
                                            ' exported and an error is emailed.
                                            EmailError(Logger, New Exception("No page break was found on the report. One page break need to be added to the report to split into seperate documents."), "The print job was cancelled.", AutoRunRow("ReportXfile"))
                                        Else
                                            'GOT TO HERE ONLY IF THERE ARE MULTIPLE PAGES WITH Helper PAGE BREAK COLUMN
                                            Dim CurrentPageBreaknoFrom As Integer = 1
                                            Dim CurrentPageBreaknoTo As Integer = 1
                                            Dim CurrentPageBreak As Short = 0 'page zero - which is 1
                                            Dim PageBreakDV As New System.Data.DataView(DirectCast(PreviewReport.DataSource, System.Data.DataSet).Tables(0), "ImpactReportPageBreakNumber>0", "ImpactReportPageBreakNumber", DataViewRowState.CurrentRows)

                                            Dim EMAILToColumnIsAnEmail As Boolean = Not AutoRunRow("EMAILTo").ToString.Contains("@")
                                            Dim EMAILToColumnName As String = AutoRunRow("EMAILTo")
                                            For Each drv As System.Data.DataRowView In PageBreakDV
                                                ' Each row's page-break number is the last page of
                                                ' its part, and the next part starts one page later.
                                                ' With numbers 2, 5 and 6 the ranges are 1-2, 3-5
                                                ' and 6; the last is written as a single page
                                                ' because From equals To.
                                                CurrentPageBreaknoTo = drv.Row("ImpactReportPageBreakNumber")
                                                If CurrentPageBreaknoFrom = CurrentPageBreaknoTo Then
                                                    pdfExportOptions.PageRange = CurrentPageBreaknoFrom.ToString
                                                Else
                                                    pdfExportOptions.PageRange = CurrentPageBreaknoFrom.ToString & "-" & CurrentPageBreaknoTo.ToString
                                                End If
                                                ' Parts are numbered from 1 by position and written
                                                ' into justPathName with a .pdf extension.
                                                Dim ExportFileName As String = justPathName & "\" & Computer.JustFileNameNoExt(AutoRunRow("actionoutputfilename")) & " " & (CurrentPageBreak + 1).ToString & ".pdf"
                                                ' The file is written before the recipient is looked
                                                ' up. If the lookup fails, this part's file already
                                                ' exists but PostPrintAction is not called, and the
                                                ' later parts are not exported.
                                                PrintReport.PrintingSystem.ExportToPdf(ExportFileName, pdfExportOptions)
                                                ' A failed recipient lookup is rethrown, as in the
                                                ' HTML and RTF splits.
                                                If EMAILToColumnIsAnEmail Then
                                                    Try
                                                        AutoRunRow("EMAILTo") = drv.Row(EMAILToColumnName)
                                                    Catch ex As Exception
                                                        Throw
                                                    End Try
                                                End If
                                                Logger.Write(" AutoRun : XtraReportACT action=PDF PostPrintAction" + vbCr)
                                                PostPrintAction(Logger, AutoRunRow, drv.Row, ExportFileName, TestMode, TestModeEmail)

                                                CurrentPageBreaknoFrom = 1 + CurrentPageBreaknoTo
                                                CurrentPageBreak += 1
                                            Next
                                        End If
                                End Select

                            Case ExportOptions.AutoActionOutputType.RTF
                                Logger.Write(" AutoRun : XtraReportACT action=RTF" + vbCr)
                                ' RTFExportMode 0 writes one file and 1 splits the same way as the
                                ' PDF branch; any other value exports nothing.
                                Select Case Convert.ToInt32(AutoRunRow("RTFExportMode"))
                                    Case 0
                                        Logger.Write(" AutoRun : XtraReportACT action=RTF RTFExportMode=Single File" + vbCr)
                                        rtfExportOptions.ExportMode = RtfExportMode.SingleFile
                                        PrintReport.PrintingSystem.ExportToRtf(AutoRunRow("actionoutputfilename"), rtfExportOptions)
                                        Logger.Write(" AutoRun : XtraReportACT action=PDF PostPrintAction" + vbCr)
                                        PostPrintAction(Logger, AutoRunRow, dr, AutoRunRow("actionoutputfilename"), TestMode, TestModeEmail)
                                    Case 1
                                        Dim CurrentPageBreaknoFrom As Integer = 1
                                        Dim CurrentPageBreaknoTo As Integer = 1
                                        Dim CurrentPageBreak As Short = 0 'page zero - which is 1
                                        ' The filter names ImpactReportPageBreakNumber, so that
                                        ' column must exist in the first table for this split to
                                        ' run.
                                        Dim PageBreakDV As New System.Data.DataView(DirectCast(PreviewReport.DataSource, System.Data.DataSet).Tables(0), "ImpactReportPageBreakNumber>0", "ImpactReportPageBreakNumber", DataViewRowState.CurrentRows)
                                        Dim EMAILToColumnIsAnEmail As Boolean = Not AutoRunRow("EMAILTo").ToString.Contains("@")
                                        Dim EMAILToColumnName As String = AutoRunRow("EMAILTo")
                                        For Each drv As System.Data.DataRowView In PageBreakDV
                                            ' Ranges follow the PDF split: page-break numbers 3
                                            ' and 7 give parts 1-3 and 4-7, saved as the base name
                                            ' followed by 1.rtf and 2.rtf.
                                            CurrentPageBreaknoTo = drv.Row("ImpactReportPageBreakNumber")
                                            If CurrentPageBreaknoFrom = CurrentPageBreaknoTo Then
                                                rtfExportOptions.PageRange = CurrentPageBreaknoFrom.ToString
                                            Else
                                                rtfExportOptions.PageRange = CurrentPageBreaknoFrom.ToString & "-" & CurrentPageBreaknoTo.ToString
                                            End If
                                            Dim ExportFileName As String = justPathName & "\" & Computer.JustFileNameNoExt(AutoRunRow("actionoutputfilename")) & " " & (CurrentPageBreak + 1).ToString & ".rtf"
                                            PrintReport.PrintingSystem.ExportToRtf(ExportFileName, rtfExportOptions)
                                            If EMAILToColumnIsAnEmail Then AutoRunRow("EMAILTo") = drv.Row(EMAILToColumnName)
                                            Logger.Write(" AutoRun : XtraReportACT action=PDF PostPrintAction" + vbCr)
                                            PostPrintAction(Logger, AutoRunRow, drv.Row, ExportFileName, TestMode, TestModeEmail)

                                            CurrentPageBreaknoFrom = 1 + CurrentPageBreaknoTo
                                            CurrentPageBreak += 1
                                        Next
                                End Select


                            Case ExportOptions.AutoActionOutputType.TXT
                                Logger.Write(" AutoRun : XtraReportACT action=TXT" + vbCr)
                                ' TXT, XLS and XLSX always export the whole document to one file.
                                PrintReport.PrintingSystem.ExportToText(AutoRunRow("actionoutputfilename"), textExportOptions)
                                PostPrintAction(Logger, AutoRunRow, dr, AutoRunRow("actionoutputfilename"), TestMode, TestModeEmail)
                            Case ExportOptions.AutoActionOutputType.XLS
                                Logger.Write(" AutoRun : XtraReportACT action=XLS" + vbCr)
                                PrintReport.PrintingSystem.ExportToXls(AutoRunRow("actionoutputfilename"), xlsExportOptions)
                                Logger.Write(" AutoRun : XtraReportACT action=XLS PostPrintAction" + vbCr)
                                PostPrintAction(Logger, AutoRunRow, dr, AutoRunRow("actionoutputfilename"), TestMode, TestModeEmail)
                            Case ExportOptions.AutoActionOutputType.XLSX
                                Logger.Write(" AutoRun : XtraReportACT action=XLSX" + vbCr)
                                PrintReport.PrintingSystem.ExportToXlsx(AutoRunRow("actionoutputfilename"), xlsxExportOptions)
                                Logger.Write(" AutoRun : XtraReportACT action=XLSX PostPrintAction" + vbCr)
                                PostPrintAction(Logger, AutoRunRow, dr, AutoRunRow("actionoutputfilename"), TestMode, TestModeEmail)
                        End Select
                End Select


                '  //////////////////////////////////////////////////////////////////
                '  ////////////////////////////////////////////////////ACTIVITIES
                '  //////////////////////////////////////////////////////////////////

                If AutoRunRow("ActivityCreate").ToString = "True" Then

                    ' Activities are attempted only when the file at padFile exists; otherwise
                    ' this step is skipped without a log line.
                    If System.IO.File.Exists(padFile) Then


                        Dim ActFramework As Act.Framework.ActFramework = Nothing
                        Try
                            ActFramework = New Act.Framework.ActFramework()

                            ' The user name, and the password when it is not empty, are decrypted
                            ' with Security.Decrypt before LogOn; an empty password is sent as an
                            ' empty string.
                            ActFramework.LogOn(padFile, Global.Gallanex.Common.Utilities.Security.Decrypt(usr), IIf(pwd = String.Empty, "", Global.Gallanex.Common.Utilities.Security.Decrypt(pwd)))
                            ' If LogOn leaves the framework logged off, no activities are created
                            ' and no error is raised.
                            If ActFramework.IsLoggedOn() Then
                                'Define our alert activity
                                Dim type As String = AutoRunRow("ActivityType")
                                Dim priority As String = AutoRunRow("ActivityPriority")
                                Dim scheduledfor As String = AutoRunRow("ActivityScheduledFor")
                                Dim regarding As String = AutoRunRow("ActivityRegarding")
                                ' The logged-on user's own record is the grantor and, by default,
                                ' the only contact. Without contact IDs in the data, one activity
                                ' is created for that record.
                                Dim grantor As Act.Framework.Contacts.Contact = ActFramework.Contacts.GetMyRecord()
                                Dim contacts As Act.Framework.Contacts.ContactList = ActFramework.Contacts.GetContactAsContactList(grantor)
                                Dim dv As New System.Data.DataView
                                If Not DirectCast(PreviewReport.DataSource, System.Data.DataSet).Tables(0).Columns.Contains("ImpactReportPageBreakNumber") Then
                                    dv = New System.Data.DataView(DirectCast(PreviewReport.DataSource, System.Data.DataSet).Tables(0), "", "", DataViewRowState.CurrentRows)
                                Else
                                    dv = New System.Data.DataView(DirectCast(PreviewReport.DataSource, System.Data.DataSet).Tables(0), "ImpactReportPageBreakNumber>0", "ImpactReportPageBreakNumber", DataViewRowState.CurrentRows)
                                End If
                                ' Both this emptiness test and the loop below read dv.Table, the
                                ' whole first table, so the page-break filter on the view does not
                                ' narrow which contacts get activities.
                                If Not dv.Table.Rows.Count <= 0 Then
                                    ' When the data has a CONTACT CONTACTID column, every row's
                                    ' value must parse as a Guid. A value that does not throws
                                    ' FormatException, which is logged and rethrown. The array
                                    ' grows by one slot per row, and duplicate IDs are passed on
                                    ' as they are.
                                    If dv.Table.Columns("CONTACT CONTACTID") Is Nothing Then
                                    Else
                                        Dim contactids(0) As System.Guid
                                        Dim i As Integer = 0
                                        For Each row As System.Data.DataRow In dv.Table.Rows
                                            ReDim Preserve contactids(i)
                                            contactids(i) = New System.Guid(row("CONTACT CONTACTID").ToString)
                                            i += 1
                                        Next
                                        contacts = ActFramework.Contacts.GetContactsByID(Nothing, contactids)
                                    End If
                                    dr = dv.Table.Rows(0)
                                End If
                                ' walk in the list and send an alert
                                For Each contact As Act.Framework.Contacts.Contact In contacts
                                    ' load the actitivytype
                                    Dim Actitivtyttype As Act.Framework.Activities.ActivityType = ActFramework.Activities.GetActivityType(type)

                                    ' find the owners ContactID
                                    Dim ContactID As New System.Guid(grantor.RecordManagerID.ToString)
                                    ' The activity goes on the calendar whose accessor is the
                                    ' grantor's RecordManagerID, or the ActivityScheduledFor ID
                                    ' when that column holds a GUID.
                                    If Global.Gallanex.Common.Data.SQL.IsGUID(scheduledfor) Then ContactID = New System.Guid(scheduledfor.ToString)
                                    Dim contactdelegate As Act.Framework.CalendarDelegates.CalendarDelegateGrantor = ActFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(ContactID)

                                    ' Create the new activity
                                    Dim activity As Act.Framework.Activities.ActivityTemplate = Nothing
                                    ' Every activity runs from 09:00 to 10:00 on the current local
                                    ' date, whatever time the run happens, so a run at 14:30
                                    ' creates a slot that has already passed.
                                    activity = ActFramework.Activities.CreateActivity(Actitivtyttype, Date.Now.Date.AddHours(9), Date.Now.Date.AddHours(10), contactdelegate)

                                    ' add the contact to the activity
                                    activity.ActivityContacts = New Act.Framework.Activities.ActivityContactCollection(ActFramework.Contacts.GetContactAsContactList(contact))
                                    ' set the activity regarding value
                                    activity.Regarding = "Alert! " & Computer.JustFileNameNoExt(AutoRunRow("actionoutputfilename")) & " " & regarding
                                    ' set the activity priority
                                    For Each ap As Object In ActFramework.Activities.GetActivityPriorities(True)
                                        ' Priorities are matched by name without regard to case,
                                        ' through late binding on ap. When none matches, the
                                        ' activity keeps whatever priority it already had.
                                        If ap.name.ToString.ToUpper = priority.ToUpper Then
                                            activity.Priority = ap
                                            Exit For
                                        End If
                                    Next
                                    ' Update the activity
                                    activity.Update()
                                Next
                                ' Logging off and then clearing the reference lets the Finally
                                ' block skip a second LogOff. On an exception, Finally logs off if
                                ' the session is still open.
                                ActFramework.LogOff()
                            End If
                            ActFramework = Nothing
                        Catch activityError As Exception
                            Logger.Write(" AutoRun : Activity 019= " & activityError.Message & vbCr)
                            ' Rethrowing sends the activity error on to the outer handler, which
                            ' logs it again and passes it to the caller.
                            Throw activityError
                        Finally
                            If ActFramework IsNot Nothing AndAlso ActFramework.IsLoggedOn() Then ActFramework.LogOff()
                        End Try
                    End If
                End If
            End If

            ' Reached only when no exception escaped the steps above.
            If PrintReport IsNot Nothing Then PrintReport.Dispose()
            If OwnReport Then PreviewReport.Dispose()
            Return True
        Catch ex As Exception
            ' Every exception that leaves the method passes through here and is logged with the
            ' 014 tag before being rethrown.
            Logger.Write(" AutoRun : EmailError 014= " & ex.Message & vbCr)
            Throw ex

        End Try
    End Function


End Class
