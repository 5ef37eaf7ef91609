' Runs a report file in one of four ways chosen by a RunMode value: through the in-process
' reporting engine, as an unattended export to a temp file, or by launching the external report
' designer executable, optionally elevated. The short Run overload reads the mode from saved
' per-user preferences and forwards to the full overload with no entity context. The full overload
' builds an auto-run parameter row when exporting, including SQL criteria that narrow the report
' to the current Act record. Only the export path returns a file path.
Imports System.Data.SqlClient
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports Act.Framework.Activities
Imports Act.Framework.MutableEntities
Imports Act.Framework.CustomEntities
Imports Act.Shared.Collections
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Reporting
Imports Gallanex.Common.Reporting.Data
Imports Gallanex.Common.Views.UI

''' <summary>
''' Holds only shared members; no instance state is kept between calls.
''' </summary>
Public Class Reports

    ''' <summary>
    ''' InternalAutoRun exports to a temp file; InternalRun uses the reporting engine directly; the
    ''' two ProcessStart values launch the designer executable, ProcessStartAdmin with elevation.
    ''' </summary>
    Public Enum RunMode
        InternalAutoRun
        InternalRun
        ProcessStart
        ProcessStartAdmin
    End Enum

#Region " Run "

    ''' <summary>
    ''' Resolves the run mode from preferences and delegates to the full overload, passing
    ''' ACTTableName.unknown and no entities because no record context is available here.
    ''' </summary>
    Public Overloads Shared Function Run(ByVal HostFramework As ActFramework, ByVal HostApplication As Act.UI.ActApplication, ByVal SecurityRole As Reporting.Data.SecurityRoles, ByVal ReportFile As String) As String
        Try
            Dim CurrentUser As String = String.Empty
            ' When nobody is logged on, the user stays empty and preferences are keyed to the
            ' "_Startup" database name instead of the current one.
            Dim RestoreDatabase As String = "_Startup"
            If HostFramework.IsLoggedOn Then
                CurrentUser = HostFramework.SupplementalFileManager.Workgroup.Path.ToString()
                RestoreDatabase = HostFramework.CurrentDatabase
            End If
            Dim _Preferences_View As New Classes.Preferences_View(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\Gallanex Impact V5\Gallanex.Views.ReportRuntime\", CurrentUser, RestoreDatabase, "RuntimeReports", False, String.Empty)

            Dim RunMode As RunMode = RunMode.InternalAutoRun
            ' A missing or unrecognised preference value falls through to InternalRun, so for
            ' example an empty value behaves like "InternalRun".
            Dim Mode As String = _Preferences_View.GetValue("Report.RunMode")
            If Mode = "InternalAutoRun" Then
                RunMode = RunMode.InternalAutoRun
            ElseIf Mode = "InternalRun" Then
                RunMode = RunMode.InternalRun
            ElseIf Mode = "ProcessStart" Then
                RunMode = RunMode.ProcessStart
            ElseIf Mode = "ProcessStartAdmin" Then
                RunMode = RunMode.ProcessStartAdmin
            Else
                RunMode = RunMode.InternalRun
            End If

            ' InternalAutoRun is downgraded because this overload has no current record or output
            ' name to build export criteria from; the effective mode here is therefore never
            ' InternalAutoRun.
            If RunMode = RunMode.InternalAutoRun Then
                RunMode = RunMode.InternalRun
            End If

            Dim NewDocument As String = Reports.Run(HostFramework, HostApplication, SecurityRole, RunMode, ReportFile, Nothing, Nothing, 0, ACTTableName.unknown, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
            Return NewDocument
        Catch ex As Exception
            LogError.Write(ex, "Reports:Run")
        End Try
    End Function

    ''' <summary>
    ''' For InternalAutoRun the caller must pass a non-null entity matching HostTableName and an
    ''' output name; the other modes ignore the entity, action and output arguments and the function
    ''' then yields Nothing.
    ''' </summary>
    Public Overloads Shared Function Run(ByVal HostFramework As ActFramework, ByVal HostApplication As Act.UI.ActApplication, _
                            ByVal SecurityRole As Reporting.Data.SecurityRoles, _
                            ByVal RunMode As RunMode, _
                            ByVal ReportFile As String, _
                            ByVal NewDocumentNameAndPath As String, _
                            ByVal NewDocumentName As String, _
                            ByVal intBeforeAction As Integer, _
                            ByVal HostTableName As ACTTableName, _
                            ByVal CurrentContact As Contact, _
                            ByVal CurrentCompany As Company, _
                            ByVal CurrentGroup As Group, _
                            ByVal CurrentOpportunity As Opportunity, _
                            ByVal CurrentActivity As Activity, _
                            ByVal EntityManager As CustomSubEntityManager(Of Classes.CustomSubEntityGallanex), _
                            ByVal CurrentSubEntityItem As Classes.CustomSubEntityGallanex) As String
        Try
            Select Case RunMode
                Case RunMode.InternalRun
                    Reporting.Report.RunReport(HostFramework.CurrentACTOLEDB2, HostFramework.CurrentDatabase, ReportFile, SecurityRole, 1, HostApplication, String.Empty)
                Case RunMode.InternalAutoRun
                    ' A fresh row from the parameter table's first table carries every setting the
                    ' AutoRun call reads.
                    Dim _AutoRunParameters As New Reporting.AutoRunParameters
                    Dim dr As DataRow = _AutoRunParameters.Tables(0).NewRow
                    dr("username") = "Me.CurrentUserName"
                    dr("pw") = "Gallanex.Common.Utilities.Security.Encrypt(Me.CurrentPassword, Me.CurrentReportFileName)"

                    ' The criteria filter the report to the single record identified by the host
                    ' table, quoting its ID as a string literal.
                    Select Case HostTableName
                        Case ACTTableName.contact
                            dr("SQLRunCriteriaAppend") = "[CONTACT].[ContactID] = '" & CurrentContact.ID.ToString & "'"
                        Case ACTTableName.company
                            dr("SQLRunCriteriaAppend") = "[COMPANY].[CompanyID] = '" & CurrentCompany.ID.ToString & "'"
                        Case ACTTableName.group
                            dr("SQLRunCriteriaAppend") = "[GROUP].[GroupID] = '" & CurrentGroup.ID.ToString & "'"
                        Case ACTTableName.opportunity
                            dr("SQLRunCriteriaAppend") = "[OPPORTUNITY].[OpportunityID] = '" & CurrentOpportunity.ID.ToString & "'"
                        Case ACTTableName.Activity
                            dr("SQLRunCriteriaAppend") = "[ACTIVITY].[ActivityId] = '" & CurrentActivity.ActivityId.ToString & "'"
                        Case ACTTableName.customsub
                            ' The custom entity's name gives both table and key column, so an
                            ' entity named Invoice yields "[Invoice].[InvoiceID] = '<id>'".
                            Dim strTable As String = EntityManager.ManagedEntity.Name
                            dr("SQLRunCriteriaAppend") = "[" & strTable & "].[" & strTable & "ID] = '" & CurrentSubEntityItem.ID.ToString & "'"
                        ' No host table means no extra criteria, so the report runs unfiltered.
                        Case ACTTableName.unknown
                            dr("SQLRunCriteriaAppend") = String.Empty
                        ' Any other table value falls back to contact criteria, which needs
                        ' CurrentContact to be set.
                        Case Else
                            dr("SQLRunCriteriaAppend") = "[CONTACT].[ContactID] = '" & CurrentContact.ID.ToString & "'"
                    End Select
                    dr("SQLRunCriteriaEditable") = ""
                    dr("ReportXfile") = ReportFile
                    dr("action") = 0
                    ' The action code picks the format and extension: 1 gives PDF, 4 gives HTML,
                    ' anything else RTF; NewDocumentName "Quote" with code 4 becomes the temp
                    ' folder plus "Quote.htm".
                    If intBeforeAction = 1 Then
                        NewDocumentNameAndPath = System.IO.Path.GetTempPath & NewDocumentName & ".pdf"
                        dr("actionoutputtype") = ExportOptions.AutoActionOutputType.Pdf
                        intBeforeAction = 0
                    ElseIf intBeforeAction = 4 Then
                        NewDocumentNameAndPath = System.IO.Path.GetTempPath & NewDocumentName & ".htm"
                        dr("actionoutputtype") = ExportOptions.AutoActionOutputType.Html
                    Else
                        NewDocumentNameAndPath = System.IO.Path.GetTempPath & NewDocumentName & ".rtf"
                        dr("actionoutputtype") = ExportOptions.AutoActionOutputType.Rtf
                    End If
                    ' Removing any existing file first means the returned path cannot point at
                    ' output left from an earlier run with the same name.
                    If IO.File.Exists(NewDocumentNameAndPath) Then
                        IO.File.Delete(NewDocumentNameAndPath)
                    End If
                    dr("actionoutputfilename") = NewDocumentNameAndPath
                    ' Each installed printer flagged as default overwrites the column, so the last
                    ' such one wins; with none flagged the column is left unset.
                    For Each printer As Printing.PrinterInfo In Printing.PrinterInfo.InstalledPrinters
                        If printer.IsDefault Then dr("actionprintername") = printer.Name
                    Next
                    dr("PageRange") = ""
                    dr("EMAILOption") = 0
                    dr("RTFExportMode") = 0
                    dr("RTFExportWatermarks") = False
                    dr("pdfExportMode") = 0
                    dr("pdfCompressed") = False
                    dr("pdfConvertImagesToJpeg") = True
                    dr("pdfImageQuality") = 0
                    ' The export writes to the output file named in the row before the path is
                    ' handed back to the caller.
                    Reporting.Report.AutoRun(dr, 1, False, "")
                    Return NewDocumentNameAndPath
                Case RunMode.ProcessStart, RunMode.ProcessStartAdmin
                    ' The designer executable is expected in the Plugins folder beside the host
                    ' application; without it the user only sees an error dialog and nothing runs.
                    If IO.File.Exists(Application.StartupPath & "\Plugins\" & "Gallanex.UI.ReportDesigner.exe") Then
                        Dim _Process As Process = Nothing
                        Dim _ProcessStartInfo As New System.Diagnostics.ProcessStartInfo
                        _ProcessStartInfo.FileName = Application.StartupPath & "\Plugins\" & "Gallanex.UI.ReportDesigner.exe"
                        ' With shell execution enabled, the runas verb asks Windows to start the
                        ' process elevated.
                        If RunMode = DocEngine.Reports.RunMode.ProcessStartAdmin Then
                            _ProcessStartInfo.Verb = "runas"
                        End If
                        Dim _Report As String = ReportFile
                        Dim _User As String = ""
                        Dim _Database As String = HostFramework.CurrentACTOLEDB2
                        ' Three quoted arguments are passed in order: report file, an empty user,
                        ' and the OLE DB connection string, e.g. "C:\r.rpx" "" "<connection>".
                        _ProcessStartInfo.Arguments = """" & _Report & """ """ & _User & """ """ & _Database & """"
                        _ProcessStartInfo.WindowStyle = ProcessWindowStyle.Normal
                        _ProcessStartInfo.UseShellExecute = True
                        _Process = System.Diagnostics.Process.Start(_ProcessStartInfo)
                        ' Only the local handle is released; the designer keeps running and this
                        ' call does not wait for it.
                        If _Process IsNot Nothing Then _Process.Dispose()
                    Else
                        MessageBox.Show("The report engine is missing." & vbCr & vbCr & Application.StartupPath & "\Plugins\" & "Gallanex.UI.ReportDesigner.exe" & vbCr & vbCr & "Please reinstall the software.", "impact", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                    End If
            End Select
        Catch ex As Exception
            ' Any failure, such as a null entity for the chosen table, is passed back to the
            ' caller rather than logged here.
            Throw ex
        End Try
    End Function

#End Region

End Class
