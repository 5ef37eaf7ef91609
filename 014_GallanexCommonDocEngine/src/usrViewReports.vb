' Builds a grid of the report layout files in the logged-on workgroup's reports folder and lets
' the user run a report, open it in a designer, or refresh the list. The constructor stores the
' host objects and then calls RefreshReportsGrid. That method first works out the current security
' role from the user table. It then merges cached report details from an XML file with details
' read from any layout not yet cached, drops rows whose file is gone, rewrites the cache and binds
' the grid. Toolbar commands pass the selected row's Location and the stored role on to the run
' and design calls, and each command ends with another refresh.
Imports Act.UI
Imports Act.Framework
Imports Gallanex.Common.Views
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx.GridExFunctions
Imports Gallanex.Common.Reporting
Imports Gallanex.Common.Reporting.Gallanex.ReportDesigner
Imports Gallanex.Common.Classes
Imports System.IO


''' <summary>
''' Lists the .repx reports in the workgroup's Gallanex\ReportsX folder and caches each report's
''' details in an XML file beside them, so report layouts are only loaded when the cache lacks them.
''' </summary>
Public Class usrViewReports

#Region "Variables"

    ''' <summary>
    ''' Passed on to the run and design calls, and set by the constructor or setHostApplication.
    ''' </summary>
    Friend HostApplication As ActApplication
    ''' <summary>
    ''' Supplies login state, workgroup path, connection string and database name;
    ''' RefreshReportsGrid does nothing while this is Nothing.
    ''' </summary>
    Dim HostFramework As ActFramework

    'Runtime Column Preferences
    Dim Preferences As Gallanex.Common.Classes.Preferences_View
    Dim oDSSubEntities As DataSet

    Dim CurrentMyRecordTable As DataTable
    ''' <summary>
    ''' Set on each refresh and handed to the run and design calls; if the role lookup throws, the
    ''' value from the previous refresh stays.
    ''' </summary>
    Dim CurrentSecurityRole As Gallanex.Common.Reporting.Data.SecurityRoles
    ''' <summary>
    ''' Number of rows with STATUSNUM 0 found at the last refresh; exactly one makes the role
    ''' Administrator.
    ''' </summary>
    Dim CurrentUserCount As Integer = 0
    Dim ProductMode As GallanexEnumorators.ProductMode
    ''' <summary>
    ''' The zip under the application folder that is unpacked into the reports folder, only when the
    ''' cache file is missing and the user agrees.
    ''' </summary>
    Dim MasterZipFileName As String = Application.StartupPath() + "\Gallanex Computing\ReportsX\ReportsXMasters.ZIP"
#End Region

#Region "methods"

    Public Sub setHostApplication(ByVal HostApplication As ActApplication)
        Me.HostApplication = HostApplication
    End Sub

    Public Sub setHostFramework(ByVal HostFramework As ActFramework)
        Me.HostFramework = HostFramework
    End Sub

    Public Sub setPreferences(ByVal Preferences As Gallanex.Common.Classes.Preferences_View)
        Me.Preferences = Preferences
    End Sub

    ''' <summary>
    ''' Declared without a return type, so callers receive the preferences as Object.
    ''' </summary>
    Public Function getPreferences()
        Return Me.Preferences
    End Function


    Public Sub setoDSSubEntities(ByVal oDSSubEntities As DataSet)
        Me.oDSSubEntities = oDSSubEntities
    End Sub

