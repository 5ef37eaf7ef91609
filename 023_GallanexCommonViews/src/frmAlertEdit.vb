' Lists saved alert or report definitions from an XML properties file in the report folder, shows
' the ones in a single category in a grid, and lets the user act on the selected one. The
' constructor sets the category text from the automation type and then loads the grid through
' AlertGetReportTable, which also repairs lost file locations. New, Edit and Save As close the
' form with distinct DialogResult values (Yes, Retry, Abort) and leave any chosen paths in the
' Friend fields for the caller to read. Scheduled task names are built the same way for delete,
' run-now, row formatting and the condition view: category text, database name, a space, then the
' file name without extension.
Imports System.ComponentModel
Imports Gallanex.Common.Classes
Imports Microsoft.Win32.TaskScheduler

Public Class frmAlertEdit
    Private HostFramework As Act.Framework.ActFramework
    ''' <summary>
    ''' Shared by row formatting so each grid row does not open its own connection; delete and
    ''' run-now create and dispose their own TaskService instead.
    ''' </summary>
    Private TaskService As New TaskService
    Private ReportPath As String
    Private dtReports As DataTable
    ''' <summary>
    ''' ReminderToEdit, ReminderOriginal and ReminderToDuplicate are filled just before the form
    ''' closes, so the caller reads them after checking DialogResult.
    ''' </summary>
    Friend ReminderToEdit As String = ""
    Friend ReminderOriginal As String = ""
    Friend ReminderToDuplicate As String = ""
    Private CurrentDatabase As String = ""
    Private AutomationType As Utilities.GallanexEnumorators.AutomationType = Utilities.GallanexEnumorators.AutomationType.Alert
    ''' <summary>
    ''' Keeps its trailing space because it is matched exactly against the Category column and also
    ''' forms the start of task names, for example "ACT Alert " &amp; "Sales" &amp; " " &amp;
    ''' "Overdue" gives "ACT Alert Sales Overdue".
    ''' </summary>
    Private AutomationName As String = ""

#Region "Constructors"
    Sub New(ByVal HostFramework As Act.Framework.ActFramework, ByVal reportPath As String, ByVal currentDatabase As String, ByVal automationType As Utilities.GallanexEnumorators.AutomationType)
        InitializeComponent()
        Me.HostFramework = HostFramework
        Me.ReportPath = reportPath
        Me.CurrentDatabase = currentDatabase
        Me.AutomationType = automationType
        GridEx.GridExFunctions.GridExSetDefaultStyleFilters(Me.GridEx_Alerts)
        Me.GridEx_Alerts.RootTable.GridLines = Janus.Windows.GridEX.GridLines.Both
        Me.GridEx_Alerts.RootTable.GridLineColor = Color.DarkOrange

        ' The Report type hides run-now, condition and log buttons; any type other than Alert or
        ' Report falls back to the Alert category.
        If Me.AutomationType = Utilities.GallanexEnumorators.AutomationType.Alert Then
            Me.AutomationName = "ACT Alert "
        ElseIf Me.AutomationType = Utilities.GallanexEnumorators.AutomationType.Report Then
            Me.AutomationName = "Run Report "
            Me.UiBtnAutoRunNow.Visible = False
            Me.UiBtnViewCondition.Visible = False
            Me.uiBtnViewLog.Visible = False
            Me.Text = "Reports"
        Else
            Me.AutomationName = "ACT Alert "
        End If

        ' Runs after AutomationName is set, because the grid filter depends on it.
        LoadReportGrid()
    End Sub
#End Region
#Region "Methods"
    ''' <summary>
    ''' The schema is built before reading so columns get these types; when the file is missing, an
    ''' empty table with this schema is written, which creates the file. On any exception the error
    ''' is logged and the function returns Nothing.
    ''' </summary>
    Private Function AlertGetReportTable() As DataTable
        Try
            Dim dtReportsXml As New DataTable("CustomReports")
            dtReportsXml.Columns.Add("Dataset", GetType(Boolean))
            dtReportsXml.Columns.Add("Category", GetType(String))
            dtReportsXml.Columns.Add("ReportName", GetType(String))
            dtReportsXml.Columns.Add("Description", GetType(String))
            dtReportsXml.Columns.Add("Author", GetType(String))
            dtReportsXml.Columns.Add("HideReportRunner", GetType(String))
            dtReportsXml.Columns.Add("AccessInContacts", GetType(String))
            dtReportsXml.Columns.Add("AccessInCompanies", GetType(String))
            dtReportsXml.Columns.Add("AccessInGroups", GetType(String))
            dtReportsXml.Columns.Add("AccessInOpportunities", GetType(String))
            dtReportsXml.Columns.Add("AccessInTaskList", GetType(String))
            dtReportsXml.Columns.Add("AccessInCustom", GetType(String))
            dtReportsXml.Columns.Add("CustomTableName", GetType(String))
            dtReportsXml.Columns.Add("Security", GetType(String))
            dtReportsXml.Columns.Add("Location", GetType(String))
            dtReportsXml.Columns.Add("Edited", GetType(String))
            dtReportsXml.Columns.Add("Autorun", GetType(Boolean))
            dtReportsXml.Columns.Add("Language", GetType(String))
            dtReportsXml.Columns.Add("Table", GetType(String))
            If System.IO.File.Exists(Me.ReportPath & "\Extended Reports Properties.xml") Then
                dtReportsXml.ReadXml(Me.ReportPath & "\Extended Reports Properties.xml")
            Else
                dtReportsXml.WriteXml(Me.ReportPath & "\Extended Reports Properties.xml")
            End If
            'If the xml file is lost or renamed or someone reinstalls - the repx path won't be found. This attempts to find the correct path
            For Each row As DataRow In dtReportsXml.Rows
                If Not System.IO.File.Exists(CStr(row("Location"))) Then
                    ' Rebuilds the path from the workgroup folder, for example ReportName
                    ' "Overdue" gives "<workgroup>\Gallanex\ReportsX\Overdue.repx". The file is
                    ' saved again after each row it repairs.
                    Dim path1 As String = Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\ReportsX\" + row("ReportName") + ".repx"
                    If System.IO.File.Exists(path1) Then
                        row("Location") = path1
                        dtReportsXml.WriteXml(Me.ReportPath & "\Extended Reports Properties.xml")
                    End If
                End If
            Next
            Return dtReportsXml
        Catch pEx As Exception
            Gallanex.Common.Utilities.LogError.Write(pEx, "AlertGetReportTable")
        End Try
    End Function


    ''' <summary>
    ''' ToTable copies only the filtered, sorted rows, so dtReports holds just this category and not
    ''' the whole file; that is why delete re-reads the full file before saving.
    ''' </summary>
    Private Sub LoadReportGrid()
        Try
            Me.dtReports = Me.AlertGetReportTable()
            Dim daTempDataView As DataView = Me.dtReports.DefaultView
            daTempDataView.Sort = "ReportName ASC"
            ' For alerts the filter becomes "Category = 'ACT Alert '", so a category stored
            ' without the trailing space would not appear.
            daTempDataView.RowFilter = "Category = '" & Me.AutomationName & "'"
            Me.dtReports = daTempDataView.ToTable
            Me.GridEx_Alerts.DataSource = Me.dtReports
        Catch pEx As Exception
            Gallanex.Common.Utilities.LogError.Write(pEx, "LoadReportGrid")
        End Try

    End Sub

    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        Try
            ' Yes tells the caller to create a new definition; no path is set.
            DialogResult = Windows.Forms.DialogResult.Yes
            Me.Close()
        Catch pEx As Exception
            Gallanex.Common.Utilities.LogError.Write(pEx, "btnNew_Click")
        End Try
    End Sub

    ''' <summary>
    ''' The form closes only when the name dialog returns OK. ReminderOriginal then holds the source
    ''' path, and ReminderToDuplicate holds the typed name with ".repx" appended.
    ''' </summary>
    Private Sub bntSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bntSaveAs.Click
        Try
            Me.ReminderOriginal = Me.GridEx_Alerts.GetRow.DataRow.row("Location")

            Dim frms As New frmAlertName(Gallanex.Common.Utilities.Computer.JustFileNameNoExt(Me.ReminderOriginal), Me.ReminderOriginal)
            If frms.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Me.ReminderToDuplicate = frms.txtAlertName.Text & ".repx"
                DialogResult = Windows.Forms.DialogResult.Abort
                Me.Close()
            End If
        Catch pEx As Exception
            Gallanex.Common.Utilities.LogError.Write(pEx, "brnEdit_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Retry tells the caller to open the path in ReminderToEdit.
    ''' </summary>
    Private Sub brnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles brnEdit.Click
        Try
            Me.ReminderToEdit = Me.GridEx_Alerts.GetRow.DataRow.row("Location")
            DialogResult = Windows.Forms.DialogResult.Retry
            Me.Close()
        Catch pEx As Exception
            Gallanex.Common.Utilities.LogError.Write(pEx, "brnEdit_Click")
        End Try
    End Sub

    Private Sub uiBtnViewLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnViewLog.Click
        Try
            ' The log sits beside the definition with the same base name, for example
            ' "C:\R\Overdue.repx" gives "C:\R\Overdue.logfile". Process.Start opens it with the
            ' program associated with that extension.
            Dim logFilePath As String = Gallanex.Common.Utilities.Computer.JustPath(Me.GridEx_Alerts.GetRow.DataRow.row("Location")) & "\" & Gallanex.Common.Utilities.Computer.JustFileNameNoExt(Me.GridEx_Alerts.GetRow.DataRow.row("Location")) & ".logfile"
            If System.IO.File.Exists(logFilePath) Then
                Process.Start(logFilePath)
            Else
                MessageBox.Show("A log file has not been created for this alert. Log files are created when the alert runs on its scheduled time.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch pEx As Exception
            Gallanex.Common.Utilities.LogError.Write(pEx, "bntDelete_Click")
        End Try
    End Sub

    ''' <summary>
    ''' After confirmation, deletion removes the .repx file, its ".Auto" companion, the grid row,
    ''' the scheduled task and the entry in the XML file, then reloads the grid.
    ''' </summary>
    Private Sub bntDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bntDelete.Click
        Try
            Dim reminderToE As String = Me.GridEx_Alerts.GetRow.DataRow.row("Location")
            Dim outputDirectory As String = Gallanex.Common.Utilities.Computer.JustPath(Me.GridEx_Alerts.GetRow.DataRow.row("Location")) & "\" & Gallanex.Common.Utilities.Computer.JustFileNameNoExt(Me.GridEx_Alerts.GetRow.DataRow.row("Location")) & ".Auto"
            If MessageBox.Show("Are you sure you want to delete '" & Me.GridEx_Alerts.GetRow.DataRow.row("Reportname").ToString.Trim & "'?", "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                If (System.IO.File.Exists(reminderToE)) Then
                    System.IO.File.Delete(reminderToE)
                End If
                If (System.IO.File.Exists(outputDirectory)) Then
                    System.IO.File.Delete(outputDirectory)
                End If
                ' delete xml
                For Each row As System.Data.DataRow In Me.dtReports.Rows
                    If row("Location").ToUpper = reminderToE.ToUpper Then
                        Dim ok As String = ""
                        row.Delete()
                        Exit For
                    End If
                Next
                ' Delete Task
                Dim TaskName As String = AutomationName & Me.CurrentDatabase & " " & Gallanex.Common.Utilities.Computer.JustFileNameNoExt(reminderToE)
                Dim ts As TaskService = New TaskService()
                ' Task lookup or delete failures are swallowed, so the XML cleanup below still
                ' runs.
                Try
                    Dim task As Microsoft.Win32.TaskScheduler.Task = ts.FindTask(TaskName, True)

                    If Not task Is Nothing Then
                        ts.RootFolder.DeleteTask(TaskName)
                    End If
                Catch ex As Exception
                End Try
                ts.Dispose()
                ' Clone copies only the schema. Reading the full file into it keeps rows of other
                ' categories when the file is rewritten, and only the first row that matches both
                ' category and location is removed.
                Dim dtAll As DataTable = Me.dtReports.Clone()
                dtAll.ReadXml(Me.ReportPath & "\Extended Reports Properties.xml")
                For Each allRow As System.Data.DataRow In dtAll.Rows
                    If allRow("Category").ToString = Me.AutomationName AndAlso allRow("Location").ToString.ToUpper = reminderToE.ToUpper Then
                        allRow.Delete()
                        Exit For
                    End If
                Next
                dtAll.WriteXml(Me.ReportPath & "\Extended Reports Properties.xml")
                ' Rebuilds dtReports and the grid from the rewritten file.
                Me.LoadReportGrid()
            End If
        Catch pEx As Exception
            Gallanex.Common.Utilities.LogError.Write(pEx, "bntDelete_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Edit, Delete and View Log are enabled only while a row is selected. Other buttons are not
    ''' toggled here.
    ''' </summary>
    Private Sub GridExReports_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEx_Alerts.SelectionChanged
        Try
            Me.brnEdit.Enabled = Me.GridEx_Alerts.SelectedItems.Count > 0
            Me.bntDelete.Enabled = Me.GridEx_Alerts.SelectedItems.Count > 0
            Me.uiBtnViewLog.Enabled = Me.GridEx_Alerts.SelectedItems.Count > 0
        Catch pEx As Exception
            Gallanex.Common.Utilities.LogError.Write(pEx, "GridExReports_SelectionChanged")
        End Try
    End Sub

    Private Sub UiBtnAutoRunNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnAutoRunNow.Click
        Try
            Dim fullPath As String = Me.GridEx_Alerts.GetRow.DataRow.row("Location")
            Dim row As DataRowView = CType(Me.GridEx_Alerts.GetRow(Me.GridEx_Alerts.Row).DataRow, DataRowView)
            ' task.Run only asks Task Scheduler to start the task, so the form does not wait for
            ' it to finish. A missing task is reported to the user instead.
            If MessageBox.Show("Run the alert named '" & Gallanex.Common.Utilities.Computer.JustFileNameNoExt(fullPath) & "' now ?" & vbCr & vbCr & "NOTE - It runs in the background and can take a few minutes to update inside Act.", "Notification", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                Dim TaskName As String = Me.AutomationName & Me.CurrentDatabase & " " & Gallanex.Common.Utilities.Computer.JustFileNameNoExt(fullPath)
                Dim ts As TaskService = New TaskService()
                Try
                    Dim task As Microsoft.Win32.TaskScheduler.Task = ts.FindTask(TaskName, True)
                    If Not task Is Nothing Then
                        task.Run()
                    Else
                        MessageBox.Show("Could not find/run " & TaskName & "." & vbCr & vbCr & " Please edit the alert schedule.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                Catch ex As Exception
                End Try
                ts.Dispose()
            End If
        Catch pEx As Exception
            Gallanex.Common.Utilities.LogError.Write(pEx, "UiBtnAutoRunNow_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Fills the schedule, last-run and next-run cells of each row from the matching scheduled
    ''' task; rows with no task keep their cells unchanged.
    ''' </summary>
    Private Sub GridEX_Notifications_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEx_Alerts.FormattingRow
        Try
            Dim TaskName As String = Me.AutomationName & Me.CurrentDatabase & " " & Gallanex.Common.Utilities.Computer.JustFileNameNoExt(CStr(e.Row.DataRow.Item("Location")))
            Try
                ' Any lookup or formatting error is swallowed so one bad row does not stop the
                ' rest of the grid from drawing.
                Dim task As Microsoft.Win32.TaskScheduler.Task = Me.TaskService.FindTask(TaskName, True)
                If Not task Is Nothing Then
                    ' Only the first trigger is shown, as its ToString text.
                    e.Row.Cells("Active_Schedule").Text = task.Definition.Triggers.Item(0).ToString
                    ' The last-run cell stays empty when LastRunTime equals the fixed value
                    ' compared here. Both dates use the short day name, a comma, the month
                    ' abbreviation, a two-digit day and a four-digit year.
                    If task.LastRunTime <> #11/30/1999# Then
                        e.Row.Cells("Active_LastRun").Text = task.LastRunTime.ToString("ddd") & ", " & task.LastRunTime.ToString("MMM dd, yyyy")
                    End If
                    e.Row.Cells("Active_NextRun").Text = task.NextRunTime.ToString("ddd") & ", " & task.NextRunTime.ToString("MMM dd, yyyy")
                End If
            Catch ex As Exception
            End Try
        Catch pEx As Exception
            Gallanex.Common.Utilities.LogError.Write(pEx, "GridEX_Notifications_FormattingRow")
        End Try
        ' Runs after every row, whether or not an error occurred.
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Shows the task name that the other actions would look for, together with the Description
    ''' column, which this form labels as the filter.
    ''' </summary>
    Private Sub UiBtnViewCondition_Click(ByVal sender As Object, ByVal e As EventArgs) Handles UiBtnViewCondition.Click
        Try
            Dim TaskName As String = Me.AutomationName & Me.CurrentDatabase & " " & Gallanex.Common.Utilities.Computer.JustFileNameNoExt(Me.GridEx_Alerts.GetRow.DataRow.row("Location"))
            Dim message As String = "TASKNAME:" & vbCr & TaskName & vbCr & vbCr & "FILTER:" & vbCr & Me.GridEx_Alerts.GetRow.DataRow.row("Description")
            MessageBox.Show(message, "Impact", MessageBoxButtons.OK)
        Catch pEx As Exception
            Gallanex.Common.Utilities.LogError.Write(pEx, "UiBtnViewCondition_Click")
        End Try
    End Sub
#End Region

End Class
