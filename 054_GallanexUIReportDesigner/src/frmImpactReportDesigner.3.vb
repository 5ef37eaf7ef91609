' Logs the user on to a .pad database, lists report layout files in a grouped grid, opens each
' file in its own designer window and edits the stored attributes of a listed report. A successful
' logon fills the Current fields (connection string, database, reports folder, user name, user
' count, security role). Opening a report and editing its attributes both read those fields, so
' the logon has to run first. Open designer windows are kept in aryfrmReportDesigner, which is
' searched so a file is not opened twice and is pruned as each window is disposed. Grid grouping
' and the expanded state of each group are written to a layout file and to per-database preference
' keys, and are read back when the grid loads.
Imports DevExpress.XtraReports.UserDesigner
Imports DevExpress.XtraReports.Extensions
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraReports
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Reporting.Data
Imports System.IO

Partial Public Class frmImpactReportDesigner

    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

#Region "Form Variables"

    ''' <summary>
    ''' Passed unchanged to every designer window that OpenRepxFile creates.
    ''' </summary>
    Dim ProductMode As GallanexEnumorators.ProductMode

    ''' <summary>
    ''' Preference store that holds the last user, password and pad file, the UseCategory flag, the
    ''' per-database group expanded flags and AppDataFolder.
    ''' </summary>
    Private PreferencesStandAlone As Gallanex.Common.Reporting.Preferences_StandAlone

    ' Impact report Designer
    Dim CurrentPadFile As String
    ''' <summary>
    ''' Besides naming the database for each opened report, it prefixes the group-state preference
    ''' keys, so each database keeps its own expanded groups.
    ''' </summary>
    Dim CurrentDatabase As String
    Dim CurrentConnectionString As String
    Dim CurrentReportsFolder As String
    Dim CurrentUserName As String
    ''' <summary>
    ''' Number of users whose STATUSNUM is 0. A count of exactly 1 makes the current user
    ''' Administrator.
    ''' </summary>
    Dim CurrentUserCount As Integer
    Dim CurrentMyRecordTable As DataTable
    ''' <summary>
    ''' Compared with each report's SecurityRole in OpenRepxFile. A report that needs a higher role
    ''' value is refused. It is also passed to the attributes dialog.
    ''' </summary>
    Dim CurrentSecurityRole As Gallanex.Common.Reporting.Data.SecurityRoles

    ''' <summary>
    ''' Designer windows currently open. OpenRepxFile adds each one and ribbonForm_Disposed removes
    ''' it, so IsRepxFileOpen and the close methods see only live windows.
    ''' </summary>
    Dim aryfrmReportDesigner As New ArrayList

    Private SessionType As GallanexEnumorators.SessionType
    Private MessageBoxTitle As String = "Impact Report Designer"
    Private skinGalleryHelper As Gallanex.Common.Reporting.Ribbon.SkinGalleryHelper
    ' The splash window shown while the form is built, and again as the About window.
    Private frmsplash As New SplashScreen1
    ' The default report templates, offered on the first opening of a database; the download takes the same file from the template site.
    Private MasterZipFileName As String = Application.StartupPath() + "\Gallanex Computing\ReportsX\ReportsXMasters.ZIP"
    Private DownloadZipFileName As String = "ReportsXMasters.ZIP"
    ' True until the first grid load after a logon applies the stored group expand flags.
    Private FirstLoadingLayout As Boolean = True

#End Region

#Region "TRIAL SUPPORT"

    ''' <summary>
    ''' Builds the marker folder as LocalApplicationData, then a fixed subfolder, then the assembly
    ''' name, ending with a backslash. On any exception it logs and returns an empty string, so
    ''' callers must allow for that.
    ''' </summary>
    Friend Function GetRegTrialMarkerNameAndPath() As String
        Try
            Dim RegTrialMarkerNameAndPath As String = String.Empty
            RegTrialMarkerNameAndPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData) & "\Gallanex Impact V4\\" & My.Application.Info.AssemblyName & "\"
            Return RegTrialMarkerNameAndPath
        Catch ex As Exception
            LogError.Write(ex, "GetRegTrialMarkerNameAndPath")
        End Try
        Return String.Empty
    End Function

#End Region

