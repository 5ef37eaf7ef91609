' Handles three jobs of the about form: a daily Windows Task Scheduler job that runs an external
' scheduler program, importing custom tables from a zipped settings package, and zipping the
' workgroup folder into a sync package. The scheduling code works through CurrentTaskName.
' OpenEditor creates the task if it is missing, then starts the scheduler program.
' PopulateTaskStatus then reads the registered task back into chkIsScheduled and uiBtnSchedule.
' The CheckedChanged handler is detached whenever code sets the checkbox, so only user clicks
' reach it. The import handler reads the table names, checks each one, and then imports it.
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Microsoft.Win32.TaskScheduler
Imports System.IO

Partial Public Class frmAboutImpact
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

#Region "Task Scheduler : "

    ''' <summary>
    ''' Detaching around OpenEditor matters because PopulateTaskStatus sets chkIsScheduled.Checked.
    ''' With the handler attached, that change would call chkIsScheduled_CheckedChanged again and
    ''' reopen the editor or the clear prompt.
    ''' </summary>
    Private Sub uiBtnSchedule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnSchedule.Click
        RemoveHandler chkIsScheduled.CheckedChanged, AddressOf chkIsScheduled_CheckedChanged
        OpenEditor()
        AddHandler chkIsScheduled.CheckedChanged, AddressOf chkIsScheduled_CheckedChanged
    End Sub

    ''' <summary>
    ''' A user click is the only way in. Checking the box opens the editor. Unchecking it asks
    ''' before the task is deleted.
    ''' </summary>
    Private Sub chkIsScheduled_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RemoveHandler chkIsScheduled.CheckedChanged, AddressOf chkIsScheduled_CheckedChanged
        If chkIsScheduled.Checked = True Then
            OpenEditor()
        Else
            ' Button2 (No) is the default, so pressing Enter keeps the schedule.
            If MessageBox.Show("Clear this report's schedule?", "Auto-Run", MessageBoxButtons.YesNo, _
               MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                ' Only the task is deleted. The checkbox is already unchecked, so only the labels
                ' need resetting here.
                TaskService.RootFolder.DeleteTask(CurrentTaskName)
                chkIsScheduled.Text = "Auto run NOT scheduled."
                uiBtnSchedule.Text = "Create"
            Else
                ' Re-checking happens while the handler is detached, so the prompt does not fire a
                ' second time.
                chkIsScheduled.Checked = True
            End If
        End If
        AddHandler chkIsScheduled.CheckedChanged, AddressOf chkIsScheduled_CheckedChanged
    End Sub

    ''' <summary>
    ''' Callers re-attach the CheckedChanged handler after this returns. This method removes it but
    ''' never adds it back.
    ''' </summary>
    Private Sub OpenEditor()

        RemoveHandler chkIsScheduled.CheckedChanged, AddressOf chkIsScheduled_CheckedChanged
        Dim scheduledTask As Task
        Try
            ' A missing task is found only through the exception. Any failure of this lookup is
            ' taken to mean no task exists yet, and the create path runs.
            scheduledTask = TaskService.RootFolder.Tasks(CurrentTaskName)
        Catch ex As Exception
            Dim password As String = String.Empty
            Dim user As String = String.Empty
            MessageBox.Show("The auto run options needs a user name and password." & vbCr & vbCr & _
                                 "Please enter it on the next screen.", "Impact", MessageBoxButtons.OK, _
                                 MessageBoxIcon.Information)
            ' If the login dialog is cancelled, no task is registered, but the scheduler program
            ' below is still started.
            With New Gallanex.Common.Classes.frmLoginSimple
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    Try
                        Dim logOnFramework As New Act.Framework.ActFramework()
                        ' The credentials are checked by a real log-on before being stored. If it
                        ' throws, the inner catch shows a message and no task is created.
                        logOnFramework.LogOn(HostApplication.PADFileToOpen, .UsernameTextBox.Text, .PasswordTextBox.Text)
                        ' The user name and password are passed to Security.Encrypt before they go
                        ' into the task's command line.
                        user = Security.Encrypt(.UsernameTextBox.Text)
                        password = Security.Encrypt(.PasswordTextBox.Text)
                        Dim taskDef As TaskDefinition = TaskService.NewTask()
                        taskDef.RegistrationInfo.Description = "Run math on " & HostFramework.CurrentDatabase
                        ' With DaysInterval 1 the task runs every day. StartBoundary is today's
                        ' date plus two hours, so the first run is at 02:00 local time.
                        Dim trig As New DailyTrigger(1)
                        trig.DaysInterval = 1
                        trig.StartBoundary = Now.Date.AddHours(2)
                        trig.Enabled = True
                        taskDef.Triggers.Add(trig)

                        Dim action As New ExecAction()
                        action.Path = Application.StartupPath & "\Plugins\Gallanex.UI.MathScheduler.exe"

                        Dim AutoRun As String = "AutoRun=True"
                        Dim PADFileToOpen As String = HostApplication.PADFileToOpen
                        Dim UserName As String = user
                        Dim Pw As String = password
                        ' Each argument is wrapped in double quotes so that paths with spaces stay
                        ' one argument. The order is the AutoRun flag, database file, encrypted
                        ' user, then encrypted password. For example: "AutoRun=True" "C:\db.pad"
                        ' "<user>" "<pw>".
                        action.Arguments = """" & AutoRun & """ """ & PADFileToOpen & """ """ & UserName & """ """ & Pw & """"
                        action.WorkingDirectory = Application.StartupPath + "\Plugins\"
                        taskDef.Actions.Add(action)
                        ' The task is registered under CurrentTaskName, the same name that
                        ' PopulateTaskStatus and the delete path look up.
                        scheduledTask = TaskService.RootFolder.RegisterTaskDefinition(CurrentTaskName, taskDef)

                    Catch aException As Exception
                        MessageBox.Show("User name and/or password was not correct." & Microsoft.VisualBasic.vbCr & vbCr & ex.Message, "ACT!", MessageBoxButtons.OK, _
                                           MessageBoxIcon.Information)
                    End Try
                End If
            End With
        End Try

        Try
            ' Runs on both paths, after a lookup or after registering, and passes only the task
            ' name. Any exception here is ignored so the status still refreshes.
            ShellandWait(Application.StartupPath & "\Plugins\Gallanex.UI.MathScheduler.exe", CurrentTaskName)
        Catch ex As Exception
        End Try

        ' Shows the task's real state. The handler is still detached at this point, so setting
        ' Checked inside PopulateTaskStatus does not fire it.
        PopulateTaskStatus()
    End Sub
    ''' <summary>
    ''' Blocks the calling thread, here the UI thread, until the started process exits.
    ''' </summary>
    Public Sub ShellandWait(ByVal ProcessPath As String, ByVal ArgumentString As String)

        Dim startInfo As New ProcessStartInfo()
        startInfo.CreateNoWindow = False
        startInfo.UseShellExecute = False
        startInfo.FileName = ProcessPath
        startInfo.WindowStyle = ProcessWindowStyle.Hidden
        ' The whole argument string is quoted, so a task name with spaces reaches the program as
        ' one argument.
        startInfo.Arguments = """" & ArgumentString & """"

        Try
            Using exeProcess As Process = Process.Start(startInfo)
                exeProcess.WaitForExit()
            End Using
        Catch
            ' Only a failure to start or wait is reported. The child's exit code is not checked.
            MessageBox.Show("Could not start process " & ProcessPath, "Error")
        End Try

    End Sub

    ''' <summary>
    ''' Only the first trigger is described. Any exception, such as the task not existing, falls to
    ''' the catch and shows the not-scheduled state with a Create button.
    ''' </summary>
    Private Sub PopulateTaskStatus()
        Dim scheduledTask As Task
        Try
            scheduledTask = TaskService.RootFolder.Tasks(CurrentTaskName)
            chkIsScheduled.Checked = True
            uiBtnSchedule.Text = "Edit"
            ' The TypeOf checks choose the label prefix. A trigger of none of the listed kinds
            ' falls to the plain "SCHEDULED:" prefix.
            If TypeOf scheduledTask.Definition.Triggers(0) Is DailyTrigger Then
                chkIsScheduled.Text = "Scheduled Daily at " & scheduledTask.Definition.Triggers(0).ToString()
            ElseIf TypeOf scheduledTask.Definition.Triggers(0) Is WeeklyTrigger Then
                chkIsScheduled.Text = "Scheduled Weekly " & scheduledTask.Definition.Triggers(0).ToString()
            ElseIf TypeOf scheduledTask.Definition.Triggers(0) Is MonthlyTrigger Then
                chkIsScheduled.Text = "Scheduled Monthly at " & scheduledTask.Definition.Triggers(0).ToString()
            ElseIf TypeOf scheduledTask.Definition.Triggers(0) Is MonthlyDOWTrigger Then
                chkIsScheduled.Text = "Scheduled Monthly " & scheduledTask.Definition.Triggers(0).ToString()
            ElseIf TypeOf scheduledTask.Definition.Triggers(0) Is TimeTrigger Then
                chkIsScheduled.Text = "Scheduled One time at " & scheduledTask.Definition.Triggers(0).ToString()
            Else
                chkIsScheduled.Text = "SCHEDULED: " & scheduledTask.Definition.Triggers(0).ToString()
            End If
        Catch ex As Exception
            chkIsScheduled.Checked = False
            chkIsScheduled.Text = "Auto run NOT scheduled."
            uiBtnSchedule.Text = "Create"
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' The user picks a zip, and its custom table names are read, first with no password and then
    ''' with one if needed. Each table is checked, imported and placed in a custom view slot.
    ''' Relation tables are set up and preferences reloaded after the loop. Any Exit Sub in the loop
    ''' skips the remaining tables and those final steps.
    ''' </summary>
    Private Sub uiBtnTableCreateImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnTableCreateImport.Click
        Try
            Dim openFileDialog1 As OpenFileDialog = New OpenFileDialog
            openFileDialog1.DefaultExt = "Zip"
            Dim initialDirectory As String = Application.StartupPath & "\Plugins\Gallanex Computing\CustomViewTemplates\Projects"
            ' Each Replace pass turns a doubled backslash into one. Two passes also reduce a run
            ' of three or four backslashes to one.
            initialDirectory = initialDirectory.Replace("\\", "\")
            initialDirectory = initialDirectory.Replace("\\", "\")
            openFileDialog1.FileName = ""
            ' If the templates folder is absent, the dialog opens in My Documents.
            If Not Directory.Exists(initialDirectory) Then
                initialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            End If
            openFileDialog1.InitialDirectory = initialDirectory
            openFileDialog1.Filter = "Zip Files|*.ZIP|All Files| *.*"
            openFileDialog1.Title = "Gallanex.UI.Impact.v5"
            If openFileDialog1.ShowDialog(Me) = DialogResult.OK Then
                Dim Password As String = String.Empty
                Dim file As String = String.Empty
                file = openFileDialog1.FileName
                Dim tmpCustomTableNames As New ArrayList
                Dim askForPassword As Boolean = False
                Try
                    ' The first attempt uses an empty password. Any exception is taken to mean the
                    ' package needs a password.
                    tmpCustomTableNames = CustomSubEntity.GetCustomTableNamesFromSettingsZip(HostFramework, Preferences.PreferenceFolderShared, file, Password)
                Catch EX As Exception
                    askForPassword = True
                End Try
                If askForPassword = True Then
                    Try
                        With New frmEntitySettingsPassword
                            If .ShowDialog() = DialogResult.OK Then
                                ' If the password dialog is cancelled, Password stays empty. The
                                ' retry then fails and reaches the catch below.
                                Password = .getPassword
                            End If
                        End With
                        tmpCustomTableNames = CustomSubEntity.GetCustomTableNamesFromSettingsZip(HostFramework, Preferences.PreferenceFolderShared, file, Password)
                    Catch ex As Exception
                        ' After a failed retry the names list keeps its earlier, empty value. The
                        ' loops add nothing, but the relation setup and LoadPreferences still run.
                        file = String.Empty
                        If ex.Message = "No password set." Then
                            MessageBox.Show("Please enter a password.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        ElseIf ex.Message = "Invalid password" Then
                            MessageBox.Show("Invalid password.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Else
                            LogError.Write(ex, "GetZipFile")
                        End If
                    End Try
                End If

                ' ImportTableName is the name inside the package. TableName is the name to create.
                ' Both start out the same.
                Dim customTable As New DataTable("CustomTable")
                customTable.Columns.Add("ImportTableName", GetType(String))
                customTable.Columns.Add("isNewTable", GetType(Boolean))
                customTable.Columns.Add("TableName", GetType(String))

                customTable.Columns.Add("AddtoContacts", GetType(Boolean))
                customTable.Columns.Add("AddtoCompanies", GetType(Boolean))
                customTable.Columns.Add("AddtoGroups", GetType(Boolean))
                customTable.Columns.Add("AddtoOpportunities", GetType(Boolean))
                Dim tmpCustomDescriptors As Act.Framework.CustomEntities.CustomEntityDescriptor = Nothing
                For Each tablename As String In tmpCustomTableNames


                    tmpCustomDescriptors = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, tablename.ToString)
                    If tmpCustomDescriptors IsNot Nothing Then
                        ' ParentEntity is read as bit flags: 1 contacts, 2 groups, 4 companies, 8
                        ' opportunities. For example, 5 gives contacts and companies but not
                        ' groups or opportunities.
                        Dim AddtoContacts As Boolean = ((tmpCustomDescriptors.ParentEntity And 1) = 1)
                        Dim AddtoCompanies As Boolean = ((tmpCustomDescriptors.ParentEntity And 4) = 4)
                        Dim AddtoGroups As Boolean = ((tmpCustomDescriptors.ParentEntity And 2) = 2)
                        Dim AddtoOpportunities As Boolean = ((tmpCustomDescriptors.ParentEntity And 8) = 8)
                        customTable.Rows.Add(tablename.ToString, False, tablename.ToString, AddtoContacts, AddtoCompanies, AddtoGroups, AddtoOpportunities)
                    Else
                        customTable.Rows.Add(tablename.ToString, True, tablename.ToString, True, True, True, True)
                    End If
                Next


                For Each ImportRow As DataRow In customTable.Rows
                    Dim customParent As Act.Framework.CustomEntities.ParentEntity = CType(0, Act.Framework.CustomEntities.ParentEntity)
                    ' A table already in the database keeps its own parents; a new one gets all four.
                    If CBool(ImportRow("AddtoContacts")) Then customParent = customParent Or Act.Framework.CustomEntities.ParentEntity.Contacts
                    If CBool(ImportRow("AddtoCompanies")) Then customParent = customParent Or Act.Framework.CustomEntities.ParentEntity.Companies
                    If CBool(ImportRow("AddtoGroups")) Then customParent = customParent Or Act.Framework.CustomEntities.ParentEntity.Groups
                    If CBool(ImportRow("AddtoOpportunities")) Then customParent = customParent Or Act.Framework.CustomEntities.ParentEntity.Opportunities
                    Dim NewTableName As String = String.Empty
                    NewTableName = Utilities.Strings.ProperCase(CStr(ImportRow("TableName")))
                    NewTableName = Utilities.Strings.StripInvalidCharacters(NewTableName)
                    ' Spaces are removed after the other clean-up, so "Sales Log" becomes
                    ' "SalesLog".
                    NewTableName = NewTableName.Replace(" ", "")
                    If NewTableName = String.Empty Then
                        MessageBox.Show("Please enter the new table name.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If
                    ' These checks match substrings without regard to case. For example,
                    ' "Keynotes" is rejected for containing NOTE, and "MyHistoryLog" for HISTORY.
                    If NewTableName.ToUpper.Contains("GALLANEX_") Then
                        MessageBox.Show("Invalid table name. Please remove 'Gallanex_' from the custom table name.", "Installation Wizard", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If
                    If NewTableName.ToUpper.Contains("OPPORTUNITY") Then
                        MessageBox.Show("Invalid table name. Please remove 'Opportunity' from the custom table name.", "Installation Wizard", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If
                    If NewTableName.ToUpper.Contains("ACTIVITY") Then
                        MessageBox.Show("Invalid table name. Please remove 'Activity' from the custom table name.", "Installation Wizard", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If
                    If NewTableName.ToUpper.Contains("NOTE") Then
                        MessageBox.Show("Invalid table name. Please remove 'Note' from the custom table name.", "Installation Wizard", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If
                    If NewTableName.ToUpper.Contains("HISTORY") Then
                        MessageBox.Show("Invalid table name. Please remove 'History' from the custom table name.", "Installation Wizard", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If

                    If NewTableName.ToUpper.Contains(" ") Then
                        MessageBox.Show("ACT! does not support spaces in the custom table names." & vbCr & vbCr & "Please rename your table without spaces.                                                              ", "Installation Wizard", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If


                    ' Answering No stops the whole import, not only this table.
                    tmpCustomDescriptors = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, NewTableName)
                    If tmpCustomDescriptors IsNot Nothing Then
                        If MessageBox.Show("Custom table named " & Chr(39) & NewTableName & Chr(39) & " already exist in this database." & vbCr & vbCr & _
                        "Do you want to re-install?", "Installation Wizard", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = System.Windows.Forms.DialogResult.No Then
                            Exit Sub
                        End If
                    End If

                    ' DoEvents lets the wait cursor and any closed dialog repaint before the
                    ' import blocks the UI.
                    Cursor.Current = Cursors.WaitCursor
                    Application.DoEvents()
                    ' A False result ends the import and skips the relation and preference steps
                    ' after the loop.
                    If CustomSubEntity.ImportCustomTableSettings(HostFramework, CStr(ImportRow("ImportTableName")), NewTableName, String.Empty, customParent, True, Preferences.PreferenceFolderShared, file, Password, True, True, True, True, True, True, True, True, True, True, True) = True Then
                    Else
                        Exit Sub
                    End If

                    Dim autoIncrease As Integer = 0
                    ' Finds the first of custom view slots 1 to 15 whose ViewKey reads "(none)".
                    ' If no slot is free, autoIncrease stays 0 and the slot 0 keys are written.
                    For inc As Integer = 1 To 15
                        If Preferences.GetValue(HostFramework.CurrentDatabase & ".Custom" & inc.ToString & ".ViewKey") = "(none)" Then
                            autoIncrease = inc
                            Exit For
                        End If
                    Next
                    ' The key and the display name both get the cleaned table name.
                    Preferences.SetValue(HostFramework.CurrentDatabase & ".Custom" & autoIncrease.ToString & ".ViewKey", NewTableName)
                    Preferences.SetValue(HostFramework.CurrentDatabase & ".Custom" & autoIncrease.ToString & ".ViewDisplayName", NewTableName)
                    If MessageBox.Show(NewTableName & " table created!" & vbCr & vbCr & _
                    "Would you like to select a custom icon fro your new custom table?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                        GetCustomTableImage(NewTableName)
                    End If



                Next
                ' Runs once after all rows are imported.
                CustomSubEntityRelations.addRelationTable(HostFramework)
                CustomSubEntityRelations.addExtendedActivityTable(HostFramework)
                LoadPreferences()
            End If
        Catch ex As Exception
            LogError.Write(ex, "uiBtnTableCreateImport_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Zips the workgroup's supplemental subfolder into the Layouts folder, passing an empty string
    ''' as the zip password argument. Shared preferences must be on first, since only users with
    ''' shared preferences see the synced items.
    ''' </summary>
    Private Sub uiBtnSyncPackage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnSyncPackage.Click
        If uiChkSharePreferencesGlobal.Checked = False Then
            MessageBox.Show("Share preferences needs to be checked to create sync package.", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        Dim zipInputTemplateFile As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Layouts\Gallanex.UI.Impact.v5.zip"
        Dim fSuccess As Boolean = Zip.ZipUtil.ZipFiles(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\", zipInputTemplateFile, String.Empty)
        ' Only the Boolean returned by ZipFiles decides which message is shown.
        If fSuccess = False Then
            MessageBox.Show("The backup and sync zip files have NOT been saved.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show("Sync package has been saved.  Users of remote databases need to have shared preferences on to see snyced items.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub LinkLabel3_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        ' Opens the help page with the system's default handler for the address.
        Process.Start("http://www.zennoza.com/HelpConsole2014/Impact/default.aspx?pageid=attaching_activities")
    End Sub
End Class
