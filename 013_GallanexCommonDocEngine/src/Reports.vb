''' <summary>
''' Runs saved report layouts against the host application's current database, either inside the
''' process through the reporting library or by launching a separate report designer executable. The
''' shortest Run overload reads the run mode from a preferences file and passes it to the middle
''' overload, which forwards to the full overload with an empty where clause. For the auto-run
''' modes, the full overload and RunAutoToPDF each fill one row of an AutoRunParameters data set
''' with a record filter, an export type, an output path and print settings, then give that row to
''' Report.AutoRun. Those auto-run paths return the output path they built, while the interactive
''' and external-process paths return Nothing.
''' </summary>
Public Class Reports

    ''' <summary>
    ''' InternalRun calls Report.RunReport. InternalAutoRun and ProcessAutoRun both go through
    ''' Report.AutoRun, but only InternalAutoRun loads the layout first. ProcessStart and
    ''' ProcessStartAdmin launch the designer executable, and ProcessStartAdmin asks for elevation.
    ''' </summary>
    Public Enum RunMode
        InternalAutoRun = 0
        InternalRun = 1
        ProcessStart = 2
        ProcessStartAdmin = 3
        ProcessAutoRun = 4
    End Enum

    ''' <summary>
    ''' Exports a report for the application's current contact without user interaction and returns
    ''' the output path it built. ReportFile may be a full path or a bare report name.
    ''' intBeforeAction picks the export format with the same mapping as the full Run overload, and
    ''' any value outside 0 to 6 gives PDF.
    ''' </summary>
    Public Shared Function RunAutoToPDF(ByVal HostApplication As Act.UI.ActApplication, ByVal ReportFile As String, ByVal NewDocumentName As String, ByVal intBeforeAction As Integer) As String

        Dim NewDocumentNameAndPath As String = ""
        Dim CustomWhereClause As String = ""
        Dim HostTableName As Gallanex.Common.Classes.ACTData.ACTTableName
        Dim CurrentContact As Act.Framework.Contacts.Contact = HostApplication.ApplicationState.CurrentContact

        ' A name that is not an existing file is looked up in the workgroup's Gallanex\ReportsX
        ' folder with ".repx" appended, e.g. "Invoice" becomes "<workgroup
        ' path>\Gallanex\ReportsX\Invoice.repx". If neither file exists, ReportFile is passed on
        ' unchanged.
        If Not System.IO.File.Exists(ReportFile) Then
            If System.IO.File.Exists(HostApplication.ActFramework.SupplementalFileManager.Workgroup.Path.ToString & "\" & "Gallanex\ReportsX\" & ReportFile & ".repx") Then
                ReportFile = HostApplication.ActFramework.SupplementalFileManager.Workgroup.Path.ToString & "\" & "Gallanex\ReportsX\" & ReportFile & ".repx"
            End If
        End If

        ' The first table of AutoRunParameters gives the column schema. NewRow only creates a
        ' detached row with those columns, and the row is added to the table at the end, after
        ' every field is set.
        Dim printParms2 As System.Data.DataSet = New Gallanex.Common.Reporting.AutoRunParameters()
        Dim drAutoRunRow2 As System.Data.DataRow = printParms2.Tables(0).NewRow()
        drAutoRunRow2("username") = "Me.CurrentUserName"
        drAutoRunRow2("pw") = "Gallanex.Common.Utilities.Security.Encrypt(Me.CurrentPassword, Me.CurrentReportFileName)"
        Dim rptACT As Gallanex.Common.Reporting.Gallanex.ReportDesigner.XtraReportACT = Nothing
        rptACT = New Gallanex.Common.Reporting.Gallanex.ReportDesigner.XtraReportACT
        rptACT.LoadLayout(ReportFile)
        ' If the connection string stored in the layout differs from the current database's, it is
        ' replaced and the report file on disk is rewritten. Later runs against the same database
        ' then skip the save.
        If rptACT.CurrentConnectionString <> HostApplication.ActFramework.CurrentACTOLEDB2 Then
            rptACT.CurrentConnectionString = HostApplication.ActFramework.CurrentACTOLEDB2
            rptACT.SaveLayout(ReportFile)
        End If

        If CustomWhereClause Is Nothing Then CustomWhereClause = String.Empty
        ' A non-empty where clause takes priority over any table-based filter. If HostTableName is
        ' NAN, the criteria column is cleared so the report covers every record.
        If CustomWhereClause <> String.Empty Then
            drAutoRunRow2("SQLRunCriteriaAppend") = CustomWhereClause
        ElseIf HostTableName <> Gallanex.Common.Classes.ACTData.ACTTableName.NAN Then
            Select Case HostTableName
                Case Gallanex.Common.Classes.ACTData.ACTTableName.CONTACT
                    If rptACT Is Nothing Then
                        drAutoRunRow2("SQLRunCriteriaAppend") = CStr("[CONTACT].[ContactID] = '" & CurrentContact.ID.ToString & "'")
                    Else
                        If rptACT.QueryString.Contains("ContactID".ToUpper) Then
                            drAutoRunRow2("SQLRunCriteriaAppend") = CStr("[CONTACT].[ContactID] = '" & CurrentContact.ID.ToString & "'")
                        End If
                    End If
                Case Else
                    If rptACT Is Nothing Then
                        drAutoRunRow2("SQLRunCriteriaAppend") = CStr("[CONTACT].[ContactID] = '" & CurrentContact.ID.ToString & "'")
                    Else
                        If rptACT.QueryString.Contains("ContactID".ToUpper) Then
                            drAutoRunRow2("SQLRunCriteriaAppend") = CStr("[CONTACT].[ContactID] = '" & CurrentContact.ID.ToString & "'")
                        End If
                    End If
            End Select
        Else
            drAutoRunRow2("SQLRunCriteriaAppend") = String.Empty
        End If
        ' Editable criteria and activity creation are left blank, and the final action value is 0.
        drAutoRunRow2("SQLRunCriteriaEditable") = ""
        drAutoRunRow2("ActivityCreate") = ""
        drAutoRunRow2("ReportXfile") = ReportFile
        drAutoRunRow2("action") = -1
        drAutoRunRow2("action") = 0 'send to screen

        Dim newReportLogFile2 As Gallanex.Common.Reporting.ReportLogFile
        ' The mapping is 0 for no output file, 1 for HTML (.htm), 2 and 3 for PDF (.PDF), 4 and 5
        ' for RTF (.rtf), and 6 for the XLS output type with an .xlsx extension. For example, 4
        ' with NewDocumentName "Quote" gives "<temp>\Quote.rtf"; GetTempPath ends in a separator,
        ' so plain concatenation works.
        Select Case intBeforeAction
            ' With 0, actionoutputtype is never set and the output file name stays as it is here,
            ' an empty string, which is also what the function returns.
            Case 0
                'nothing, no default file
            Case 1
                ' NewDocumentNameAndPath is still empty at this point, and Directory.Exists
                ' returns False for an empty string, so the temp folder branch is the one taken.
                If System.IO.Directory.Exists(NewDocumentNameAndPath) Then
                    NewDocumentNameAndPath = NewDocumentNameAndPath & NewDocumentName & ".htm"
                Else
                    NewDocumentNameAndPath = CStr(System.IO.Path.GetTempPath() & NewDocumentName & ".htm")
                End If
                drAutoRunRow2("actionoutputtype") = Gallanex.Common.Reporting.ExportOptions.AutoActionOutputType.HTML
            Case 2
                If System.IO.Directory.Exists(NewDocumentNameAndPath) Then
                    NewDocumentNameAndPath = NewDocumentNameAndPath & NewDocumentName & ".PDF"
                Else
                    ' Case 2 also accepts a NewDocumentName that carries its own folder.
                    ' "C:\Out\Invoice" has the directory "C:\Out"; if that exists, the result is
                    ' "C:\Out\Invoice.PDF". A bare "Invoice" has an empty directory and goes to
                    ' the temp folder.
                    Dim strPath As String = IO.Path.GetDirectoryName(NewDocumentName)
                    If System.IO.Directory.Exists(strPath) Then
                        NewDocumentNameAndPath = NewDocumentName & ".PDF"
                    Else
                        NewDocumentNameAndPath = CStr(System.IO.Path.GetTempPath() & NewDocumentName & ".PDF")
                    End If
                End If
                drAutoRunRow2("actionoutputtype") = Gallanex.Common.Reporting.ExportOptions.AutoActionOutputType.PDF
            Case 3
                If System.IO.Directory.Exists(NewDocumentNameAndPath) Then
                    NewDocumentNameAndPath = NewDocumentNameAndPath & NewDocumentName & ".PDF"
                Else
                    NewDocumentNameAndPath = CStr(System.IO.Path.GetTempPath() & NewDocumentName & ".PDF")
                End If
                drAutoRunRow2("actionoutputtype") = Gallanex.Common.Reporting.ExportOptions.AutoActionOutputType.PDF
            Case 4
                If System.IO.Directory.Exists(NewDocumentNameAndPath) Then
                    NewDocumentNameAndPath = NewDocumentNameAndPath & NewDocumentName & ".rtf"
                Else
                    NewDocumentNameAndPath = CStr(System.IO.Path.GetTempPath() & NewDocumentName & ".rtf")
                End If
                drAutoRunRow2("actionoutputtype") = Gallanex.Common.Reporting.ExportOptions.AutoActionOutputType.RTF
            Case 5
                If System.IO.Directory.Exists(NewDocumentNameAndPath) Then
                    NewDocumentNameAndPath = NewDocumentNameAndPath & NewDocumentName & ".rtf"
                Else
                    NewDocumentNameAndPath = CStr(System.IO.Path.GetTempPath() & NewDocumentName & ".rtf")
                End If
                drAutoRunRow2("actionoutputtype") = Gallanex.Common.Reporting.ExportOptions.AutoActionOutputType.RTF
            Case 6
                If System.IO.Directory.Exists(NewDocumentNameAndPath) Then
                    NewDocumentNameAndPath = NewDocumentNameAndPath & NewDocumentName & ".xlsx"
                Else
                    NewDocumentNameAndPath = CStr(System.IO.Path.GetTempPath() & NewDocumentName & ".xlsx")
                End If
                drAutoRunRow2("actionoutputtype") = Gallanex.Common.Reporting.ExportOptions.AutoActionOutputType.XLS
            Case Else
                If System.IO.Directory.Exists(NewDocumentNameAndPath) Then
                    NewDocumentNameAndPath = NewDocumentNameAndPath & NewDocumentName & ".pdf"
                Else
                    NewDocumentNameAndPath = CStr(System.IO.Path.GetTempPath() & NewDocumentName & ".pdf")
                End If
                drAutoRunRow2("actionoutputtype") = Gallanex.Common.Reporting.ExportOptions.AutoActionOutputType.PDF
        End Select

        ' Removing an existing file at the target path keeps a leftover from an earlier run from
        ' being taken for this run's output.
        If System.IO.File.Exists(NewDocumentNameAndPath) Then System.IO.File.Delete(NewDocumentNameAndPath)
        drAutoRunRow2("actionoutputfilename") = NewDocumentNameAndPath
        ' Every installed printer is checked, so if more than one reports IsDefault the last one
        ' wins. If none does, the printer column is never set.
        For Each objPrinterInfo As PrinterInfo In PrinterInfo.InstalledPrinters
            If objPrinterInfo.IsDefault Then
                drAutoRunRow2("actionprintername") = objPrinterInfo.Name
            End If
        Next
        ' These are fixed export settings: no page range, email option 0, RTF and PDF export modes
        ' 0, no RTF watermarks, uncompressed PDF, and images converted to JPEG at quality 0.
        drAutoRunRow2("PageRange") = ""
        drAutoRunRow2("EMAILOption") = 0
        drAutoRunRow2("RTFExportMode") = 0
        drAutoRunRow2("RTFExportWatermarks") = False
        drAutoRunRow2("pdfExportMode") = 0
        drAutoRunRow2("pdfCompressed") = False
        drAutoRunRow2("pdfConvertImagesToJpeg") = True
        drAutoRunRow2("pdfImageQuality") = 0
        ' The row joins the table before AutoRun, but AutoRun receives the row itself rather than
        ' the data set.
        printParms2.Tables(0).Rows.Add(drAutoRunRow2)

        ' The log file is created from the resolved report path read back from the row.
        newReportLogFile2 = New Gallanex.Common.Reporting.ReportLogFile(drAutoRunRow2("ReportXfile"), True, True)
        ' The already loaded layout object is passed along with the row and the current connection
        ' string. The return value is the path computed above, whatever AutoRun then does.
        Gallanex.Common.Reporting.Report.AutoRun(HostApplication.ActFramework.CurrentACTOLEDB2, newReportLogFile2, drAutoRunRow2, Gallanex.Common.Utilities.GallanexEnumorators.ProductMode.Gallanex, False, "", rptACT, "", "", "")
        Return NewDocumentNameAndPath
    End Function

    ''' <summary>
    ''' Reads the preferred run mode for runtime reports and runs ReportFile with no output file, no
    ''' record filter and no current records. Any exception is logged, and the function then returns
    ''' Nothing.
    ''' </summary>
    Public Shared Function Run(ByVal HostFramework As Act.Framework.ActFramework, ByVal HostApplication As Act.UI.ActApplication, ByVal SecurityRole As Gallanex.Common.Reporting.Data.SecurityRoles, ByVal ReportFile As String) As String
        Try
            Dim SupplementalPath As String = String.Empty
            Dim NoDatabaseName As String = "_Startup"
            ' When nobody is logged on there is no workgroup path, and the preferences are looked
            ' up under the name "_Startup" instead of the current database name.
            If HostFramework.IsLoggedOn Then
                SupplementalPath = HostFramework.SupplementalFileManager.Workgroup.Path.ToString
                NoDatabaseName = HostFramework.CurrentDatabase
            End If

            ' The preferences view combines the local support folder
            ' "Gallanex.Views.ReportRuntime\", the workgroup path, the database name and the
            ' "RuntimeReports" section.
            Dim preferences_View As Gallanex.Common.Classes.Preferences_View = New Gallanex.Common.Classes.Preferences_View(Gallanex.Common.Utilities.GallanexEnumorators.GetPreferencePath() & "\" & Gallanex.Common.Utilities.GallanexEnumorators.GallanexSupportFolder & "Gallanex.Views.ReportRuntime\", SupplementalPath, NoDatabaseName, "RuntimeReports", False, String.Empty)

            'This is a placeholder for what mode it will run in from the preferences file.
            Dim defaultRunMode As RunMode = Reports.RunMode.ProcessStart

            ' A missing or unrecognised "Report.RunMode.v12" value falls to Case Else and selects
            ' InternalRun. Every branch assigns the mode, so the ProcessStart starting value never
            ' reaches the call below.
            Select Case preferences_View.GetValue("Report.RunMode.v12")

                Case "ProcessAutoRun"
                    defaultRunMode = Reports.RunMode.ProcessAutoRun
                Case "InternalRun"
                    defaultRunMode = Reports.RunMode.InternalRun
                Case "InternalAutoRun"
                    defaultRunMode = Reports.RunMode.InternalAutoRun
                Case "ProcessStart"
                    defaultRunMode = Reports.RunMode.ProcessStart
                Case "ProcessStartAdmin"
                    defaultRunMode = Reports.RunMode.ProcessStartAdmin
                Case Else
                    defaultRunMode = Reports.RunMode.InternalRun

            End Select


            ' Passes intBeforeAction 0, table NAN and currentRecordOnly False. In the auto-run
            ' modes this means no filter and no export type, and the Nothing output path comes
            ' back unchanged.
            Return Run(HostFramework, HostApplication, SecurityRole, defaultRunMode, ReportFile, Nothing, Nothing, 0, Gallanex.Common.Classes.ACTData.ACTTableName.NAN, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False)

        Catch ex As Exception
            ' After logging, the Try block ends without a Return, so the caller gets Nothing.
            Gallanex.Common.Utilities.LogError.Write(ex, "Reports:Run")
        End Try

    End Function


    ''' <summary>
    ''' Same as the full overload, but with an empty custom where clause, so any filtering comes
    ''' only from currentRecordOnly and HostTableName.
    ''' </summary>
    Public Shared Function Run(ByVal HostFramework As Act.Framework.ActFramework, ByVal HostApplication As Act.UI.ActApplication, ByVal SecurityRole As Gallanex.Common.Reporting.Data.SecurityRoles, ByVal RunMode As Reports.RunMode, ByVal ReportFile As String, ByVal NewDocumentNameAndPath As String, ByVal NewDocumentName As String, ByVal intBeforeAction As Integer,
                                  ByVal HostTableName As Gallanex.Common.Classes.ACTData.ACTTableName, ByVal CurrentContact As Act.Framework.Contacts.Contact, ByVal CurrentCompany As Act.Framework.Companies.Company, ByVal CurrentGroup As Act.Framework.Groups.Group, ByVal CurrentOpportunity As Act.Framework.Opportunities.Opportunity, ByVal CurrentActivity As Act.Framework.Activities.Activity,
                                 ByVal EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex), ByVal CurrentSubEntityItem As Gallanex.Common.Classes.CustomSubEntityGallanex, ByVal currentRecordOnly As Boolean) As String

        Return Reports.Run(HostFramework, HostApplication, SecurityRole, RunMode, ReportFile, NewDocumentNameAndPath, NewDocumentName, intBeforeAction, HostTableName, CurrentContact, CurrentCompany, CurrentGroup, CurrentOpportunity, CurrentActivity, EntityManager, CurrentSubEntityItem, currentRecordOnly, String.Empty)

    End Function


    ''' <summary>
    ''' Dispatches on RunMode. The record argument that matches HostTableName must be supplied when
    ''' currentRecordOnly is True, because its ID goes into the filter. NewDocumentNameAndPath, when
    ''' it names an existing folder, must end in a separator, since the file name is appended
    ''' directly, e.g. "C:\Out\" with "Quote" and 4 gives "C:\Out\Quote.rtf".
    ''' </summary>
    Public Shared Function Run(ByVal HostFramework As Act.Framework.ActFramework, ByVal HostApplication As Act.UI.ActApplication, ByVal SecurityRole As Gallanex.Common.Reporting.Data.SecurityRoles, ByVal RunMode As Reports.RunMode, ByVal ReportFile As String, ByVal NewDocumentNameAndPath As String, ByVal NewDocumentName As String, ByVal intBeforeAction As Integer,
                                  ByVal HostTableName As Gallanex.Common.Classes.ACTData.ACTTableName, ByVal CurrentContact As Act.Framework.Contacts.Contact, ByVal CurrentCompany As Act.Framework.Companies.Company, ByVal CurrentGroup As Act.Framework.Groups.Group, ByVal CurrentOpportunity As Act.Framework.Opportunities.Opportunity, ByVal CurrentActivity As Act.Framework.Activities.Activity,
                                  ByVal EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex), ByVal CurrentSubEntityItem As Gallanex.Common.Classes.CustomSubEntityGallanex, ByVal currentRecordOnly As Boolean, ByVal CustomWhereClause As String) As String
        Try

            ' Exceptions from any branch reach the caller, because the Catch throws them again
            ' rather than logging.
            Select Case RunMode
                Case Reports.RunMode.InternalRun
                    ' This branch returns no path; control falls to the end of the function, which
                    ' yields Nothing.
                    Gallanex.Common.Reporting.Report.RunReport(HostFramework.CurrentACTOLEDB2, HostFramework.CurrentDatabase, ReportFile, SecurityRole, Gallanex.Common.Utilities.GallanexEnumorators.ProductMode.Gallanex, HostApplication, String.Empty)

                Case Reports.RunMode.InternalAutoRun, Reports.RunMode.ProcessAutoRun

                    Dim printParms2 As System.Data.DataSet = New Gallanex.Common.Reporting.AutoRunParameters()
                    Dim drAutoRunRow2 As System.Data.DataRow = printParms2.Tables(0).NewRow()
                    drAutoRunRow2("username") = "Me.CurrentUserName"
                    drAutoRunRow2("pw") = "Gallanex.Common.Utilities.Security.Encrypt(Me.CurrentPassword, Me.CurrentReportFileName)"

                    Dim rptACT As Gallanex.Common.Reporting.Gallanex.ReportDesigner.XtraReportACT = Nothing
                    ' With ProcessAutoRun no layout is loaded. Record filters below are therefore
                    ' added without checking the query, and AutoRun receives Nothing for the
                    ' layout.
                    If RunMode = Reports.RunMode.ProcessAutoRun Then
                        ' XtraReportACT does not exist at this time.
                    Else  ' Internal
                        rptACT = New Gallanex.Common.Reporting.Gallanex.ReportDesigner.XtraReportACT
                        rptACT.LoadLayout(ReportFile)
                        If rptACT.CurrentConnectionString <> HostFramework.CurrentACTOLEDB2 Then
                            rptACT.CurrentConnectionString = HostFramework.CurrentACTOLEDB2
                            rptACT.SaveLayout(ReportFile)
                        End If
                    End If
                    If CustomWhereClause Is Nothing Then CustomWhereClause = String.Empty
                    ' A custom clause wins over the current-record filter. When neither applies,
                    ' the criteria column is simply left unset.
                    If CustomWhereClause <> String.Empty Then
                        drAutoRunRow2("SQLRunCriteriaAppend") = CustomWhereClause
                    ElseIf currentRecordOnly Then
                        ' Each table case builds "[TABLE].[TableID] = '<id>'" from its own record
                        ' argument. For example, COMPANY with a company whose ID is x gives
                        ' "[COMPANY].[CompanyID] = 'x'".
                        Select Case HostTableName
                            Case Gallanex.Common.Classes.ACTData.ACTTableName.CONTACT
                                If rptACT Is Nothing Then
                                    drAutoRunRow2("SQLRunCriteriaAppend") = CStr("[CONTACT].[ContactID] = '" & CurrentContact.ID.ToString & "'")
                                Else
                                    ' With a loaded layout, the filter is added only if the query
                                    ' text holds the upper-case column name, e.g. "CONTACTID". A
                                    ' query that spells it "ContactID" gets no filter, because
                                    ' Contains compares case-sensitively.
                                    If rptACT.QueryString.Contains("ContactID".ToUpper) Then
                                        drAutoRunRow2("SQLRunCriteriaAppend") = CStr("[CONTACT].[ContactID] = '" & CurrentContact.ID.ToString & "'")
                                    End If
                                End If
                            Case Gallanex.Common.Classes.ACTData.ACTTableName.COMPANY
                                If rptACT Is Nothing Then
                                    drAutoRunRow2("SQLRunCriteriaAppend") = CStr("[COMPANY].[CompanyID] = '" & CurrentCompany.ID.ToString & "'")
                                Else
                                    If rptACT.QueryString.Contains("CompanyID".ToUpper) Then
                                        drAutoRunRow2("SQLRunCriteriaAppend") = CStr("[COMPANY].[CompanyID] = '" & CurrentCompany.ID.ToString & "'")
                                    End If
                                End If
                            Case Gallanex.Common.Classes.ACTData.ACTTableName.GROUP
                                If rptACT Is Nothing Then
                                    drAutoRunRow2("SQLRunCriteriaAppend") = CStr("[GROUP].[GroupID] = '" & CurrentGroup.ID.ToString & "'")
                                Else
                                    If rptACT.QueryString.Contains("GroupID".ToUpper) Then
                                        drAutoRunRow2("SQLRunCriteriaAppend") = CStr("[GROUP].[GroupID] = '" & CurrentGroup.ID.ToString & "'")
                                    End If
                                End If
                            Case Gallanex.Common.Classes.ACTData.ACTTableName.OPPORTUNITY
                                If rptACT Is Nothing Then
                                    drAutoRunRow2("SQLRunCriteriaAppend") = CStr("[OPPORTUNITY].[OpportunityID] = '" & CurrentOpportunity.ID.ToString & "'")
                                Else
                                    If rptACT.QueryString.Contains("OpportunityID".ToUpper) Then
                                        drAutoRunRow2("SQLRunCriteriaAppend") = CStr("[OPPORTUNITY].[OpportunityID] = '" & CurrentOpportunity.ID.ToString & "'")
                                    End If
                                End If
                            Case Gallanex.Common.Classes.ACTData.ACTTableName.ACTIVITY
                                If rptACT Is Nothing Then
                                    ' Activities are identified through their ActivityId property
                                    ' instead of ID.
                                    drAutoRunRow2("SQLRunCriteriaAppend") = CStr("[ACTIVITY].[ActivityId] = '" & CurrentActivity.ActivityId.ToString & "'")
                                Else
                                    If rptACT.QueryString.Contains("ActivityId".ToUpper) Then
                                        drAutoRunRow2("SQLRunCriteriaAppend") = CStr("[ACTIVITY].[ActivityId] = '" & CurrentActivity.ActivityId.ToString & "'")
                                    End If
                                End If
                            Case Gallanex.Common.Classes.ACTData.ACTTableName.SUBENTITY
                                ' The table and column names come from the managed entity's name.
                                ' An entity named "Orders" gives "[Orders].[OrdersID] = '<id>'"
                                ' and is checked against "ORDERSID" in the query.
                                Dim entityName = EntityManager.ManagedEntity.Name
                                If rptACT Is Nothing Then
                                    drAutoRunRow2("SQLRunCriteriaAppend") = CStr("[" & entityName & "].[" & entityName & "ID] = '" & CurrentSubEntityItem.ID.ToString & "'")
                                Else
                                    If rptACT.QueryString.Contains((entityName & "ID").ToUpper) Then
                                        drAutoRunRow2("SQLRunCriteriaAppend") = CStr("[" & entityName & "].[" & entityName & "ID] = '" & CurrentSubEntityItem.ID.ToString & "'")
                                    End If
                                End If
                            Case Gallanex.Common.Classes.ACTData.ACTTableName.NAN
                                drAutoRunRow2("SQLRunCriteriaAppend") = String.Empty
                            ' Any other table falls back to filtering on the current contact.
                            Case Else
                                If rptACT Is Nothing Then
                                    drAutoRunRow2("SQLRunCriteriaAppend") = CStr("[CONTACT].[ContactID] = '" & CurrentContact.ID.ToString & "'")
                                Else
                                    If rptACT.QueryString.Contains("ContactID".ToUpper) Then
                                        drAutoRunRow2("SQLRunCriteriaAppend") = CStr("[CONTACT].[ContactID] = '" & CurrentContact.ID.ToString & "'")
                                    End If
                                End If
                        End Select
                    End If
                    drAutoRunRow2("SQLRunCriteriaEditable") = ""
                    drAutoRunRow2("ActivityCreate") = ""
                    drAutoRunRow2("ReportXfile") = ReportFile
                    drAutoRunRow2("action") = -1
                    drAutoRunRow2("action") = 0 'sent to screen

                    ' The mapping is the same as in RunAutoToPDF, except that
                    ' NewDocumentNameAndPath comes from the caller here. Case 2 only checks that
                    ' folder and does not look at a folder inside NewDocumentName.
                    Select Case intBeforeAction
                        Case 0
                            'nothing, no default file
                        Case 1
                            If System.IO.Directory.Exists(NewDocumentNameAndPath) Then
                                NewDocumentNameAndPath = NewDocumentNameAndPath & NewDocumentName & ".htm"
                            Else
                                NewDocumentNameAndPath = CStr(System.IO.Path.GetTempPath() & NewDocumentName & ".htm")
                            End If
                            drAutoRunRow2("actionoutputtype") = Gallanex.Common.Reporting.ExportOptions.AutoActionOutputType.HTML
                        Case 2
                            If System.IO.Directory.Exists(NewDocumentNameAndPath) Then
                                NewDocumentNameAndPath = NewDocumentNameAndPath & NewDocumentName & ".PDF"
                            Else
                                NewDocumentNameAndPath = CStr(System.IO.Path.GetTempPath() & NewDocumentName & ".PDF")
                            End If
                            drAutoRunRow2("actionoutputtype") = Gallanex.Common.Reporting.ExportOptions.AutoActionOutputType.PDF
                        Case 3
                            If System.IO.Directory.Exists(NewDocumentNameAndPath) Then
                                NewDocumentNameAndPath = NewDocumentNameAndPath & NewDocumentName & ".PDF"
                            Else
                                NewDocumentNameAndPath = CStr(System.IO.Path.GetTempPath() & NewDocumentName & ".PDF")
                            End If
                            drAutoRunRow2("actionoutputtype") = Gallanex.Common.Reporting.ExportOptions.AutoActionOutputType.PDF
                        Case 4
                            If System.IO.Directory.Exists(NewDocumentNameAndPath) Then
                                NewDocumentNameAndPath = NewDocumentNameAndPath & NewDocumentName & ".rtf"
                            Else
                                NewDocumentNameAndPath = CStr(System.IO.Path.GetTempPath() & NewDocumentName & ".rtf")
                            End If
                            drAutoRunRow2("actionoutputtype") = Gallanex.Common.Reporting.ExportOptions.AutoActionOutputType.RTF
                        Case 5
                            If System.IO.Directory.Exists(NewDocumentNameAndPath) Then
                                NewDocumentNameAndPath = NewDocumentNameAndPath & NewDocumentName & ".rtf"
                            Else
                                NewDocumentNameAndPath = CStr(System.IO.Path.GetTempPath() & NewDocumentName & ".rtf")
                            End If
                            drAutoRunRow2("actionoutputtype") = Gallanex.Common.Reporting.ExportOptions.AutoActionOutputType.RTF
                        Case 6
                            If System.IO.Directory.Exists(NewDocumentNameAndPath) Then
                                NewDocumentNameAndPath = NewDocumentNameAndPath & NewDocumentName & ".xlsx"
                            Else
                                NewDocumentNameAndPath = CStr(System.IO.Path.GetTempPath() & NewDocumentName & ".xlsx")
                            End If
                            drAutoRunRow2("actionoutputtype") = Gallanex.Common.Reporting.ExportOptions.AutoActionOutputType.XLS
                        Case Else
                            If System.IO.Directory.Exists(NewDocumentNameAndPath) Then
                                NewDocumentNameAndPath = NewDocumentNameAndPath & NewDocumentName & ".pdf"
                            Else
                                NewDocumentNameAndPath = CStr(System.IO.Path.GetTempPath() & NewDocumentName & ".pdf")
                            End If
                            drAutoRunRow2("actionoutputtype") = Gallanex.Common.Reporting.ExportOptions.AutoActionOutputType.PDF
                    End Select

                    ' Deleting first means that if the path was Nothing or empty (case 0),
                    ' File.Exists returns False and nothing is removed.
                    If System.IO.File.Exists(NewDocumentNameAndPath) Then System.IO.File.Delete(NewDocumentNameAndPath)
                    drAutoRunRow2("actionoutputfilename") = NewDocumentNameAndPath
                    For Each objPrinterInfo As PrinterInfo In PrinterInfo.InstalledPrinters
                        If objPrinterInfo.IsDefault Then
                            drAutoRunRow2("actionprintername") = objPrinterInfo.Name
                        End If
                    Next
                    drAutoRunRow2("PageRange") = ""
                    drAutoRunRow2("EMAILOption") = 0
                    drAutoRunRow2("RTFExportMode") = 0
                    drAutoRunRow2("RTFExportWatermarks") = False
                    drAutoRunRow2("pdfExportMode") = 0
                    drAutoRunRow2("pdfCompressed") = False
                    drAutoRunRow2("pdfConvertImagesToJpeg") = True
                    drAutoRunRow2("pdfImageQuality") = 0
                    printParms2.Tables(0).Rows.Add(drAutoRunRow2)

                    ' Unlike RunAutoToPDF, the returned path comes from the caller's folder when
                    ' that folder exists.
                    Dim newReportLogFile2 As New Gallanex.Common.Reporting.ReportLogFile(drAutoRunRow2("ReportXfile"), True, True)
                    Gallanex.Common.Reporting.Report.AutoRun(HostFramework.CurrentACTOLEDB2, newReportLogFile2, drAutoRunRow2, Gallanex.Common.Utilities.GallanexEnumorators.ProductMode.Gallanex, False, "", rptACT, "", "", "")
                    Return NewDocumentNameAndPath

                Case Reports.RunMode.ProcessStart, Reports.RunMode.ProcessStartAdmin

                    ' The designer executable is expected in the Plugins folder under the host
                    ' application's startup path. If it is absent, the user sees the missing path
                    ' in an error box and nothing runs.
                    If System.IO.File.Exists(System.Windows.Forms.Application.StartupPath & "\Plugins\Gallanex.UI.ReportDesigner.exe") Then
                        Dim OpenProcess As System.Diagnostics.Process = Nothing
                        Dim OpenProcessInfo As New System.Diagnostics.ProcessStartInfo()
                        OpenProcessInfo.FileName = System.Windows.Forms.Application.StartupPath & "\Plugins\Gallanex.UI.ReportDesigner.exe"
                        ' The "runas" verb only prompts for elevation because UseShellExecute is
                        ' set to True below.
                        If RunMode = Reports.RunMode.ProcessStartAdmin Then OpenProcessInfo.Verb = "runas"
                        Dim runReportFile As String = ReportFile
                        Dim runParameters As String = ""
                        Dim runDBConnectionString As String = HostFramework.CurrentACTOLEDB2
                        ' Three quoted arguments are passed: the report file, an empty parameter
                        ' string and the connection string, e.g. "C:\Reports\Sales.repx" ""
                        ' "<connection string>". The empty middle argument keeps the connection
                        ' string in the third position.
                        OpenProcessInfo.Arguments = """" & runReportFile & """ " & """" & runParameters & """ " & """" & runDBConnectionString & """"
                        OpenProcessInfo.WindowStyle = ProcessWindowStyle.Normal
                        OpenProcessInfo.UseShellExecute = True
                        OpenProcess = System.Diagnostics.Process.Start(OpenProcessInfo)
                        ' Start can return Nothing when the shell hands the request to an existing
                        ' process. Dispose only releases the handle and does not stop the launched
                        ' designer.
                        If OpenProcess IsNot Nothing Then OpenProcess.Dispose()
                    Else
                        System.Windows.Forms.MessageBox.Show("DOCENGINE 1: The report engine is missing." & vbCr & vbCr & System.Windows.Forms.Application.StartupPath & "\Plugins\Gallanex.UI.ReportDesigner.exe" & vbCr & vbCr & "Please reinstall the software.", "impact", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                    End If
                    ' Output from the external process is not tracked, so no path is returned.
                    Return Nothing
            End Select
        Catch Ex As Exception
            Throw Ex
        End Try

    End Function


End Class
