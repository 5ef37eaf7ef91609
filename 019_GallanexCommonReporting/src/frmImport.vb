' Lists the report layouts in a template zip package and copies the ones the user checks into the
' current reports folder. The constructor makes a private temp folder and fills the grid through
' RefreshReportsGrid. That method either downloads the zip over FTP or opens a local zip, extracts
' it into the temp folder and builds one DataTable row per .repx layout. The install-type combo
' reruns the refresh, the category checkbox regroups the grid, and OK copies checked rows out of
' the temp folder. OK and Cancel both delete the temp folder before closing.
Imports System.IO
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.FTP
Public Class frmImport
    ''' <summary>
    ''' With lGetfromFTPSite True this is a file name on the FTP site; otherwise it is passed
    ''' straight to the unzip call, so it must be a usable local path.
    ''' </summary>
    Private TemplateZipFileName As String
    ''' <summary>
    ''' Extraction folder for the package, ending in a backslash; created in the constructor and
    ''' removed by CleanUptempFolder.
    ''' </summary>
    Private tempReportsFolder As String
    Private CurrentDatabase As String
    Private lGetfromFTPSite As Boolean = True
    Private CurrentReportsFolder As String
    Private oProgress As frmProgressBarwithTitle
    ''' <summary>
    ''' When False, the Category grouping is cleared and the Category column is hidden at
    ''' construction and on every refresh.
    ''' </summary>
    Private ShowGroup As Boolean
    Public Sub New(ByVal CurrentDatabase As String, ByVal CurrentReportsFolder As String, ByVal TemplateZipFileName As String, ByVal lGetfromFTPSite As Boolean, ByVal ShowGroup As Boolean)
        InitializeComponent()
        Me.CurrentDatabase = CurrentDatabase
        Me.CurrentReportsFolder = CurrentReportsFolder
        Me.TemplateZipFileName = TemplateZipFileName
        Me.lGetfromFTPSite = lGetfromFTPSite
        Me.ShowGroup = ShowGroup
        ' Set before the SelectedIndexChanged handler is attached, so it does not start a refresh
        ' before the temp folder exists. Index 0 makes the refresh hide reports that are already
        ' installed.
        cboInstalledType.SelectedIndex = 0
        If Not Me.ShowGroup Then
            GridExReports.RootTable.Groups.Clear()
            GridExReports.RootTable.Columns.Item("Category").Visible = False
        End If

        ' A random name such as "abcd1234.xyz" loses its extension, giving "<temp path>abcd1234\",
        ' a new folder for this dialog.
        tempReportsFolder = Path.GetTempPath & Path.GetFileNameWithoutExtension(Path.GetRandomFileName()) & "\"
        Directory.CreateDirectory(tempReportsFolder)
        ' A failed first load is logged and the form still opens, possibly with an empty grid.
        Try
            RefreshReportsGrid()
        Catch ex As Exception
            LogError.Write(ex, "New:RefreshReportsGrid")
        End Try
        ' Handlers are attached only after the first load, so later changes trigger regrouping or
        ' a refresh.
        AddHandler chkByCategory.CheckedChanged, AddressOf chkByCategory_CheckedChanged
        AddHandler cboInstalledType.SelectedIndexChanged, AddressOf cboInstalledType_SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Deletes the folder recursively; any error is swallowed so closing the dialog never fails
    ''' here.
    ''' </summary>
    Private Sub CleanUptempFolder()
        Try
            Directory.Delete(tempReportsFolder, True)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            Dim counter As Integer = 0
            ' First pass only counts checked rows so an empty selection can be refused before
            ' anything is copied.
            For i As Integer = 0 To Me.GridExReports.RowCount - 1
                Dim row As Janus.Windows.GridEX.GridEXRow = Nothing
                row = Me.GridExReports.GetRow(i)
                If row.IsChecked Then counter += 1
            Next

            ' Returns without closing, keeping the dialog, its selection and the temp folder for
            ' another try.
            If counter = 0 Then
                MessageBox.Show("Please select at least one report to download.", "Download", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            For i As Integer = 0 To Me.GridExReports.RowCount - 1
                Dim row As Janus.Windows.GridEX.GridEXRow = Nothing
                row = Me.GridExReports.GetRow(i)
                If row.IsChecked Then
                    ' Group header rows can be checked as well, but only record rows carry a
                    ' DataRow with a Location, so others are skipped.
                    If row.RowType = Janus.Windows.GridEX.RowType.Record Then
                        ' The file name is appended directly to CurrentReportsFolder, so that
                        ' folder value must already end with a separator.
                        Dim sDestinationFile As String = CurrentReportsFolder & Computer.JustFileName(row.DataRow.row("Location"))
                        If File.Exists(sDestinationFile) Then
                            ' No is the default button; answering No skips only this report and
                            ' the loop continues.
                            If MessageBox.Show("A report named '" & Computer.JustFileName(row.DataRow.row("Location")) & "' already exists. Do you want to replace the report?", "Download", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                                File.Copy(row.DataRow.row("Location"), sDestinationFile, True)
                            End If
                        Else
                            File.Copy(row.DataRow.row("Location"), sDestinationFile, True)
                        End If
                    End If
                End If
            Next
            MessageBox.Show("Download complete.                         ", "Download", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            LogError.Write(ex, "Download:btnOK_Click")
            Me.DialogResult = Windows.Forms.DialogResult.Abort
        End Try
        ' Runs after success or failure, so the extracted files never outlive the dialog through
        ' this path.
        CleanUptempFolder()
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        CleanUptempFolder()
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Extracts the whole package again on every call, so each combo change repeats the download or
    ''' unzip into the same temp folder.
    ''' </summary>
    Private Sub RefreshReportsGrid()
        Try
            oProgress = New frmProgressBarwithTitle
            oProgress.TopMost = True
            If lGetfromFTPSite Then
                oProgress.Text = "Download from web"
                oProgress.lblTitle.Text = "Connecting to the web..."
            Else
                oProgress.Text = "Importing reports"
                oProgress.lblTitle.Text = "Opeing report package"
            End If
            ' During the connect and unzip steps there is no real progress, so the bar is parked
            ' at 2 of 10.
            oProgress.ProgressBar1.Maximum = 10
            oProgress.Visible = True
            oProgress.Show()
            oProgress.ProgressBar1.Value = 2
            oProgress.ProgressBar1.Maximum = 10
            oProgress.ProgressBar1.Refresh()
            oProgress.Refresh()
            ' Lets the progress form paint before the blocking download or extraction starts.
            Application.DoEvents()
            If lGetfromFTPSite Then
                Dim ftpClient As New FTP.FTPclient("ftp://ftp.templates.example/", "templateuser", "<ftp-password>")
                ftpClient.Download("/pub/templates/ReportX/" & TemplateZipFileName, tempReportsFolder & "\" & TemplateZipFileName, True)
                Zip.ZipUtil.UnZipFiles(tempReportsFolder & "\" & TemplateZipFileName, tempReportsFolder, String.Empty, False)
            Else
                Zip.ZipUtil.UnZipFiles(TemplateZipFileName, tempReportsFolder, String.Empty, False)
            End If


            Try
                ' Groups are cleared and rebuilt on each refresh so they match ShowGroup rather
                ' than stacking.
                GridExReports.RootTable.Groups.Clear()
                If Not ShowGroup Then
                    GridExReports.RootTable.Groups.Clear()
                    GridExReports.RootTable.Columns.Item("Category").Visible = False
                Else
                    GridExReports.RootTable.Groups.Add(New Janus.Windows.GridEX.GridEXGroup(GridExReports.RootTable.Columns.Item("Category")))
                End If
            Catch ex As Exception
                LogError.Write(ex, "GropuByColumns")
            End Try
            Try
                ' Remembers the current row so the selection can be restored after rebinding.
                Dim tempRow As Integer = GridExReports.Row
                ' Column names must match the grid's bound columns; Location holds the full temp
                ' path that btnOK copies from.
                Dim dt As New DataTable("CustomReports")
                dt.Columns.Add("Dataset", GetType(Boolean))
                dt.Columns.Add("Category", GetType(String))
                dt.Columns.Add("ReportName", GetType(String))
                dt.Columns.Add("Description", GetType(String))
                dt.Columns.Add("Author", GetType(String))
                dt.Columns.Add("HideReportRunner", GetType(String))
                dt.Columns.Add("AccessInContacts", GetType(String))
                dt.Columns.Add("AccessInCompanies", GetType(String))
                dt.Columns.Add("AccessInGroups", GetType(String))
                dt.Columns.Add("AccessInOpportunities", GetType(String))
                dt.Columns.Add("AccessInTaskList", GetType(String))
                dt.Columns.Add("AccessInCustom", GetType(String))
                dt.Columns.Add("CustomTableName", GetType(String))
                dt.Columns.Add("Security", GetType(String))
                dt.Columns.Add("Location", GetType(String))
                dt.Columns.Add("Edited", GetType(Date))
                dt.Columns.Add("Autorun", GetType(Boolean))
                Dim sExtendedPropertiesFile As String = tempReportsFolder & "\Extended Reports Properties.xml"
                Dim di As New IO.DirectoryInfo(tempReportsFolder)
                Dim aryFi As IO.FileInfo() = di.GetFiles("*.repx")
                ' The bar is rescaled so each layout read advances it one step.
                oProgress.ProgressBar1.Maximum = aryFi.Length
                Dim fi As IO.FileInfo
                For Each fi In aryFi
                    oProgress.lblTitle.Text = "Reading : " & fi.Name
                    oProgress.ProgressBar1.PerformStep()
                    oProgress.Refresh()
                    Application.DoEvents()
                    Try
                        Dim bAdd As Boolean = True
                        ' With index 0, a layout is left out when a .repx of the same base name
                        ' already exists in CurrentReportsFolder; other indexes list every layout.
                        If cboInstalledType.SelectedIndex = 0 Then
                            If File.Exists(CurrentReportsFolder & "\" & Path.GetFileNameWithoutExtension(fi.FullName) & ".repx") Then bAdd = False
                        End If
                        If bAdd Then
                            ' Each layout is loaded into a report object only to read its metadata
                            ' for the grid row.
                            Dim rpt As New Global.Gallanex.Common.Reporting.Gallanex.ReportDesigner.XtraReportACT
                            rpt.LoadLayout(fi.FullName)
                            rpt.ReportPath = fi.FullName
                            rpt.CurrentDatabase = CurrentDatabase
                            Dim row As DataRow
                            row = dt.NewRow
                            ' Dataset is True when the report names a data set, False when that
                            ' name is empty.
                            row.Item("Dataset") = IIf(rpt.ReportDataSet = String.Empty, False, True)
                            row.Item("Category") = rpt.Category
                            row.Item("ReportName") = Path.GetFileNameWithoutExtension(fi.FullName)
                            row.Item("Description") = rpt.Description
                            row.Item("Author") = rpt.Author
                            row.Item("HideReportRunner") = rpt.HideReportRunner
                            row.Item("AccessInContacts") = rpt.AccessInContacts
                            row.Item("AccessInCompanies") = rpt.AccessInCompanies
                            row.Item("AccessInGroups") = rpt.AccessInGroups
                            row.Item("AccessInOpportunities") = rpt.AccessInOpportunities
                            row.Item("AccessInTaskList") = rpt.AccessInTaskList
                            row.Item("AccessInContacts") = rpt.AccessInContacts
                            row.Item("AccessInCompanies") = rpt.AccessInCompanies
                            row.Item("AccessInGroups") = rpt.AccessInGroups
                            row.Item("AccessInOpportunities") = rpt.AccessInOpportunities
                            row.Item("AccessInTaskList") = rpt.AccessInTaskList
                            row.Item("Security") = rpt.SecurityRole.ToString
                            row.Item("Location") = fi.FullName
                            row.Item("Edited") = fi.LastWriteTime
                            row.Item("Autorun") = IIf(File.Exists("c:\me.txt"), True, False)
                            dt.Rows.Add(row)
                        End If
                    Catch ex As Exception
                        ' A layout that fails to load is logged and skipped, and the remaining
                        ' files are still read.
                        LogError.Write(ex, "Error reading report: " & fi.FullName)
                    End Try
                Next
                ' Marks all rows Unchanged before the table is bound to the grid.
                dt.AcceptChanges()
                Me.GridExReports.SetDataBinding(dt, "")

                Try
                    ' The old index may be out of range after rebinding, for example when fewer
                    ' rows remain; then row 0 is chosen only if any rows exist.
                    Me.GridExReports.Row = tempRow
                Catch ex As Exception
                    If Me.GridExReports.RowCount > 0 Then Me.GridExReports.Row = 0
                End Try

            Catch ex As Exception
                LogError.Write(ex, "RefreshReportsGrid:PopulateDataSet")
            End Try
        Catch ex As Exception
            LogError.Write(ex, "RefreshReportsGrid")
        End Try

        ' Reached even after errors because both inner and outer blocks catch, so the progress
        ' form always closes.
        oProgress.Close()

    End Sub

    ''' <summary>
    ''' Grouping by Category is rebuilt from scratch: cleared, then added back only while the box is
    ''' checked.
    ''' </summary>
    Private Sub chkByCategory_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkByCategory.CheckedChanged
        GridExReports.RootTable.Groups.Clear()
        If chkByCategory.Checked Then GridExReports.RootTable.Groups.Add(New Janus.Windows.GridEX.GridEXGroup(GridExReports.RootTable.Columns.Item("Category")))
    End Sub

    ''' <summary>
    ''' Reruns the full refresh so the installed-report filter for the new index is applied.
    ''' </summary>
    Private Sub cboInstalledType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        RefreshReportsGrid()
    End Sub

End Class
