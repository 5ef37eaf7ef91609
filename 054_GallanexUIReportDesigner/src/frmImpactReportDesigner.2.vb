' Ribbon handlers for a report designer form that log on to and off a database file, create, open,
' duplicate, delete, import, export and download report layouts, and keep a grid listing those
' layouts up to date. The handlers share form state: CurrentDatabase, CurrentReportsFolder,
' PreferencesStandAlone and FirstLoadingLayout. Most handlers that change that state then call
' LoadPreferences. LoadPreferences enables menus by IsLoggedOn and calls RefreshReportsGrid.
' RefreshReportsGrid merges a cached XML table with a scan of the .repx files in the reports
' folder, writes the cache back, rebinds the grid and restores the selection and group expansion.
' Handlers catch every exception and pass it to LogError.Write, so no error reaches the user
' unhandled.
Option Explicit On

Imports System.Data
Imports System.Xml
Imports System.IO
Imports System.Windows.Forms
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Reporting
Imports Gallanex.Common.Utilities.Zip
Imports Gallanex.Common.Utilities.Computer
Imports Gallanex.Common.UI
Imports Janus.Data
Imports Janus.Windows
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports Gallanex.Common.WebService
Imports Gallanex.Common.Reporting.Gallanex.ReportDesigner

Partial Public Class frmImpactReportDesigner
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

