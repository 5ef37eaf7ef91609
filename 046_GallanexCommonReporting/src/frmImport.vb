' A dialog that lists the report layouts (.repx) found in a template zip package and copies the
' ones the user checks into the current reports folder. The package comes either from an FTP site
' or from a local zip file, and it is unpacked into a temporary folder that belongs only to this
' form. The constructor stores the settings and creates that folder, then calls
' RefreshReportsGrid. That method loads each layout into XtraReportACT, reads its properties into
' a DataTable and binds the table to the grid. The OK and Cancel buttons both delete the temporary
' folder and then close the form.
Imports ActiveQueryBuilder
Imports ActiveQueryBuilder.Core
Imports DevExpress.XtraPrinting
Imports ActiveQueryBuilder.View
Imports System.Data.OleDb
Imports Janus.Windows.GridEX
Imports DevExpress.XtraReports.UserDesigner
Imports DevExpress.XtraReports.Data
Imports System.IO
Imports Gallanex.Common.Utilities.Zip
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Reporting.Gallanex.ReportDesigner
Public Class frmImport
    Private TemplateZipFileName As String
    Private tempReportsFolder As String
    Private CurrentDatabase As String
    Private lGetfromFTPSite As Boolean = True
    Private CurrentReportsFolder As String
    Private oProgress As Utilities.frmProgressBarwithTitle
    Private ShowGroup As Boolean
    Public Sub New(ByVal CurrentDatabase As String, ByVal CurrentReportsFolder As String, ByVal TemplateZipFileName As String, ByVal lGetfromFTPSite As Boolean, ByVal ShowGroup As Boolean)

        ' This call is required by the designer.
        InitializeComponent()
        Me.CurrentDatabase = CurrentDatabase
        Me.CurrentReportsFolder = CurrentReportsFolder
        Me.TemplateZipFileName = TemplateZipFileName
        Me.lGetfromFTPSite = lGetfromFTPSite
        Me.ShowGroup = ShowGroup
        ' The index is set before the SelectedIndexChanged handler is attached further down, so it
        ' does not start an extra refresh; the first listing therefore uses index 0.
        cboInstalledType.SelectedIndex = 0
        If Not ShowGroup Then
            GridExReports.RootTable.Groups.Clear()
            GridExReports.RootTable.Columns("Category").Visible = False
        End If
        ' Each form instance gets its own random folder under the system temp path, and the random
        ' extension is dropped. For example, "k3j2h1x0.q9z" becomes "...\Temp\k3j2h1x0\".
        Me.tempReportsFolder = IO.Path.GetTempPath & IO.Path.GetFileNameWithoutExtension(IO.Path.GetRandomFileName) & "\"
        IO.Directory.CreateDirectory(Me.tempReportsFolder)
        ' A failed load is only logged, so the dialog still opens with an empty or partial grid.
        Try
            Me.RefreshReportsGrid()
        Catch ex As Exception
            LogError.Write(ex, "New:RefreshReportsGrid")
        End Try
        AddHandler chkByCategory.CheckedChanged, AddressOf Me.chkByCategory_CheckedChanged
        AddHandler cboInstalledType.SelectedIndexChanged, AddressOf Me.cboInstalledType_SelectedIndexChanged
    End Sub
    ''' <summary>
    ''' Deletes the folder recursively, including the downloaded zip and the extracted layouts; any
    ''' failure is ignored so that closing the form always proceeds.
    ''' </summary>
    Private Sub CleanUptempFolder()
        Try
            IO.Directory.Delete(Me.tempReportsFolder, True)
        Catch ex As Exception

        End Try
    End Sub
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            ' The first pass only counts the checked rows, so an empty selection is rejected
            ' before any file is copied.
            Dim NumberofReportsSelected As Integer = 0
            For I As Integer = 0 To GridExReports.RowCount - 1
                Dim row As Janus.Windows.GridEX.GridEXRow = Nothing
                row = GridExReports.GetRow(I)
                If row.IsChecked Then
                    NumberofReportsSelected += 1
                End If
            Next
            If NumberofReportsSelected = 0 Then
                MessageBox.Show("Please select at least one report to download.", "Download", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            For I As Integer = 0 To GridExReports.RowCount - 1
                Dim row As Janus.Windows.GridEX.GridEXRow = Nothing
                row = GridExReports.GetRow(I)
                ' The RowType check skips group header rows, which are present when the grid is
                ' grouped by Category.
                If row.IsChecked AndAlso row.RowType = Janus.Windows.GridEX.RowType.Record Then

                    ' "Location" holds the full path of the extracted file in the temporary
                    ' folder, and the target keeps the same file name.
                    Dim ToLocation As String = Me.CurrentReportsFolder & Computer.JustFileName(row.DataRow.row("Location"))
                    If IO.File.Exists(ToLocation) Then
                        Dim msg As String = "A report named '" & Computer.JustFileName(row.DataRow.row("Location")) & "' already exists. Do you want to overright?"
                        ' The default button is No, so pressing Enter leaves the existing report
                        ' untouched.
                        If MessageBox.Show(msg, "Download", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                            IO.File.Copy(row.DataRow.row("Location"), ToLocation, True)
                        End If
                    Else
                        IO.File.Copy(row.DataRow.row("Location"), ToLocation, True)
                    End If
                End If
            Next
            MessageBox.Show("Download complete.                         ", "Download", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            LogError.Write(ex, "Download:btnOK_Click")
            Me.DialogResult = Windows.Forms.DialogResult.Abort
        End Try
        CleanUptempFolder()
        Me.Close()
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        CleanUptempFolder()
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    ''' <summary>
    ''' Fetches or opens the package, unzips it, and rebuilds the grid's data from every .repx file.
    ''' It is called from the constructor and again each time the installed-type filter changes.
    ''' </summary>
    Private Sub RefreshReportsGrid()
        Try
            Me.oProgress = New Utilities.frmProgressBarwithTitle
            oProgress.TopMost = True
            If Me.lGetfromFTPSite Then
                oProgress.Text = "Download from web"
                oProgress.lblTitle.Text = "Connecting to the web..."
            Else
                oProgress.Text = "Importing reports"
                oProgress.lblTitle.Text = "Opeing report package"
            End If
            ' Before the file count is known the bar shows 2 of 10; once the files are listed, the
            ' maximum is reset to the number of files.
            oProgress.ProgressBar1.Maximum = 10
            oProgress.Visible = True
            oProgress.Show()
            oProgress.ProgressBar1.Value = 2
            oProgress.ProgressBar1.Maximum = 10
            oProgress.ProgressBar1.Refresh()
            oProgress.Refresh()
            ' The work runs on the UI thread, so DoEvents lets the progress window repaint between
            ' steps.
            Application.DoEvents()
            If Me.lGetfromFTPSite Then
                Dim client As New Global.Gallanex.Common.Utilities.FTP.FTPclient("ftp://ftp.vendor.example/", "<FTP_USER>", "<FTP_PASSWORD>")
                ' The zip is saved into the temporary folder and extracted into the same folder,
                ' so the layouts sit beside it there.
                client.Download("/pub/templates/ReportX/" & Me.TemplateZipFileName, Me.tempReportsFolder & "\" & Me.TemplateZipFileName, True)
                ZipUtil.UnZipFiles(Me.tempReportsFolder & "\" & Me.TemplateZipFileName, Me.tempReportsFolder, String.Empty, False)
            Else
                ' In local mode TemplateZipFileName is already the path of the zip, and it is
                ' extracted directly.
                ZipUtil.UnZipFiles(Me.TemplateZipFileName, Me.tempReportsFolder, String.Empty, False)
            End If
            Try
                ' The groups are cleared first so that repeated refreshes do not stack duplicate
                ' Category groups.
                GridExReports.RootTable.Groups.Clear()
                If Not ShowGroup Then
                    GridExReports.RootTable.Groups.Clear()
                    GridExReports.RootTable.Columns("Category").Visible = False
                Else
                    GridExReports.RootTable.Groups.Add(New Janus.Windows.GridEX.GridEXGroup(GridExReports.RootTable.Columns("Category")))
                End If
            Catch ex As Exception
                LogError.Write(ex, "GropuByColumns")
            End Try
            Try
                ' Remembers the selected row so that it can be restored after the grid is rebound
                ' to the new table.
                Dim CurrentRow As Integer = GridExReports.Row

                Dim dt As New DataTable("CustomReports")
                dt.Columns.Add("Dataset", GetType(Boolean))
                dt.Columns.Add("Category", GetType(String))
                dt.Columns.Add("ReportName", GetType(String))
                dt.Columns.Add("Description", GetType(String))
                dt.Columns.Add("Author", GetType(String))
                dt.Columns.Add("HideReportRunner", GetType(String))
                dt.Columns.Add("Security", GetType(String))
                dt.Columns.Add("Location", GetType(String))

                Dim arpt As String = Me.tempReportsFolder & "\Extended Reports Properties.xml"
                Dim xx As New DirectoryInfo(Me.tempReportsFolder)
                ' Only .repx files at the top level of the temporary folder are listed.
                Dim diffiles() As FileInfo = xx.GetFiles("*.repx")
                oProgress.ProgressBar1.Maximum = diffiles.Length
                For Each fi As FileInfo In diffiles
                    oProgress.lblTitle.Text = "Reading : " & fi.Name
                    oProgress.ProgressBar1.PerformStep()
                    oProgress.Refresh()
                    Application.DoEvents()
                    Try
                        Dim IncludeReport As Boolean = True
                        ' With index 0, a layout whose base name already exists in the reports
                        ' folder is hidden. For example, if Sales.repx is already installed, it is
                        ' not offered. Any other index lists every layout.
                        If Me.cboInstalledType.SelectedIndex = 0 Then
                            If IO.File.Exists(Me.CurrentReportsFolder & "\" & IO.Path.GetFileNameWithoutExtension(fi.FullName) & ".repx") Then
                                IncludeReport = False
                            End If
                        End If
                        If IncludeReport Then
                            Dim rpt As New XtraReportACT
                            rpt.LoadLayout(fi.FullName)
                            rpt.ReportPath = fi.FullName
                            rpt.CurrentDatabase = Me.CurrentDatabase
                            Dim newRow As DataRow = dt.NewRow
                            ' The Dataset column is True when the layout names a report data set,
                            ' and False when that name is empty.
                            newRow("Dataset") = IIf(rpt.ReportDataSet = String.Empty, False, True)
                            newRow("Category") = rpt.Category
                            newRow("ReportName") = IO.Path.GetFileNameWithoutExtension(fi.FullName)
                            newRow("Description") = rpt.Description
                            newRow("Author") = rpt.Author
                            newRow("HideReportRunner") = rpt.HideReportRunner
                            newRow("Security") = rpt.SecurityRole.ToString
                            ' btnOK_Click later uses this path as the copy source.
                            newRow("Location") = fi.FullName
                            dt.Rows.Add(newRow)
                        End If
                    Catch ex As Exception
                        LogError.Write(ex, "Error reading report: " & fi.FullName)
                    End Try
                Next
                dt.AcceptChanges()
                Me.GridExReports.SetDataBinding(dt, "")
                Try
                    ' If the old row index no longer exists after the refresh, the selection falls
                    ' back to the first row, provided there is one.
                    Me.GridExReports.Row = CurrentRow
                Catch ex As Exception
                    If GridExReports.RowCount > 0 Then
                        GridExReports.Row = 0
                    End If
                End Try
            Catch ex As Exception
                LogError.Write(ex, "RefreshReportsGrid:PopulateDataSet")
            End Try
        Catch ex As Exception
            LogError.Write(ex, "RefreshReportsGrid")
        Finally
            ' The progress window is closed even when downloading or unzipping fails.
            If oProgress IsNot Nothing Then
                oProgress.Close()
            End If
        End Try
    End Sub
    Private Sub chkByCategory_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkByCategory.CheckedChanged
        ' Lets the user switch Category grouping on or off, regardless of the ShowGroup setting
        ' passed to the constructor.
        GridExReports.RootTable.Groups.Clear()
        If Me.chkByCategory.Checked Then
            GridExReports.RootTable.Groups.Add(New Janus.Windows.GridEX.GridEXGroup(GridExReports.RootTable.Columns("Category")))
        End If
    End Sub
    Private Sub cboInstalledType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Runs the whole refresh again, so in FTP mode the package is downloaded and extracted
        ' again.
        Me.RefreshReportsGrid()
    End Sub
End Class