#Region " LOGIN "

    ' ACT! MODE ONLY
    Private Function ACTLogin(ByVal LastPadFile As String, ByVal Lastusr As String) As Boolean
        ' Returns True only when the logon dialog ends with OK. Cancelling the file picker reloads
        ' preferences and returns False before the dialog is shown. An exception that reaches the
        ' outer Catch is logged, and the function falls through to the default False.
        Try

        Dim Login As frmLogin

        ' When the remembered pad file no longer exists, the user must pick one. Otherwise the
        ' logon dialog opens on the remembered file without asking.
        If Not System.IO.File.Exists(LastPadFile) Then

            Dim OFileD As New OpenFileDialog()
            OFileD.Filter = "ACT! Database (*.pad)|*.pad"
            OFileD.InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            OFileD.Title = My.Application.Info.ProductName
            Dim DialogResult As DialogResult = OFileD.ShowDialog
            If DialogResult = Windows.Forms.DialogResult.OK Then
                LastPadFile = OFileD.FileName
            Else
                LoadPreferences()
                Return False
            End If
        End If

        ' When already logged on, the old connection string is cleared first, so a cancelled logon
        ' does not keep the previous session's connection.
        If IsLoggedOn Then
            CurrentConnectionString = String.Empty
        End If

        Login = New frmLogin(Me.PreferencesStandAlone, LastPadFile, Lastusr)
        Dim MyDialogResult As DialogResult = Login.ShowDialog(Me)

        If MyDialogResult = Windows.Forms.DialogResult.OK Then
            Cursor.Current = Cursors.WaitCursor

            ' Saved so the next logon is pre-filled with this user, this password and the pad file
            ' actually chosen in the dialog.
            Me.PreferencesStandAlone.SetValue("Lastusr", Login.UserName)
            Me.PreferencesStandAlone.SetValue("Lastpw", Login.Password)
            Me.PreferencesStandAlone.SetValue("LastPadFile", Login.getSelectedPadFile())

            CurrentPadFile = Login.getSelectedPadFile()
            CurrentDatabase = Login.CurrentDatabase
            CurrentConnectionString = Login.ConnectionString
            ' SupplementalFilePath is joined to the subfolder with no separator added, so it has
            ' to end with a backslash for the path to be valid.
            CurrentReportsFolder = Login.SupplementalFilePath & "Gallanex\ReportsX\"

            ' A failed folder creation is shown and logged, but the logon still goes on with this
            ' folder path.
            If Not System.IO.Directory.Exists(CurrentReportsFolder) Then
                Try
                    System.IO.Directory.CreateDirectory(CurrentReportsFolder)
                Catch ex As Exception
                    MessageBox.Show("Error creating folder :" & CurrentReportsFolder & vbCr & vbCr & "Please make sure you have network privileges to create a folder at this location.", Me.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    LogError.Write(ex, "LoginToACTDatabase")
                End Try
            End If
            CurrentUserName = Login.UserName

        End If

        ' Runs only while logged on. Any failure here is logged and leaves the earlier user count
        ' and role as they were.
        Try
            ' ACT! MODE ONLY
            If IsLoggedOn Then
                CurrentMyRecordTable = Gallanex.Common.Reporting.Data.GetMyRecordAsDataAble(CurrentConnectionString, CurrentDatabase)

                ' GET USER COUNT
                Using Con As New OleDb.OleDbConnection(CurrentConnectionString)
                    Dim myUserDataTable As New DataTable
                    ' USER is quoted because it is a reserved word in SQL. Only rows with
                    ' STATUSNUM 0 are counted.
                    Dim da As New OleDb.OleDbDataAdapter("SELECT CONTACTID, LOGIN, NAME, ROLE_NAME, STATUS, STATUSNUM " _
                        & " FROM ""USER"" WHERE (STATUSNUM = 0)", Con)
                    da.Fill(myUserDataTable)
                    CurrentUserCount = myUserDataTable.Rows.Count
                End Using

                ' On a single-user database the user gets Administrator whatever the stored role
                ' says. For example, 1 active user gives Administrator, while 3 active users take
                ' the role from the user's own record.
                If CurrentUserCount = 1 Then
                    CurrentSecurityRole = Gallanex.Common.Reporting.Data.SecurityRoles.Administrator
                Else
                    CurrentSecurityRole = Gallanex.Common.Reporting.Data.GetMyRecordRole(CurrentConnectionString, CurrentDatabase)
                End If

            End If
        Catch ex As Exception
            LogError.Write(ex, "LoginToACTDatabase:CurrentUserCount")
        End Try

        ' After the user's role is known: the report list it shows (and the wizard it offers on an empty one) opens
        ' reports as far as the role allows.
        LoadPreferences()
        Return MyDialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            LogError.Write(ex, "LoginToACTDatabase")
        End Try
    End Function

#End Region

#Region " FORM OPEN / CLOSE / LOAD LAYOUT / PREFERENCES "

    ''' <summary>
    ''' Scans the tracked windows for one whose RepxFileName equals the given path, skipping
    ''' disposed windows. When BringToFront is True, the match is raised and restored if minimised.
    ''' An exception is logged and the function falls through to False.
    ''' </summary>
    Private Function IsRepxFileOpen(ByVal RepxFileName As String, ByVal BringToFront As Boolean) As Boolean
        Try

            Dim FrmDesigner As Gallanex.Common.Reporting.frmReportDesigner
            For Each FrmDesigner In aryfrmReportDesigner
                If FrmDesigner.IsDisposed = False Then

                    If FrmDesigner.RepxFileName = RepxFileName Then
                        If BringToFront = True Then
                            FrmDesigner.BringToFront()
                            If FrmDesigner.WindowState = FormWindowState.Minimized Then
                                FrmDesigner.WindowState = FormWindowState.Normal
                            End If
                        End If
                        Return True
                    End If
                End If
            Next
            Return False

        Catch ex As Exception
            LogError.Write(ex, "LoadRepxFile:DataSource")
        End Try
    End Function


    ''' <summary>
    ''' When the file is already open, the existing window is only focused. Otherwise the report is
    ''' loaded with the current database and connection, checked against the user's role, then shown
    ''' in a new designer window and registered.
    ''' </summary>
    Private Sub OpenRepxFile(ByVal RepxFileName As String, ByVal ShowDesignForm As Boolean)

        Try

            If IsRepxFileOpen(RepxFileName, True) = False Then

                ' OPEN REPORT

                Dim progress As New Threading.Thread(AddressOf ShowContinuousProgressBar)
                progress.Start()

                Try

                Dim XtraReportACT As New Gallanex.Common.Reporting.Gallanex.ReportDesigner.XtraReportACT()
                XtraReportACT.LoadLayout(RepxFileName)
                XtraReportACT.ReportPath = RepxFileName
                XtraReportACT.CurrentDatabase = Me.CurrentDatabase
                XtraReportACT.CurrentConnectionString = Me.CurrentConnectionString

                ' Roles are compared as enum values, where a larger value needs more privilege. A
                ' report that needs a larger value than the user's role is disposed without
                ' opening a window.
                If XtraReportACT.SecurityRole > CurrentSecurityRole Then

                    MessageBox.Show("Can not modify this report." & vbCr & vbCr & "You need a higher security level.", "Impact Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                    XtraReportACT.Dispose()

                    Return
                End If

                Try

                    Dim FrmDesigner As New Gallanex.Common.Reporting.frmReportDesigner(XtraReportACT, Me.CurrentSecurityRole, Me.ProductMode, ShowDesignForm)

                    Cursor.Current = Cursors.WaitCursor

                    FrmDesigner.Show()
                    ' Registering the window and its Disposed handler lets IsRepxFileOpen find it
                    ' and lets ribbonForm_Disposed drop it when it closes.
                    aryfrmReportDesigner.Add(FrmDesigner)
                    AddHandler FrmDesigner.Disposed, AddressOf ribbonForm_Disposed

                Catch ex As Exception
                    LogError.Write(ex, "LoadRepxFile:ribbonForm")
                End Try

                Finally
                ' This Finally block also runs on the early Return after a refused role check, so
                ' the progress dialog is ended on every path.
                Try

                    progress.Abort()

                Catch ex As Exception
                    LogError.Write(ex, "progress:Abort")
                End Try
                End Try

            End If

        Catch ex As Exception
            LogError.Write(ex, "OpenRepxFile")
        End Try


    End Sub

    ''' <summary>
    ''' Loops over a copy of the list, because each Dispose raises Disposed, and ribbonForm_Disposed
    ''' removes that entry from the live list during the loop. Each window is saved first when
    ''' SaveChanges is True. The function returns True when the loop completes, or the default False
    ''' after a logged exception.
    ''' </summary>
    Private Function CloseRepxFiles(ByVal SaveChanges As Boolean) As Boolean
        Dim FrmDesigner As Gallanex.Common.Reporting.frmReportDesigner

        Try
            For Each FrmDesigner In aryfrmReportDesigner.ToArray()
                If FrmDesigner.IsDisposed = False Then
                    ' SAVE CHANGES
                    If SaveChanges = True Then
                        FrmDesigner.SaveReport()
                    End If
                    ' DISPOSE FORM
                    FrmDesigner.Dispose()
                End If
            Next
            Return True
        Catch ex As Exception
            LogError.Write(ex, "CloseRepxFile")
        End Try
    End Function

    ''' <summary>
    ''' Disposes, without saving, every live window whose path matches. It loops over a copy for the
    ''' same reason as CloseRepxFiles.
    ''' </summary>
    Private Sub CloseRepxFile(ByVal RepxFileName As String)
        Dim FrmDesigner As Gallanex.Common.Reporting.frmReportDesigner

        Try
            For Each FrmDesigner In aryfrmReportDesigner.ToArray()
                If FrmDesigner.IsDisposed = False Then
                    If FrmDesigner.RepxFileName = RepxFileName Then
                        FrmDesigner.Dispose()
                    End If
                End If
            Next
        Catch ex As Exception
            LogError.Write(ex, "CloseRepxFile")
        End Try

    End Sub

    ''' <summary>
    ''' Refuses while the report is open in a designer window. Otherwise it fills the dialog from
    ''' the selected grid row and, on OK, writes the edits back to that row. The whole grid table is
    ''' then saved and the grid refreshed.
    ''' </summary>
    Private Sub OpenAttributes(ByVal RepxFileName As String)
        Try
            If IsRepxFileOpen(RepxFileName, False) Then
                MessageBox.Show("The Report is currently opened." & vbCr & vbCr & "Please save and close the report before setting the attributes.", "Impact Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            Dim myForm As New frmAttributes(RepxFileName, CurrentReportsFolder, CurrentUserName, CurrentDatabase, CurrentSecurityRole)

            ' The dialog can come back from its constructor already disposed, and in that case
            ' nothing further is done.
            If myForm.IsDisposed = True Then Exit Sub

            Dim ReportLocation As String = Me.GridExReports.GetRow.DataRow.row("location")

            ' DATA
            myForm.ReportName = Me.GridExReports.GetRow.DataRow.row("ReportName")
            myForm.Category = Me.GridExReports.GetRow.DataRow.row("Category")
            myForm.Author = Me.GridExReports.GetRow.DataRow.row("Author")
            myForm.HideReportRunner = Me.GridExReports.GetRow.DataRow.row("HideReportRunner")
            myForm.Description = Me.GridExReports.GetRow.DataRow.row("Description")

            If myForm.ShowDialog = Windows.Forms.DialogResult.OK Then
                Cursor.Current = Cursors.WaitCursor

                Dim xRow As DataRow = Me.GridExReports.GetRow().DataRow.Row
                xRow("ReportName") = Gallanex.Common.Utilities.Computer.JustFileNameNoExt(myForm.ReportName)
                xRow("Category") = myForm.Category
                xRow("Author") = myForm.Author
                xRow("HideReportRunner") = myForm.HideReportRunner
                ' The Security column stores the role's enum name as text, not its number.
                xRow("Security") = CType(myForm.SecurityRole, Gallanex.Common.Reporting.Data.SecurityRoles).ToString
                xRow("Description") = myForm.Description
                ' AcceptChanges marks the row unchanged before the table is written to disk.
                xRow.AcceptChanges()

                Dim dt As DataTable = CType(Me.GridExReports.DataSource, DataTable)
                ' The whole grid table is written, so every listed report's attributes are saved
                ' together to this XML file in the reports folder.
                dt.WriteXml(Me.CurrentReportsFolder & "\Extended Reports Properties.xml")
                RefreshReportsGrid(False)
                Cursor.Current = Cursors.Default

            End If

        Catch ex As Exception
            LogError.Write(ex, "OpenAttributes")
        End Try
    End Sub

    ''' <summary>
    ''' Drops the closed window from the tracking list and unhooks the handler. It then forces a
    ''' full collection and waits for pending finalizers before returning.
    ''' </summary>
    Private Sub ribbonForm_Disposed(ByVal frmReportDesigner As Gallanex.Common.Reporting.frmReportDesigner, ByVal e As System.EventArgs)
        Try

            aryfrmReportDesigner.Remove(frmReportDesigner)

            RemoveHandler frmReportDesigner.Disposed, AddressOf ribbonForm_Disposed
            frmReportDesigner = Nothing

            System.GC.Collect()
            System.GC.WaitForPendingFinalizers()

        Catch ex As Exception
            LogError.Write(ex, "ribbonForm_Disposed")
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Runs on the worker thread that OpenRepxFile starts. It builds a marquee progress dialog and
    ''' shows it modally, which blocks this thread until the dialog closes. OpenRepxFile ends the
    ''' thread with Abort, and the ThreadAbortException handler hides and closes the dialog.
    ''' </summary>
    Private Sub ShowContinuousProgressBar()

        Dim frmProgressBar As New Gallanex.Common.Utilities.frmProgressBar

        Try
            If Threading.Thread.CurrentThread.ThreadState = Threading.ThreadState.Running Then
                If Threading.Thread.CurrentThread.ThreadState = Threading.ThreadState.Running Then
                    frmProgressBar.ProgressBar1.Style = ProgressBarStyle.Marquee
                End If

                If Threading.Thread.CurrentThread.ThreadState = Threading.ThreadState.Running Then
                    frmProgressBar.Text = "Opening report."
                End If

                If Threading.Thread.CurrentThread.ThreadState = Threading.ThreadState.Running Then
                    frmProgressBar.ProgressBar1.MarqueeAnimationSpeed = 20
                End If

                ' When the abort arrives before the dialog is shown, the method leaves without
                ' showing it.
                If Threading.Thread.CurrentThread.ThreadState = Threading.ThreadState.Aborted Or Threading.Thread.CurrentThread.ThreadState = Threading.ThreadState.AbortRequested Then Exit Sub

                If Threading.Thread.CurrentThread.ThreadState = Threading.ThreadState.Running Then
                    frmProgressBar.ShowDialog()
                End If


            End If
        Catch ex As System.Threading.ThreadAbortException
            If frmProgressBar.IsDisposed = False Then
                frmProgressBar.Hide()
                frmProgressBar.Close()
            End If
        Catch ex As Exception
            If frmProgressBar.IsDisposed = False Then
                frmProgressBar.Hide()
                frmProgressBar.Close()
            End If
        End Try

    End Sub

#Region " EVENTS "

    ''' <summary>
    ''' The five report commands are enabled only when the current grid row is a record. A group
    ''' header or no current row disables all of them.
    ''' </summary>
    Private Sub GridExReports_Selection(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridExReports.SelectionChanged

        Try

            If Not (GridExReports.GetRow() Is Nothing) Then
                If GridExReports.GetRow().RowType <> Janus.Windows.GridEX.RowType.Record Then
                    mnu_runReport.Enabled = False
                    mnu_ModifyReportACT.Enabled = False
                    mnu_AttributesReportACT.Enabled = False
                    mnu_DuplicateReportACT.Enabled = False
                    mnu_DeleteReportACT.Enabled = False
                    Exit Sub
                End If
                ' A Row of -1 means no row is current.
                mnu_runReport.Enabled = (GridExReports.Row > -1)
                mnu_ModifyReportACT.Enabled = (GridExReports.Row > -1)
                mnu_AttributesReportACT.Enabled = (GridExReports.Row > -1)
                mnu_DuplicateReportACT.Enabled = (GridExReports.Row > -1)
                mnu_DeleteReportACT.Enabled = (GridExReports.Row > -1)
            Else
                mnu_runReport.Enabled = False
                mnu_ModifyReportACT.Enabled = False
                mnu_AttributesReportACT.Enabled = False
                mnu_DuplicateReportACT.Enabled = False
                mnu_DeleteReportACT.Enabled = False
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridExReports_Selection")
        End Try
    End Sub

    ''' <summary>
    ''' Double-clicking a record opens its report with ShowDesignForm False. Double-clicking a group
    ''' header does nothing.
    ''' </summary>
    Private Sub GridExReports_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridExReports.DoubleClick
        Try

            If Not (Me.GridExReports.GetRow() Is Nothing) Then
                If GridExReports.GetRow.RowType = Janus.Windows.GridEX.RowType.Record Then
                    Cursor.Current = Cursors.WaitCursor
                    OpenRepxFile(Me.GridExReports.GetRow().DataRow.row("Location"), False)
                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "GridExReports_DoubleClick")
        End Try
    End Sub

    ''' <summary>
    ''' Every change to the grouping takes a snapshot of the expanded groups into mGroupState.
    ''' </summary>
    Private Sub GridExReports_GroupsChanged() Handles GridExReports.GroupsChanged
        Dim LayoutFileName As String = Me.PreferencesStandAlone.AppDataFolder & "\GridEx.Layout"
        SaveGroupsState(Me.GridExReports)
    End Sub
    ' records grouping tree status (expanded /collapsed) on grid exported to a file. 
    Private Sub GridExLoadLayout(ByVal LayoutFileName As String, ByVal mGridEx As Janus.Windows.GridEX.GridEX)

        Try

            ' When the layout file is missing, nothing is loaded and the grid keeps its current
            ' layout.
            If File.Exists(LayoutFileName) = True Then

                Using input As New FileStream(LayoutFileName, FileMode.Open, FileAccess.Read, FileShare.Read)
                    mGridEx.LoadLayoutFile(input)
                    input.Close()
                End Using

                ' Expand Groups
                If PreferencesStandAlone.GetValue("UseCategory") = "TRUE" Then
                    Dim group As Janus.Windows.GridEX.GridEXRow
                    For Each group In mGridEx.GetRows
                        If group.RowType = Janus.Windows.GridEX.RowType.GroupHeader Then
                            ' The key is the database, the group caption and fixed text, joined by
                            ' colons; for example, database Sales and group Letters give
                            ' "Sales:Group:Letters:Expanded". Any value other than TRUE, including
                            ' a missing key, collapses the group.
                            If PreferencesStandAlone.GetValue(Me.CurrentDatabase & ":Group:" & group.GroupCaption & ":Expanded") = "TRUE" Then
                                group.Expanded = True
                            Else
                                group.Expanded = False
                            End If
                        End If
                    Next
                Else
                    GridExReports.RootTable.Groups.Clear()
                End If

            End If

        Catch ex As Exception
            LogError.Write(ex, "GridExLoadLayout")
        End Try

    End Sub

    ''' <summary>
    ''' The root table's filter condition is captured before the save and set back afterwards. The
    ''' layout file is then recreated, and every group header's expanded flag is stored under the
    ''' per-database key that GridExLoadLayout reads. Access denied is shown to the user, and other
    ''' errors are logged.
    ''' </summary>
    Private Sub GridExSaveLayouts(ByVal LayoutName As String, ByVal mGridEx As Janus.Windows.GridEX.GridEX)
        Try
            If mGridEx.RootTable Is Nothing Then Exit Sub
            Dim FilterConditionWasForced4 As Janus.Windows.GridEX.GridEXFilterCondition = mGridEx.RootTable.FilterCondition

            If File.Exists(LayoutName) = True Then File.Delete(LayoutName)

            Dim output As New FileStream(LayoutName, FileMode.Create, FileAccess.ReadWrite, FileShare.ReadWrite)
            mGridEx.SaveLayoutFile(output)
            output.Close()
            output = Nothing

            ' Forced Filter
            mGridEx.RootTable.FilterCondition = FilterConditionWasForced4

            ' Save Expanded status for Groups
            Dim group As Janus.Windows.GridEX.GridEXRow
            For Each group In mGridEx.GetRows
                If group.RowType = Janus.Windows.GridEX.RowType.GroupHeader Then
                    ' Expanded.ToString.ToUpper gives TRUE or FALSE, which matches the TRUE
                    ' comparison in GridExLoadLayout.
                    PreferencesStandAlone.SetValue(Me.CurrentDatabase & ":Group:" & group.GroupCaption & ":Expanded", group.Expanded.ToString.ToUpper)
                End If
            Next

        Catch ex2 As UnauthorizedAccessException
            Windows.Forms.MessageBox.Show(ex2.Message, "GridExSaveLayouts", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Catch ex As Exception
            LogError.Write(ex, "GridExSaveLayouts-" & LayoutName)
        End Try
    End Sub

    ''' <summary>
    ''' In-memory map from group caption to expanded flag. It is Nothing when the grid is not
    ''' grouped, and RestoreGroupsState reads it back.
    ''' </summary>
    Dim mGroupState As Hashtable

    ''' <summary>
    ''' Only one level of group captions is recorded. The level argument passed on is the number of
    ''' grouping columns, and it is only tested for zero.
    ''' </summary>
    Private Sub SaveGroupsState(ByVal GridEX As Janus.Windows.GridEX.GridEX)
        Try

            If GridEX.RootTable.Groups.Count = 0 Then
                Me.mGroupState = Nothing
            Else
                Me.mGroupState = New Hashtable()
                AddGroupStates(GridEX.RootTable.Groups.Count, Me.mGroupState, GridEX.GetRows)
            End If

        Catch ex As Exception
            LogError.Write(ex, "SaveGroupsState")
        End Try
    End Sub

    ''' <summary>
    ''' Records each group header among the given rows, keyed by caption. When two headers share a
    ''' caption, the later one overwrites the earlier, so both end up with one stored state.
    ''' </summary>
    Private Sub AddGroupStates(ByVal level As Integer, ByVal state As Hashtable, ByVal rows() As Janus.Windows.GridEX.GridEXRow)
        Try

            If level = 0 Then
                Return
            End If

            Dim row As Janus.Windows.GridEX.GridEXRow
            For Each row In rows
                If row.RowType = Janus.Windows.GridEX.RowType.GroupHeader Then
                    If state.ContainsKey(row.GroupCaption) = True Then
                        state(row.GroupCaption) = row.Expanded
                    Else
                        state.Add(row.GroupCaption, row.Expanded)
                    End If
                End If
            Next

        Catch ex As Exception
            LogError.Write(ex, "AddGroupStates")
        End Try
    End Sub

    ''' <summary>
    ''' The reverse of AddGroupStates. Headers whose caption is in the map get the stored flag, and
    ''' headers whose caption is not in it are collapsed.
    ''' </summary>
    Private Sub SetGroupStates(ByVal level As Integer, ByVal state As Hashtable, ByVal rows() As Janus.Windows.GridEX.GridEXRow)
        Try

            If level = 0 Then
                Return
            End If

            Dim row As Janus.Windows.GridEX.GridEXRow
            For Each row In rows
                If row.RowType = Janus.Windows.GridEX.RowType.GroupHeader Then
                    If state.ContainsKey(row.GroupCaption) = True Then
                        row.Expanded = CBool(state(row.GroupCaption))
                    Else
                        row.Expanded = False
                    End If
                End If
            Next

        Catch ex As Exception
            LogError.Write(ex, "SetGroupStates")
        End Try
    End Sub


    ''' <summary>
    ''' Does nothing when the grid has no grouping columns. Otherwise it applies mGroupState to the
    ''' grid's rows.
    ''' </summary>
    Private Sub RestoreGroupsState(ByVal GridEX As Janus.Windows.GridEX.GridEX)
        Try

            If GridEX.RootTable.Groups.Count <> 0 Then
                SetGroupStates(GridEX.RootTable.Groups.Count, Me.mGroupState, GridEX.GetRows)
            End If

        Catch ex As Exception
            LogError.Write(ex, "RestoreGroupsState")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the purchase page through the shell, so it appears in the user's default browser.
    ''' </summary>
    Private Sub BarButtonItemBUYNOW_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemBUYNOW.ItemClick
        System.Diagnostics.Process.Start("http://www.vendor.example/item.aspx?sku=DCIMPREP&Action=Add")
    End Sub

#End Region

End Class