#Region "  Report Menus  "
    ''' <summary>
    ''' After the new report is created, LoadPreferences resets menu states and rebuilds the grid so
    ''' the new layout appears in the list.
    ''' </summary>
    Private Sub mnu_NewReport_ItemClick_1(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_NewReport.ItemClick
        Try
            ReportNew()
            LoadPreferences()
        Catch ex As Exception
            LogError.Write(ex, "mnu_NewReport_ItemClick_1")
        End Try
    End Sub

    ''' <summary>
    ''' Runs the wizard, then reloads preferences and the grid the same way the New Report handler
    ''' does.
    ''' </summary>
    Private Sub Mnu_CreateReport_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_CreateReportACT.ItemClick
        Try
            ReportWizard()
            LoadPreferences()
        Catch ex As Exception
            LogError.Write(ex, "Mnu_CreateReport_ItemClick")
        End Try
    End Sub


    Private Sub mnu_ModifyReportACT_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_ModifyReportACT.ItemClick
        Try
            ' The Location column holds the full .repx path that RefreshReportsGrid stored for the
            ' row; when that file no longer exists on disk, nothing happens.
            If IO.File.Exists(GridExReports.GetRow.DataRow.row("Location")) Then
                OpenRepxFile(GridExReports.GetRow.DataRow.row("Location"), False)
            End If
        Catch ex As Exception
            LogError.Write(ex, "mnu_ModifyReportACT_ItemClick")
        End Try
    End Sub


    ''' <summary>
    ''' The duplicate becomes visible only because LoadPreferences rebuilds the grid afterwards.
    ''' </summary>
    Private Sub mnu_DuplicateReportACT_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_DuplicateReportACT.ItemClick
        Try
            DuplicateReport()
            LoadPreferences()
        Catch ex As Exception
            LogError.Write(ex, "mnu_DuplicateReportACT_ItemClick")
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the other report actions, this handler does not call LoadPreferences itself.
    ''' </summary>
    Private Sub mnu_DeleteReportACT_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_DeleteReportACT.ItemClick
        Try
            DeleteReport()
        Catch ex As Exception
            LogError.Write(ex, "mnu_DeleteReportACT_ItemClick")
        End Try
    End Sub


    Private Sub mnu_AttributesReportACT_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_AttributesReportACT.ItemClick
        Try
            ' Only record rows carry a DataRow with a location; group header rows, which appear
            ' when grouping by Category, are skipped.
            If GridExReports.GetRow.RowType = RowType.Record Then
                OpenAttributes(GridExReports.GetRow.DataRow.row("location"))
            End If
        Catch ex As Exception
            LogError.Write(ex, "mnu_AttributesReportACT_ItemClick")
        End Try
    End Sub
#End Region

#Region "File Menus"
    Private Sub mnu_Logon_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_Logon.ItemClick
        Try
            ' Logging on is offered only in these two product modes; any other mode shows a
            ' warning and leaves the session as it is.
            If ProductMode = GallanexEnumorators.ProductMode.ACTAddIn Or ProductMode = GallanexEnumorators.ProductMode.CRMSystem Then
                Dim ofd As New OpenFileDialog
                ofd.Filter = "ACT! Database (*.pad)|*.pad"
                ofd.InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
                ofd.Title = My.Application.Info.ProductName
                ' On OK, the current session is logged off first, which saves the grid layout and
                ' clears the connection fields, before logging in with the chosen file; Cancel
                ' leaves the current session untouched.
                If ofd.ShowDialog = Windows.Forms.DialogResult.OK Then
                    mnu_LogOff_ItemClick(sender, e)
                    ACTLogin(ofd.FileName, String.Empty)
                Else
                    Exit Sub
                End If
            Else
                MessageBox.Show("Trial expired.", Me.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            LogError.Write(ex, "mnu_Logon_ItemClick")
        End Try
    End Sub

    Private Sub mnu_LogOff_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_LogOff.ItemClick
        Try
            ' The grid layout is saved only while the grid is bound, because an unbound grid has
            ' no layout to save.
            If GridExReports.DataSource IsNot Nothing Then
                GridExSaveLayouts(PreferencesStandAlone.AppDataFolder & "\GridEx.Layout", GridExReports)
            End If
            CurrentPadFile = String.Empty
            CurrentDatabase = String.Empty
            CurrentConnectionString = String.Empty
            CurrentReportsFolder = String.Empty
            ' Setting this flag makes the next RefreshReportsGrid apply the per-database group
            ' expansion stored in preferences instead of the in-memory group state.
            FirstLoadingLayout = True
            LoadPreferences()
        Catch ex As Exception
            LogError.Write(ex, "mnu_LogOff_ItemClick")
        End Try
    End Sub

    Private Sub mnu_OpenReport_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Try
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub
    Private Sub mnu_NewReport_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Try
            ReportWizard()
        Catch ex As Exception
            LogError.Write(ex, "mnu_NewReport_ItemClick")
        End Try
    End Sub

    Private Sub mnu_SQLWizard_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_SQLWizard.ItemClick
        Try
        Catch ex As Exception
            LogError.Write(ex, "mnu_SQLWizard_ItemClick")
        End Try
    End Sub

    Private Sub mnu_SaveReport_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Try
            MessageBox.Show("Save Report")
        Catch ex As Exception
            LogError.Write(ex, "mnu_SaveReport_ItemClick")
        End Try
    End Sub

    Private Sub mnu_ImportReports_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_ImportReports.ItemClick
        Try
            ' Seeds the user's template folder from the plugin's ReportTemplates folder the first
            ' time it is missing; if neither folder exists, nothing is copied.
            Dim UserReports As String = Environment.GetFolderPath(System.Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\\Report Templates\"
            Dim dataInfo As String
            If Directory.Exists(UserReports) = False Then
                'Install default report templates 
                Dim ReportTemplateFolder As String = System.Windows.Forms.Application.StartupPath & "\Plugins\Gallanex Computing\ReportTemplates\"
                If Directory.Exists(ReportTemplateFolder) Then
                    Computer.CopyDirectory(ReportTemplateFolder, UserReports, True)
                End If
            End If

            Dim OpenFileDialog As OpenFileDialog = New OpenFileDialog()

            OpenFileDialog.DefaultExt = "Zip"
            dataInfo = Application.StartupPath & "\Plugins\Gallanex Computing\ReportTemplates\"
            ' The two Replace passes shorten runs of backslashes; for example, four backslashes
            ' become two after the first pass and one after the second.
            dataInfo = dataInfo.Replace("\\", "\")
            dataInfo = dataInfo.Replace("\\", "\")
            OpenFileDialog.FileName = ""
            OpenFileDialog.InitialDirectory = dataInfo
            OpenFileDialog.Filter = "Zip Files|*.ZIP|MS Acccess|*.MDB|Active Reports|*.RPX|Crystal Reports|*.RPT|All Files| *.*"
            OpenFileDialog.Title = "Gallanex.UI.Impact.v4"

            If OpenFileDialog.ShowDialog(Me) = DialogResult.OK Then
                Try

                    ' The comparison is case-insensitive; choosing the master package triggers a
                    ' warning because importing it overwrites the default reports, and answering
                    ' No aborts the import.
                    If MasterZipFileName.ToString.ToUpper = OpenFileDialog.FileName.ToString.ToUpper Then
                        Dim result As New DialogResult
                        result = MessageBox.Show("Overwrite all the default reports?" & vbCr & vbCr & _
                                            "ALL changes to ALL default reports will be overwritten!", Me.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                        If result = Windows.Forms.DialogResult.No Then Exit Sub
                    End If

                    Dim bUseCategory As Boolean = False
                    ' Only the exact string "TRUE" turns on category grouping; any other stored
                    ' value leaves it off.
                    If PreferencesStandAlone.GetValue("UseCategory") = "TRUE" Then bUseCategory = True
                    ' The False argument differs from the download handler, which passes True
                    ' together with DownloadZipFileName; the grid is refreshed only when the
                    ' import dialog returns OK.
                    Dim frm As New frmImport(CurrentDatabase, CurrentReportsFolder, OpenFileDialog.FileName, False, bUseCategory)
                    If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        RefreshReportsGrid(False)
                    End If
                Catch ex As Exception
                    ' Any failure inside the import is reported as a permissions problem on the
                    ' reports folder instead of being logged.
                    MessageBox.Show("Default reports could not be added to :" & _
                                        CurrentReportsFolder & vbCr & vbCr & _
                                        "Please make sure you have network privileges to create files at this location.", Me.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        Catch ex As Exception
            LogError.Write(ex, "mnu_ImportReports_ItemClick")
        End Try
    End Sub


    Private Sub mnu_RefreshReports_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_RefreshReports.ItemClick
        Try
            Cursor.Current = Cursors.WaitCursor
            ' Deleting the cache file forces RefreshReportsGrid to reload every .repx file and
            ' rewrite the cache, and makes it show the progress bar; passing False suppresses the
            ' prompt to install default reports.
            If File.Exists(CurrentReportsFolder & "\Extended Reports Properties.xml") Then
                File.Delete(CurrentReportsFolder & "\Extended Reports Properties.xml")
            End If

            GridExReports.Row = -3
            RefreshReportsGrid(False)
            ' Selects the first row after the rebuild, but only when the grid has rows.
            If GridExReports.RowCount > 0 Then
                GridExReports.Row = 0
            End If
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            LogError.Write(ex, "mnu_RefreshReports_ItemClick")
        End Try
    End Sub

    Private Sub mnu_ExportReports_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_ExportReports.ItemClick
        Try
            Dim bUseCategory As Boolean = False
            If PreferencesStandAlone.GetValue("UseCategory") = "TRUE" Then bUseCategory = True
            ' The export form receives the table currently bound to the grid and opens without
            ' blocking this form; the menu is enabled only while logged on.
            Dim frm As New frmExport(DirectCast(GridExReports.DataSource, DataTable), bUseCategory)
            frm.Show()
        Catch ex As Exception
            LogError.Write(ex, "mnu_ExportReports_ItemClick")
        End Try
    End Sub

    Private Sub mnu_Exit_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_Exit.ItemClick
        Me.Close()
    End Sub

    Private Sub Form_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' A prompt appears only when designer windows are open; Yes saves them, No discards
            ' the changes, and Cancel sets e.Cancel so the form stays open. The default button is
            ' No.
            If aryfrmReportDesigner.Count > 0 Then
                Dim result As DialogResult = DialogResult.None
                result = MessageBox.Show("Save changes to the all open reports?", My.Application.Info.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                Select Case result
                    Case Windows.Forms.DialogResult.Yes
                        CloseRepxFiles(True)
                    Case Windows.Forms.DialogResult.No
                        CloseRepxFiles(False)
                    Case Windows.Forms.DialogResult.Cancel
                        e.Cancel = True
                End Select
            End If

        Catch ex As Exception
            LogError.Write(ex, "FormClosing")
        End Try
    End Sub
#End Region

#Region "Help Menus"
    Private Sub mnu_About_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_About.ItemClick
        ' The dialog receives the preferences object and reports folder; after it closes, DoEvents
        ' lets pending messages run before LoadPreferences re-creates the preferences object and
        ' rebuilds the grid.
        frmsplash.ShowDialogPreferences(PreferencesStandAlone, CurrentReportsFolder)
        Application.DoEvents()
        LoadPreferences()
    End Sub

    Private Sub mnu_DownloadReports_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_DownloadReports.ItemClick
        Try
            Dim bUseCategory As Boolean = False
            If PreferencesStandAlone.GetValue("UseCategory") = "TRUE" Then bUseCategory = True
            ' Uses the same import form as the Import menu but with the download package and True;
            ' a WebException from this path shows a connection message instead of being logged.
            Dim frm As New frmImport(CurrentDatabase, CurrentReportsFolder, DownloadZipFileName, True, bUseCategory)
            If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                RefreshReportsGrid(False)
            End If
        Catch ex As System.Net.WebException
            MessageBox.Show("Could not connect to the internet at this time.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Catch ex As Exception
            LogError.Write(ex, "mnu_DownloadReports_ItemClick")
        End Try
    End Sub
#End Region

#Region "User Methods"
    Private Sub LoadPreferences()
        Try
            Cursor.Current = Cursors.WaitCursor
            ' The preferences object is re-created on every call from a folder under My Documents
            ' named after the assembly, replacing any instance held before.
            PreferencesStandAlone = New Preferences_StandAlone(System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\\" & My.Application.Info.AssemblyName & "\")

            ' When logged on, the captions show the current database name; otherwise the grid is
            ' brought to the front and the Reports ribbon page is selected.
            If IsLoggedOn Then
                Me.RibbonPageReports.Text = "Reports in " + CurrentDatabase
                Me.Text = CurrentDatabase & ": Impact Reports"
                Me.RibbonControl1.ApplicationCaption = String.Empty

            Else 'Not logged on
                Me.RibbonPageReports.Text = "Reports"

                GridExReports.BringToFront()
                Me.XrDesignRibbonController1.RibbonControl.SelectedPage = RibbonPageReports
                Me.Text = "Impact Reports"
                Me.RibbonControl1.ApplicationCaption = "Impact Report Designer"

            End If

            'Enable / Disable tabs that needs to be logged on:
            Me.mnu_Logon.Enabled = True
            ' Logon stays enabled at all times, while every other menu follows IsLoggedOn;
            ' RefreshReportsGrid may disable further row-dependent menus when the list is empty.
            Me.mnu_LogOff.Enabled = IsLoggedOn
            Me.mnu_runReport.Enabled = IsLoggedOn

            Me.mnu_NewReport.Enabled = IsLoggedOn
            Me.mnu_CreateReportACT.Enabled = IsLoggedOn
            Me.mnu_ModifyReportACT.Enabled = IsLoggedOn
            Me.mnu_NewDashboard.Enabled = IsLoggedOn

            Me.mnu_AttributesReportACT.Enabled = IsLoggedOn
            Me.mnu_DuplicateReportACT.Enabled = IsLoggedOn
            Me.mnu_DeleteReportACT.Enabled = IsLoggedOn

            Me.mnu_ImportReports.Enabled = IsLoggedOn
            Me.mnu_ExportReports.Enabled = IsLoggedOn
            Me.mnu_RefreshReports.Enabled = IsLoggedOn
            Me.mnu_DownloadReports.Enabled = IsLoggedOn

            Me.mnu_SQLWizard.Enabled = IsLoggedOn


            ' Passing True allows the first-time prompt to install default reports when no cache
            ' file exists yet.
            RefreshReportsGrid(True)


        Catch ex As Exception
            LogError.Write(ex, "LoadPreferences")
        End Try
    End Sub

    Public Sub RefreshReportsGrid(ByVal askToInstallTemapltes As Boolean)
        ' The selected row, scroll position and group state are captured before rebinding so they
        ' can be restored once the new table is bound.
        Dim RowLocation As Integer = GridExReports.Row
        Dim FirstRow As Integer = GridExReports.FirstRow
        SaveGroupsState(GridExReports)

        ' When logged off or when the reports folder is missing, the grid is unbound and the
        ' method returns before touching the cache.
        If IsLoggedOn = False Then
            GridExReports.SetDataBinding(Nothing, "")
            Exit Sub
        End If
        If IO.Directory.Exists(CurrentReportsFolder) = False Then
            GridExReports.SetDataBinding(Nothing, "")
            Exit Sub
        End If

        Try
            ' Groups are rebuilt on each refresh, with grouping by Category only when UseCategory
            ' is "TRUE"; a failure here is logged and the refresh continues.
            GridExReports.RootTable.Groups.Clear()
            If PreferencesStandAlone.GetValue("UseCategory") = "TRUE" Then
                GridExReports.RootTable.Groups.Add(New Janus.Windows.GridEX.GridEXGroup(GridExReports.RootTable.Columns("Category")))
            End If
        Catch ex As Exception
            LogError.Write(ex, "GropuByColumns")
        End Try

        Dim formProgressBar As frmProgressBar = Nothing
        Try

            Dim RowLocationReport As Integer = GridExReports.Row

            ' This schema is also written back to the cache file at the end, so a later ReadXml
            ' fills the same columns.
            Dim dt As New DataTable("CustomReports")
            dt.Columns.Add("Dataset", GetType(Boolean))
            dt.Columns.Add("Category", GetType(String))
            dt.Columns.Add("ReportName", GetType(String))
            dt.Columns.Add("Description", GetType(String))
            dt.Columns.Add("Author", GetType(String))
            dt.Columns.Add("HideReportRunner", GetType(Boolean))
            dt.Columns.Add("Security", GetType(String))
            dt.Columns.Add("Location", GetType(String))

            Dim ExtendedPropertyFileLocation As String = CurrentReportsFolder & "\Extended Reports Properties.xml"
            Dim AskToLoadReports As Boolean = False

            ' A cache file means its rows are reused and no progress bar is shown; without one,
            ' the folder is treated as new and the default package may be unzipped into it before
            ' scanning.
            If File.Exists(ExtendedPropertyFileLocation) Then
                AskToLoadReports = False
                dt.ReadXml(ExtendedPropertyFileLocation)
            Else
                AskToLoadReports = True
                If askToInstallTemapltes Then
                    If File.Exists(MasterZipFileName) Then
                        If MessageBox.Show("First time opening this database. Do you want to add the default reports?", Me.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                            Try
                                ZipUtil.UnZipFiles(MasterZipFileName, CurrentReportsFolder, String.Empty, False)
                            Catch ex As Exception
                                MessageBox.Show("Default reports could not be added to :" & _
                                                    CurrentReportsFolder & vbCr & vbCr & _
                                                    "Please make sure you have network privileges to create files at this location.", Me.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try
                        End If
                    End If
                End If
            End If

            Dim dirInfo As New DirectoryInfo(CurrentReportsFolder)
            Dim reportFile As FileInfo
            ' GetFiles with only a pattern searches the top level of the reports folder, not its
            ' subfolders.
            Dim FilesdirInfo As FileInfo() = dirInfo.GetFiles("*.repx")

            Dim i As Integer
            formProgressBar = New frmProgressBar
            formProgressBar.Text = "Refreshing reports."
            ' The progress bar steps once per .repx file and is shown only when no cache was
            ' found.
            If AskToLoadReports Then
                formProgressBar.ProgressBar1.Maximum = FilesdirInfo.Length
                formProgressBar.Visible = True
                formProgressBar.Show()
                formProgressBar.Refresh()
            End If

            ' Each file is matched case-insensitively against the Location of every cached row;
            ' matched files keep their cached properties, and only unmatched files are opened.
            For Each reportFile In FilesdirInfo
                If AskToLoadReports Then formProgressBar.ProgressBar1.PerformStep()
                Dim found As Boolean = False
                For Each r As DataRow In dt.Rows
                    If r("Location").ToString.ToUpper = reportFile.FullName.ToString.ToUpper Then
                        found = True
                    End If
                Next
                If found = False Then
                    Try

                        ' The layout is loaded only to read its properties. Dataset is True when
                        ' ReportDataSet is non-empty, and HideReportRunner is True only when its
                        ' text is "TRUE". A file that fails to load is logged and left out of the
                        ' table, so it is tried again on the next refresh.
                        Using CustomReport As New XtraReportACT
                        CustomReport.LoadLayout(reportFile.FullName)
                        CustomReport.ReportPath = reportFile.FullName
                        CustomReport.CurrentDatabase = CurrentDatabase
                        Dim dr As DataRow = dt.NewRow
                        dr("Dataset") = IIf(CustomReport.ReportDataSet = String.Empty, False, True)
                        dr("Category") = CustomReport.Category
                        dr("ReportName") = System.IO.Path.GetFileNameWithoutExtension(reportFile.FullName)
                        dr("Description") = CustomReport.Description
                        dr("Author") = CustomReport.Author
                        dr("HideReportRunner") = IIf(CustomReport.HideReportRunner.ToString.ToUpper = "TRUE", True, False)
                        dr("Security") = CustomReport.SecurityRole.ToString
                        dr("Location") = reportFile.FullName
                        dt.Rows.Add(dr)
                        End Using
                    Catch ex As Exception
                        LogError.Write(ex, "Error reading report: " & reportFile.FullName)
                    End Try
                End If
            Next

            dt.AcceptChanges()

            'Remove deleted reports after refresh
            Dim aryInvalidRows As New ArrayList
            ' Rows whose file no longer exists are first collected and then removed in a separate
            ' loop, because removing rows while enumerating the Rows collection throws.
            For Each row As DataRow In dt.Rows
                If IO.File.Exists(row.Item("Location")) = False Then
                    aryInvalidRows.Add(row)
                End If
            Next
            For i = 0 To aryInvalidRows.Count - 1
                dt.Rows.Remove(aryInvalidRows.Item(i))
            Next
            dt.AcceptChanges()

            ' The cache is written after pruning, so the next refresh starts from the current file
            ' list.
            dt.WriteXml(ExtendedPropertyFileLocation)


            GridExReports.SetDataBinding(dt, "")

            ' Setting a row index that no longer exists throws; the fallback selects the first row
            ' when any rows exist.
            Try
                GridExReports.Row = RowLocationReport
            Catch ex As Exception
                If GridExReports.RowCount > 0 Then GridExReports.Row = 0
            End Try

            ' On the first load after logon or logoff, each group's expansion comes from a key
            ' such as "Sales:Group:Finance:Expanded" for database Sales and group Finance;
            ' afterwards, the state saved at the start of this method is restored.
            If FirstLoadingLayout Then
                For Each r As Janus.Windows.GridEX.GridEXRow In GridExReports.GetRows
                    If r.RowType = RowType.GroupHeader Then
                        If PreferencesStandAlone.GetValue(CurrentDatabase & ":Group:" & r.GroupCaption & ":Expanded") = "TRUE" Then
                            r.Expanded = True
                        Else
                            r.Expanded = False
                        End If
                    End If
                Next
                FirstLoadingLayout = False
            Else
                RestoreGroupsState(GridExReports)
            End If


            ' The saved row and scroll position are restored only when the index is still valid;
            ' for example, row 5 is restored when 8 rows exist, but with 3 rows or no prior
            ' selection the grid scrolls to the top.
            If GridExReports.RowCount > RowLocation And RowLocation > -1 And GridExReports.RowCount > 0 Then
                GridExReports.FirstRow = FirstRow
                GridExReports.Row = RowLocation
            Else
                GridExReports.EnsureVisible(0)
            End If

            If AskToLoadReports Then formProgressBar.Close()


            ' An empty list disables the menus that need a selected row and offers to start the
            ' wizard.
            If dt.Rows.Count = 0 Then
                Me.mnu_runReport.Enabled = False
                Me.mnu_ModifyReportACT.Enabled = False
                Me.mnu_AttributesReportACT.Enabled = False
                Me.mnu_DuplicateReportACT.Enabled = False
                Me.mnu_DeleteReportACT.Enabled = False
                If MessageBox.Show("No reports in the designer at this time." & vbCr & vbCr & "Use the 'WIZARD' to create your first report?", Me.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                    ReportWizard()
                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "RefreshReportsGrid")
            ' On failure, the progress bar is closed and disposed if it was created, so no bar
            ' stays on screen.
            If formProgressBar IsNot Nothing Then
                formProgressBar.Close()
                formProgressBar.Dispose()
            End If
        End Try
    End Sub

    Private Sub SavePreferences()
        Try
        Catch ex As Exception
            LogError.Write(ex, "SavePreferences")
        End Try
    End Sub

#End Region


End Class
