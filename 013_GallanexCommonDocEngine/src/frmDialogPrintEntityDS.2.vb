Imports System.IO
Imports System.Windows.Forms
Imports Act.Shared
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPrinting.Preview
Imports Act.UI
Imports Gallanex.Common.Utilities
Imports DevExpress.XtraReports.UI
Imports Gallanex.Common.Reporting.Data
Imports Gallanex.Common.Reporting.Gallanex.ReportDesigner
Imports Gallanex.Common.Views
Imports Gallanex.Common.UI
Imports Act.Framework.MutableEntities
Imports Act.Framework
Imports DevExpress.XtraPdfViewer

Partial Public Class frmDialogPrintEntityDS
    Inherits System.Windows.Forms.Form

#Region " Form level variables "
#End Region

#Region " private Functions/Subs "
    Private Sub UpdateReportFilter()
        'Purpose: Updates the labels on the filter frame after data tables have been added/deleted
        'Inputs : none
        'Outputs: none
        'Errors : Create error log entry
        'Notes  : Called from usrListDataTables.usrListDataTables_UpdateReport event
        'Updates: Renamed to UpdateReportFilter from FillFilterPane
        '         Implement the security roles

        Try

            ' The handler is detached here and reattached after the Try block, so it is subscribed
            ' once per call even if an error occurs, and UpdateReport cannot call back in while
            ' the report is being rebuilt.
            If usrListDataTables IsNot Nothing Then
                'Remove reference 
                RemoveHandler usrListDataTables.UpdateReport, RefreshReport
            End If

            'Get the current users role
            If HostFramework.Users.GetUser(HostFramework.Contacts.GetMyRecord.ID).Role = HostFramework.Roles.Role_Administrator Then
                CurrentUserSecurityRole = SecurityRoles.Administrator
            ElseIf HostFramework.Users.GetUser(HostFramework.Contacts.GetMyRecord.ID).Role = HostFramework.Roles.Role_Browse Then
                CurrentUserSecurityRole = SecurityRoles.AllUsers
            ElseIf HostFramework.Users.GetUser(HostFramework.Contacts.GetMyRecord.ID).Role = HostFramework.Roles.Role_Manager Then
                CurrentUserSecurityRole = SecurityRoles.Manager
            ElseIf HostFramework.Users.GetUser(HostFramework.Contacts.GetMyRecord.ID).Role = HostFramework.Roles.Role_Standard Then
                CurrentUserSecurityRole = SecurityRoles.Standard
            Else
                '...the Restricted role, the one ACT role not checked above
                CurrentUserSecurityRole = SecurityRoles.Restricted
            End If

            If Not System.IO.File.Exists(TemplateNameAndPath) Then
                Throw New Exception("Report file does not exists: " & TemplateNameAndPath)
            End If
            CurrentUserSecurityRole = CurrentUserSecurityRole
            'Load the report layout
            Report = New XtraReportACT

            Report.LoadLayout(TemplateNameAndPath)

            ' ReportPath is compared below to pick which list controls belong to this report.
            Report.ReportPath = TemplateNameAndPath

            'Asign the current database to the report so it can be accessed during sub reports
            Report.CurrentDatabase = HostApplication.ActFramework.CurrentDatabase

            ' A greater SecurityRoles value means a higher level. When the report needs more than
            ' the user has, only the warning is shown and the filter panel is left as it was.
            If Report.SecurityRole > CurrentUserSecurityRole Then
                MessageBox.Show("You can not run this report." & vbCr & vbCr & "You need a higher security level.", "Impact Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Else

                Report.CurrentConnectionString = HostApplication.ActFramework.CurrentACTOLEDB2

                'Trim the report query of trailing spaces
                Report.QueryString = Report.QueryString.Trim()


                'Create a querybuilder to hold the data table information
                Try
                    ' The query builder is created once and reused. The MSSQL syntax provider is
                    ' set only when it is created.
                    If QueryBuilder1 Is Nothing Then
                        QueryBuilder1 = New ActiveDatabaseSoftware.ActiveQueryBuilder.QueryBuilder
                        QueryBuilder1.SyntaxProvider = New ActiveDatabaseSoftware.ActiveQueryBuilder.MSSQLSyntaxProvider
                    End If

                    QueryBuilder1.SQL = Report.QueryString
                    ' If parsing fails, the error is passed on and the list control is not
                    ' updated.
                    QueryStatistics = QueryBuilder1.QueryStatistics
                Catch ex As Exception
                    LogError.Write(ex, "frmReportDesigner:QueryStatistics")
                    Throw
                End Try

                'Check if the pane is empty
                'When the user first logsin the pane will be empty
                If pnlReportFilter.Controls.Count = 0 Then
                    ' The list control is created only while the panel is empty. Later calls reuse
                    ' it and only refresh its Report and QueryStatistics.
                    usrListDataTables = New Gallanex.Common.Reporting.CustomControls.usrListDataTables(HostApplication.ActFramework.CurrentACTOLEDB2, Nothing, Me, Report, QueryStatistics)
                    pnlReportFilter.Controls.Add(usrListDataTables)
                End If

                'Bring the user control to the forefront
                usrListDataTables.BringToFront()

                usrListDataTables.Visible = True

                'Update the users custom control
                usrListDataTables.Report = Report
                usrListDataTables.QueryStatistics = QueryStatistics
                usrListDataTables.RefreshUI()

                'Allow the UI some cpu time
                Application.DoEvents()

                'Get the reference to the reports filter panel
                Try
                    ' The old SizeChanged handler is removed before the panel is fetched again, so
                    ' pnlReportFilterHeight is never attached twice. After this block
                    ' usrFilterPanel is always Nothing, so the next check always passes.
                    If usrFilterPanel IsNot Nothing Then
                        'Attempt to remove the reference
                        RemoveHandler usrFilterPanel.SizeChanged, AddressOf pnlReportFilterHeight
                        usrFilterPanel = Nothing
                    End If

                    If usrFilterPanel Is Nothing Then
                        ' This assumes the filter panel is the first child of the first control in
                        ' pnlReportFilter. If it is missing or of another type, the error is
                        ' swallowed and usrFilterPanel stays Nothing.
                        usrFilterPanel = pnlReportFilter.Controls(0).Controls(0)
                        If usrFilterPanel IsNot Nothing Then
                            AddHandler usrFilterPanel.SizeChanged, AddressOf pnlReportFilterHeight
                        End If
                    End If
                Catch ex As Exception
                    'just move on for the moment
                End Try

                'Repopulate the filter panel
                For Each objControl As Control In pnlReportFilter.Controls

                    If TypeOf objControl Is Gallanex.Common.Reporting.CustomControls.usrListDataTables Then
                        Dim ItemControl As Gallanex.Common.Reporting.CustomControls.usrListDataTables = objControl
                        ' Only list controls for the same template path have their filters
                        ' updated.
                        If ItemControl.Report.ReportPath = Report.ReportPath Then
                            ItemControl.UpdateFilters()
                        Else
                            'This module has been expanded to support more than one report 
                            'To change code and logic perform changes here
                        End If
                    End If

                Next
            End If

        Catch ex As Exception
            ' Only an error whose message contains this text offers to turn off the Tables4Act
            ' plugin. All other errors, including a missing template, are logged and nothing is
            ' shown to the user.
            If ex.Message.Contains("' exists in both '") Then
                Dim dr As DialogResult = MessageBox.Show("Could not display the filter panel. Turn of the Tables4Act.dll plugin which is causing the error?" & vbCr & vbCr & _
                                                            "You can turn it back on at any time.", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                If dr = DialogResult.Yes Then
                    'Add the plugin to the setup file
                    Dim dependentDll As String = Application.StartupPath & "\Plugins\" & _
                            "Tables4Act.ActPlugin.dll"

                    ' Both the plugin and the assembly it depends on are passed. The change
                    ' applies only after Act is restarted.
                    HostApplication.PluginManager.AddToDependentDlls(dependentDll, False)

                    dependentDll = Application.StartupPath & "\Plugins\" & _
                                 "Tables4Act.PluginBase.dll"
                    'Add the other file that this dll depends upon
                    HostApplication.PluginManager.AddToDependentDlls(dependentDll, False)
                    MessageBox.Show("You need to restart Act for this chnage to take place", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            Else
                LogError.Write(ex, "UpdateReportFilter")
            End If
        End Try

        ' This sits outside the Try so it runs after both success and failure, restoring the
        ' handler removed at the start.
        If usrListDataTables IsNot Nothing Then
            'Add reference to delete the list control from the UI
            AddHandler usrListDataTables.UpdateReport, RefreshReport
        End If

    End Sub

    ''' <summary>The report filter pane takes the height its filter panel needs.</summary>
    Private Sub pnlReportFilterHeight(sender As Object, e As EventArgs)
        pnlReportFilter.Height = CType(sender, Control).Bottom + pnlReportFilter.Padding.Vertical
    End Sub
#End Region

#Region " events "

    ''' <summary>
    ''' Makes the report file named in the current reports folder the form's report: its layout is
    ''' loaded and the filter pane shows its tables (UpdateReportFilter).
    ''' </summary>
    Private Sub SelectReport(ByVal reportFileName As String)
        If String.IsNullOrEmpty(reportFileName) Then Exit Sub
        TemplateNameAndPath = Path.Combine(CurrentReportsFolder, reportFileName)
        UpdateReportFilter()
    End Sub

    Private Sub uiLstReports_DoubleClick(sender As Object, e As EventArgs) Handles uiLstReports.DoubleClick
        If uiLstReports.SelectedItem IsNot Nothing Then SelectReport(uiLstReports.SelectedItem.ToString)
    End Sub

    Private Sub GridExReports_SelectionChanged(sender As Object, e As EventArgs) Handles GridExReports.SelectionChanged
        Try
            Dim row As Janus.Windows.GridEX.GridEXRow = GridExReports.GetRow()
            If row IsNot Nothing AndAlso row.Cells(0).Value IsNot Nothing Then SelectReport(row.Cells(0).Value.ToString)
        Catch ex As Exception
            LogError.Write(ex, "GridExReports_SelectionChanged")
        End Try
    End Sub

    Private Sub GridExReports_DoubleClick(sender As Object, e As EventArgs) Handles GridExReports.DoubleClick
        GridExReports_SelectionChanged(sender, e)
    End Sub

    ''' <summary>The previewed document opens in the program the system keeps for it.</summary>
    Private Sub PdfViewer1_DoubleClick(sender As Object, e As EventArgs) Handles PdfViewer1.DoubleClick
        Try
            If Not String.IsNullOrEmpty(PreviewDocumentPath) AndAlso File.Exists(PreviewDocumentPath) Then
                Process.Start(PreviewDocumentPath)
            End If
        Catch ex As Exception
            LogError.Write(ex, "PdfViewer1_DoubleClick")
        End Try
    End Sub

    ''' <summary>The report filter pane belongs to the Reports tab.</summary>
    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged
        lShowReports = TabControl1.SelectedTab Is TabPage2
        pnlReportFilter.Visible = lShowReports
    End Sub

    ''' <summary>
    ''' "Add an existing Act template": a template from the ACT! workgroup's templates folder is
    ''' copied into this entity's template folder (the shared one when preferences are shared) and
    ''' added to the templates list.
    ''' </summary>
    Private Sub uiBtnAddTemplate_Click(sender As Object, e As EventArgs) Handles uiBtnAddTemplate.Click
        Try
            Using dialog As New OpenFileDialog
                dialog.InitialDirectory = HostFramework.SupplementalFileManager.Workgroup.Path & "\templates\"
                dialog.Title = "Select template"
                dialog.Filter = "Templates (*.adt;*.tpl;*.rtf;*.doc;*.docx;*.htm)|*.adt;*.tpl;*.rtf;*.doc;*.docx;*.htm|All Files|*.*"
                If dialog.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                Dim folder As String = If(Preferences.SharedPreferences, PreferencesEntity.PreferenceFolderShared, PreferencesEntity.PreferenceFolder)
                If Not Directory.Exists(folder) Then Directory.CreateDirectory(folder)
                Dim newFileName As String = Path.GetFileName(dialog.FileName)
                File.Copy(dialog.FileName, Path.Combine(folder, newFileName), True)
                If Not uiLstTemplates.Items.Contains(newFileName) Then uiLstTemplates.Items.Add(newFileName)
                uiLstTemplates.SelectedItem = newFileName
            End Using
        Catch ex As Exception
            LogError.Write(ex, "uiBtnAddTemplate_Click")
        End Try
    End Sub

#End Region

End Class