#End Region

    ''' <summary>
    ''' The fields must be assigned before RefreshReportsGrid runs, since it reads HostFramework;
    ''' passing True allows the offer to install default reports when no cache file exists.
    ''' </summary>
    Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal Preferences As Gallanex.Common.Classes.Preferences_View, ByVal oDSSubEntities As DataSet, ByVal ShowToolbar As Boolean, ByVal ProductMode As GallanexEnumorators.ProductMode)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.Preferences = Preferences
        Me.oDSSubEntities = oDSSubEntities
        Me.ProductMode = ProductMode
        UiCommandBar1.Visible = ShowToolbar

        'Style the grid
        GridExSetDefaultStyle(GridExReports)
        RefreshReportsGrid(True)
    End Sub

    ''' <summary>
    ''' Replaces Preferences with one built from the Documents folder plus the workgroup path and
    ''' database, both left empty when logged off, and then sets up grouping.
    ''' </summary>
    Sub LoadPreferences()
        Try

            Dim LoginPath As String = String.Empty
            Dim CurrentDatabase As String = String.Empty
            If HostFramework.IsLoggedOn = True Then
                LoginPath = HostFramework.SupplementalFileManager.Workgroup.Path.ToString
                CurrentDatabase = HostFramework.CurrentDatabase
            End If

            Preferences = New Gallanex.Common.Classes.Preferences_View(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\\Gallanex.Views.ReportRuntime\", LoginPath, CurrentDatabase, "RuntimeReports", False, String.Empty)
            ' Only the exact string "TRUE" groups and sorts by Category; any other value hides
            ' Category and sorts by ReportName descending.
            If Preferences.GetValue("UseCategory") = "TRUE" Then
                GridExReports.RootTable.Columns("Category").Visible = True
                GridExReports.RootTable.Groups.Add(GridExReports.RootTable.Columns("Category"))
                GridExReports.RootTable.SortKeys.Add(GridExReports.RootTable.Columns("Category"))
            Else
                GridExReports.RootTable.Columns("Category").Visible = False
                GridExReports.RootTable.Groups.Clear()
                GridExReports.RootTable.SortKeys.Add(GridExReports.RootTable.Columns("ReportName"), Janus.Windows.GridEX.SortOrder.Descending)
            End If

        Catch ex As Exception
            LogError.Write(ex, "usrViewCalendarLoadPreferences:NewPreferences")
        End Try
    End Sub

    ''' <summary>
    ''' The parameter only controls whether the default-report offer can appear when the cache file
    ''' is missing.
    ''' </summary>
    Sub RefreshReportsGrid(ByVal askToInstallTemapltes As Boolean)
        If HostFramework Is Nothing Then Exit Sub
        ' When logged off, the grid is unbound so no stale list from another database stays
        ' visible.
        If HostFramework.IsLoggedOn = False Then
            GridExReports.SetDataBinding(Nothing, "")
            Exit Sub
        End If

        Dim ReportsPath As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString + "\Gallanex\ReportsX\"
        'Verify that the Database Directory path exists.
        If System.IO.Directory.Exists(ReportsPath) = False Then
            GridExReports.SetDataBinding(Nothing, "")
            Exit Sub
        End If

        Try
            'Return the current My record as a datatable
            CurrentMyRecordTable = Gallanex.Common.Reporting.Data.GetMyRecordAsDataAble(HostFramework.CurrentACTOLEDB2, HostFramework.CurrentDatabase)

            Using oConn As New OleDb.OleDbConnection(HostFramework.CurrentACTOLEDB2)
                Dim UserListDT As New DataTable
                ' Only users with STATUSNUM 0 are counted.
                Dim adaptor As New OleDb.OleDbDataAdapter("SELECT CONTACTID, LOGIN, NAME, ROLE_NAME, STATUS, STATUSNUM  FROM ""USER"" WHERE (STATUSNUM = 0)", New OleDb.OleDbConnection(HostFramework.CurrentACTOLEDB2))
                adaptor.Fill(UserListDT)
                CurrentUserCount = UserListDT.Rows.Count
            End Using

            'If there is only one user in the database set the security role to administrator. if not read the current user role
            If CurrentUserCount = 1 Then
                CurrentSecurityRole = Gallanex.Common.Reporting.Data.SecurityRoles.Administrator
            Else
                CurrentSecurityRole = Gallanex.Common.Reporting.Data.GetMyRecordRole(HostFramework.CurrentACTOLEDB2, HostFramework.CurrentDatabase)
            End If

        Catch ex As Exception
            LogError.Write(ex, "RefreshSecurityRoles")
        End Try


        Dim frm As Gallanex.Common.Utilities.frmProgressBar = Nothing
        Try
            ' Remembered so the same row can be reselected after rebinding.
            Dim previousGridRow As Int32 = GridExReports.Row
            Dim fileEntries As FileInfo()
            ' These columns are what WriteXml saves, so ReadXml loads the cache back into the same
            ' shape.
            Dim dt As New DataTable("CustomReports")
            dt.Columns.Add("Dataset", GetType(Boolean))
            dt.Columns.Add("Category", GetType(String))
            dt.Columns.Add("ReportName", GetType(String))
            dt.Columns.Add("Description", GetType(String))
            dt.Columns.Add("Author", GetType(String))
            dt.Columns.Add("HideReportRunner", GetType(String))
            dt.Columns.Add("Security", GetType(String))
            dt.Columns.Add("Location", GetType(String))

            Dim ReportXMLProperties As String = ReportsPath + "\Extended Reports Properties.xml"
            Dim generateTemplateReports As Boolean = False
            ' With a cache, rows are loaded from it and no progress bar is shown; without one,
            ' every layout is read and progress is displayed.
            If File.Exists(ReportXMLProperties) Then
                generateTemplateReports = False
                dt.ReadXml(ReportXMLProperties)
            Else
                generateTemplateReports = True
                ' Offered only when the caller allows it and the master zip exists; a failed unzip
                ' only shows a message and the refresh continues.
                If askToInstallTemapltes = True Then
                    If System.IO.File.Exists(MasterZipFileName) = True Then
                        If MessageBox.Show("Add default reports?", Me.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                            Try
                                Gallanex.Common.Utilities.Zip.ZipUtil.UnZipFiles(MasterZipFileName, ReportsPath, String.Empty, False)
                                Application.DoEvents()
                                MessageBox.Show("Default reports added into: " & ReportsPath & vbCr & vbCr & "BETA NOTE - I only have a few example reports for the beta. The final larger list of reports will be delivered with the gold release :)", Me.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Catch ex As Exception
                                MessageBox.Show("Default reports could not be added to :" & ReportsPath & vbCr & vbCr & "Please make sure you have network privileges to create files at this location.", Me.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try
                        End If
                    End If
                End If

            End If


            Dim di As New DirectoryInfo(ReportsPath)
            ' Only .repx files directly in the folder are listed, not those in subfolders.
            fileEntries = di.GetFiles("*.repx")

            frm = New Gallanex.Common.Utilities.frmProgressBar
            frm.Text = "Refreshing reports."
            If generateTemplateReports Then
                ' The bar's maximum is the file count, so it steps once per file.
                frm.ProgressBar1.Maximum = fileEntries.Length
                frm.Visible = True
                frm.Show()
                frm.Refresh()
            End If

            Dim i As Integer = 0
            Dim drExist As Boolean = False
            For Each fileName In fileEntries
                If generateTemplateReports Then frm.ProgressBar1.PerformStep()

                drExist = False
                ' Paths are compared upper-cased, so C:\W\Sales.repx cached as c:\w\sales.repx
                ' counts as the same file and its layout is not loaded again.
                For Each dr As DataRow In dt.Rows
                    If dr("Location").ToString.ToUpper = fileName.FullName.ToString.ToUpper Then
                        drExist = True
                        Exit For
                    End If
                Next

                If drExist = False Then
                    Try
                        ' Only uncached files have their layout loaded. A file that fails to load
                        ' is logged and left out, so the next refresh tries it again.
                        Dim xrRead As New XtraReportACT
                        xrRead.LoadLayout(fileName.FullName)
                        xrRead.ReportPath = fileName.FullName
                        xrRead.CurrentDatabase = ReportsPath
                        Dim drNew As DataRow = dt.NewRow
                        ' True when the report names a data set, false when that name is empty.
                        drNew("Dataset") = IIf(xrRead.ReportDataSet = String.Empty, False, True)
                        drNew("Category") = xrRead.Category
                        drNew("ReportName") = Path.GetFileNameWithoutExtension(fileName.FullName)
                        drNew("Description") = xrRead.Description
                        drNew("Author") = xrRead.Author
                        drNew("HideReportRunner") = xrRead.HideReportRunner
                        drNew("Security") = xrRead.SecurityRole.ToString
                        drNew("Location") = fileName.FullName
                        dt.Rows.Add(drNew)
                    Catch ex As Exception
                        LogError.Write(ex, "Error reading report: " & fileName.FullName)
                    End Try
                End If
            Next

            dt.AcceptChanges()

            ' Missing files are collected first and removed afterwards, because removing rows
            ' inside a For Each over dt.Rows would change the collection being enumerated.
            Dim RowsToDelete As New ArrayList
            For Each dr As DataRow In dt.Rows
                If System.IO.File.Exists(dr("Location")) = False Then
                    RowsToDelete.Add(dr)
                End If
            Next
            For i = 0 To RowsToDelete.Count - 1
                dt.Rows.Remove(RowsToDelete(i))
            Next
            dt.AcceptChanges()

            'Save the datatable as an xml
            dt.WriteXml(ReportXMLProperties)

            GridExReports.SetDataBinding(dt, "")
            'Filter value false becuase true indicates that ghe rows should NEVER be shown 

            GridExReports.RootTable.FilterCondition = New Janus.Windows.GridEX.GridEXFilterCondition(GridExReports.RootTable.Columns("HideReportRunner"), Janus.Windows.GridEX.ConditionOperator.Equal, "FALSE")

            Try
                ' Setting Row throws when the old index no longer exists, for example after
                ' reports were removed. It then falls back to the first row, but only if any rows
                ' are left.
                GridExReports.Row = previousGridRow
            Catch ex As Exception
                If GridExReports.RowCount > 0 Then
                    GridExReports.Row = 0
                End If

            End Try

            ' The progress form is created on every refresh but only shown while generating; the
            ' Finally block disposes it either way.
            If generateTemplateReports Then frm.Close()
        Catch ex As Exception
            LogError.Write(ex, "RefreshReportsGrid")
        Finally
            If frm IsNot Nothing Then frm.Dispose()
        End Try
    End Sub


    ''' <summary>
    ''' Run and Design act on the grid's current row through its Location column.
    ''' </summary>
    Private Sub UiCommandBar1_CommandClick(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles UiCommandBar1.CommandClick
        Try
            Select Case e.Command.Key
                Case mnuRun.Key
                    Cursor.Current = Cursors.WaitCursor
                    Report.RunReport(HostFramework.CurrentACTOLEDB2, HostFramework.CurrentDatabase, GridExReports.GetRow.DataRow.row("Location"), CurrentSecurityRole, ProductMode, HostApplication)
                Case mnuDesign.Key
                    ' Design is skipped silently when the designer executable is absent from the
                    ' Plugins folder.
                    If File.Exists(Application.StartupPath & "\Plugins\Gallanex.UI.ReportDesigner.exe") Then
                        ' The designer starts on the selected report, as the ProcessStart run mode starts it.
                        Reports.Run(HostFramework, HostApplication, CurrentSecurityRole, Reports.RunMode.ProcessStart, GridExReports.GetRow.DataRow.row("Location"), Nothing, Nothing, 0, Gallanex.Common.Classes.ACTData.ACTTableName.NAN, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False)
                    End If
                Case mnuRefresh.Key
                    RefreshReportsGrid(False)
            End Select

            ' Runs after every command, with the install offer turned off, so the Refresh command
            ' rebuilds the grid twice.
            RefreshReportsGrid(False)
        Catch ex As Exception
            LogError.Write(ex, "UiCommandBar1_CommandClick")
        End Try

    End Sub

    Private Sub GridExReports_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridExReports.SelectionChanged
        SetMenuConditions()
    End Sub

    ''' <summary>
    ''' Nothing here sets mnuDesign visible again, so once hidden it stays hidden for the control's
    ''' life. Run and Design are enabled only while a row is selected.
    ''' </summary>
    Private Sub SetMenuConditions()
        If File.Exists(Application.StartupPath & "\Plugins\Gallanex.UI.ReportDesigner.exe") = False Then
            Me.mnuDesign.Visible = Janus.Windows.UI.InheritableBoolean.False
        End If

        If GridExReports.SelectedItems.Count = 0 Then
            mnuRun.Enabled = Janus.Windows.UI.InheritableBoolean.False
            mnuDesign.Enabled = Janus.Windows.UI.InheritableBoolean.False
        Else
            mnuRun.Enabled = Janus.Windows.UI.InheritableBoolean.True
            mnuDesign.Enabled = Janus.Windows.UI.InheritableBoolean.True
        End If
    End Sub

    ''' <summary>
    ''' While the left button is held, the current row follows the pointer. RowPositionFromPoint
    ''' gives -1 when the pointer is not over a row, and the row is only reassigned when it differs.
    ''' </summary>
    Private Sub GridEX1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridExReports.MouseMove
        Try
            If e.Button = Windows.Forms.MouseButtons.Left Then
                Dim rowIndex As Integer = GridExReports.RowPositionFromPoint(e.X, e.Y)
                If rowIndex > -1 Then
                    If rowIndex <> GridExReports.Row Then
                        GridExReports.Row = rowIndex
                    End If
                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "GridEX1_MouseMove")
        End Try
    End Sub

End Class
