#Region " Imports "

'Act! Imports
Imports Act.Framework
Imports Act.Framework.CustomEntities
'DevExpress Imports
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTab
'Janus Imports
Imports Janus.Windows.GridEX
'Gallanex Imports
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ModuleOptions
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx.GridExFunctions
Imports Gallanex.UI.Designer

#End Region

Partial Public Class frmAboutImpact
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

#Region " Declarations "


#End Region


#Region " Activity Center "


#Region " Button Event Handlers "

    ''' <summary>
    ''' The grid's current row index is saved first and restored at the end, so the same activity
    ''' type stays selected and scrolled into view after the edits are saved and the designer
    ''' closes. Pending activity type edits are written to the database before the designer opens,
    ''' and the designer opens only when the extended custom tables are installed; otherwise the
    ''' click just saves.
    ''' </summary>
    Private Sub uiBtnActivityEditLayout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnActivityEditLayout.Click
        Try
            Dim rownumber As Integer = GridEXActivityTypesEdit.Row
            UpdateDatabaseForEditActivities()
            If Gallanex.Common.Classes.CustomSubEntityRelations.ExtendedCustomTablesInstalled(HostFramework) Then
                OpenDesigner()
            End If
            GridEXActivityTypesEdit.Row = rownumber
            GridEXActivityTypesEdit.EnsureVisible(rownumber)
        Catch ex As Exception
            LogError.Write(ex, "uiBtnActivityEditLayout_Click")
        End Try
    End Sub

    Private Sub uiBtnActivityUseEnhanced_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnActivityUseEnhanced.Click
        Try
            ' GetRow returns the current row. With no current row this throws, and the error
            ' is only logged. The check set in code raises no CellValueChanged, so Enabled and
            ' isEnabled are written here as the DoubleClick handler writes them.
            GridEXActivityTypesEdit.GetRow.IsChecked = True
            SetActivityTypeEnabled(Me.GridEXActivityTypesEdit, Me.odsTypesEditForms, True)
        Catch ex As Exception
            LogError.Write(ex, "uiBtnActivityUseEnhanced_Click")
        End Try
    End Sub

    ''' <summary>
    ''' The host's own dialog for managing activity types runs modally. LoadPreferences afterwards
    ''' reloads the form's data so types added, renamed or removed there show up here.
    ''' </summary>
    Private Sub uiBtnActivityManage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnActivityManage.Click
        Try
            HostApplication.UIActivityManager.ManageActivityTypes("")
            LoadPreferences()
        Catch ex As Exception
            LogError.Write(ex, "uiBtnActivityManage_Click")
        End Try
    End Sub

    Private Sub uiBtnActivityCalendarOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnActivityCalendarOptions.Click
        OpenCalendarOptions()
    End Sub

    ''' <summary>
    ''' Every row of AvailViewsDataTable is checked, and a calendar options dialog opens for each
    ''' row whose ViewCustomTableName matches the table selected in cboActivityAttachedTo, ignoring
    ''' letter case. If several rows match, the dialog opens once per match, one after another. With
    ''' nothing selected, fromCombo is Nothing, the Name call throws and the error is only logged.
    ''' </summary>
    Private Sub OpenCalendarOptions()
        Try
            Dim fromCombo As Act.Framework.CustomEntities.CustomEntityDescriptor

            fromCombo = cboActivityAttachedTo.SelectedItem

            Dim preferencesAvailView As Gallanex.Common.Classes.ModuleOptions.AvailViewsRow

            For Each preferencesAvailView In AvailViewsDataTable.Rows

                If preferencesAvailView.ViewCustomTableName.ToUpper = fromCombo.Name.ToUpper Then
                    Dim myCalendarOptions As New frmAboutImpactCalendarOptions(HostFramework, fromCombo.Name, preferencesAvailView)
                    ' The dialog's result is not used. Saving, if any, happens inside the dialog
                    ' itself.
                    If myCalendarOptions.ShowDialog = Windows.Forms.DialogResult.Yes Then
                        '' record saved.  Don't need to do anything 
                    End If
                End If

            Next

        Catch ex As Exception
            LogError.Write(ex, "OpenEditInterface")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the layout designer for the activity type in the grid's current row, editing it
    ''' against the extended activity custom table. The .dly layout file is built from the row's key
    ''' and placed in the shared preference folder that Preferences_View works out from the default
    ''' local path, the workgroup path and the current database.
    ''' </summary>
    Private Sub OpenDesigner()
        Try
            Cursor.Current = Cursors.WaitCursor

            Dim dlyFile As String

            Dim customTableName As String = Gallanex.Common.Classes.ACTData.GALLANEX_EXTENDED_ACTIVITY

            'Default Path. 
            Dim DefaultPreferencePath As String = Environment.GetFolderPath(System.Environment.SpecialFolder.MyDocuments) & "\" & "\Gallanex Impact V5" & "\Gallanex.UI.Toolkit\"
            Dim DefaultNetWorkPath As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString
            Dim myPreference As Gallanex.Common.Classes.Preferences_View = _
            New Gallanex.Common.Classes.Preferences_View(DefaultPreferencePath, _
                                                DefaultNetWorkPath, _
                                                HostFramework.CurrentDatabase, _
                                                customTableName, _
                                                True, _
                                                String.Empty)

            Dim templateName As String = String.Empty

            ' The row key has its spaces changed to underscores and a trailing period added. For
            ' example, the key "Phone Call" becomes "Phone_Call.". Invalid characters are then
            ' stripped from that name before the ".dly" extension is appended. With no current
            ' row, GetRow throws and the outer Catch only logs it.
            templateName = CType(GridEXActivityTypesEdit.GetRow.DataRow, myGridEXFormatCondition).Key.ToString.Replace(" ", "_") & "."
            dlyFile = String.Empty
            dlyFile = myPreference.PreferenceFolderShared & Gallanex.Common.Utilities.Strings.StripInvalidCharacters(templateName.Replace(" ", "_"), "") & ".dly"

            Dim ToolKitDesigner As DesignerShell
            ' InstallTemplates returns an empty string on one outcome and other text on the other.
            ' The two results choose between the two sets of Boolean flags passed to
            ' DesignerShell. Both calls are otherwise identical.
            If Gallanex.Common.Classes.Activities.InstallTemplates(dlyFile, templateName) = String.Empty Then
                ToolKitDesigner = New DesignerShell(dlyFile, Me.FindForm(), customTableName, HostFramework, Gallanex.Common.Classes.CustomSubEntity.GetCustomEntityDescriptor(HostFramework, customTableName), True, True)
            Else
                ToolKitDesigner = New DesignerShell(dlyFile, Me.FindForm(), customTableName, HostFramework, Gallanex.Common.Classes.CustomSubEntity.GetCustomEntityDescriptor(HostFramework, customTableName), False, False)
            End If


            Try

                ' Assembly load failures raised while the designer is shown are handled here.
                ' Every other failure goes to the generic Catch below and is only logged.
                ToolKitDesigner.ShowDialog(HostApplication)

            Catch myFileLoadException As System.IO.FileLoadException

                ' Only messages that begin with the standard "Could not load file or assembly"
                ' text take the repair path. Any other FileLoadException is logged with its own
                ' message as the context.
                If myFileLoadException.Message.Substring(0, 31) = "Could not load file or assembly" Then

                    ' The first path points to a DLL of the missing assembly's name in the .NET
                    ' Framework folder for the runtime version that the exception's own assembly
                    ' reports. The second path points to the same file name in the application's
                    ' Plugins folder.
                    Dim myNetFrameworkVersion As String = "C:\Windows\Microsoft.NET\Framework\" & myFileLoadException.GetType.Assembly.ImageRuntimeVersion & "\" & myFileLoadException.FileName & ".dll"

                    Dim myDLLPath As String = Application.StartupPath & "\Plugins\" & myFileLoadException.FileName & ".dll"
                    ' The copy is offered only when the framework copy exists and the plugins copy
                    ' does not yet exist. A second failure after a copy has been made therefore
                    ' shows no prompt.
                    If IO.File.Exists(myNetFrameworkVersion) AndAlso Not IO.File.Exists(myDLLPath) Then

                        If MessageBox.Show("ERROR: Could not load file or assembly: " & myFileLoadException.FileName & vbCr & "Microsoft framework files access was denied." & vbCr & vbCr & "Do you want to correct this other plug-ins behavior?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                            ' The user is told to restart only if the file is now present in the
                            ' plugins folder. A failing copy throws, and the exception reaches the
                            ' generic Catch, which logs it.
                            IO.File.Copy(myNetFrameworkVersion, myDLLPath)
                            If IO.File.Exists(myDLLPath) Then
                                MessageBox.Show("Blocked assembly file was successfully copied into the plugin folder." & vbCr & vbCr & "Please restart ACT!.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If

                        End If
                    End If

                Else
                    LogError.Write(myFileLoadException, myFileLoadException.Message)
                End If
            Catch ex2 As Exception
                LogError.Write(ex2, "ToolKitDesigner.ShowDialog")
            End Try


        Catch ex As Exception
            LogError.Write(ex, "ToolKitDesigner")
        End Try
    End Sub

#End Region

#End Region


    ''' <summary>
    ''' The checkbox state is stored as the text "TRUE" or "FALSE". It is then read back to choose
    ''' whether the path box shows the shared preference folder or the local one.
    ''' </summary>
    Private Sub uiChkSharePreferencesGlobal_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiChkSharePreferencesGlobal.CheckedChanged
        Preferences.SharedPreferences = uiChkSharePreferencesGlobal.Checked.ToString.ToUpper
        If Preferences.SharedPreferences Then
            txtNetWorkPathsGlobal.Text = Preferences.PreferenceFolderShared
        Else
            txtNetWorkPathsGlobal.Text = Preferences.PreferenceFolder
        End If
    End Sub

#Region " Edit Activity "

    ''' <summary>
    ''' SelectedPageChanging fires before the switch, so SelectedTabPage is still the page being
    ''' left. Activity type edits are saved whenever the user moves away from the Activities tab.
    ''' </summary>
    Private Sub XtraTabControl1_SelectedPageChanging(ByVal sender As System.Object, ByVal e As DevExpress.XtraTab.TabPageChangingEventArgs) Handles XtraTabControl1.SelectedPageChanging
        If XtraTabControl1.SelectedTabPage Is TabActivities Then
            UpdateDatabaseForEditActivities()
        End If
    End Sub

#End Region


#Region " Project / Master Switch "

    ''' <summary>
    ''' The attached-to combo, the project activity types grid and the calendar options button all
    ''' follow the master switch. The grid's row text turns gray while the switch is off, so the
    ''' disabled state is visible.
    ''' </summary>
    Private Sub chkProjectMasterSwitch_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkProjectMasterSwitch.CheckedChanged
        cboActivityAttachedTo.Enabled = IIf(chkProjectMasterSwitch.Checked, True, False)
        GridEXActivityTypesProjects.Enabled = IIf(chkProjectMasterSwitch.Checked, True, False)
        uiBtnActivityCalendarOptions.Enabled = IIf(chkProjectMasterSwitch.Checked, True, False)
        Dim clr As System.Drawing.Color
        If chkProjectMasterSwitch.Checked = True Then
            ' Black and Gray are shared Color properties reached through clr. The variable itself
            ' is never assigned and only serves to reach them.
            GridEXActivityTypesProjects.RowFormatStyle.ForeColor = clr.Black
        Else
            GridEXActivityTypesProjects.RowFormatStyle.ForeColor = clr.Gray
        End If
    End Sub

#End Region

#Region "Download"

    ''' <summary>
    ''' Web templates are downloaded into the plugin's CustomViewTemplates folder, and the folder is
    ''' created first if missing. A WebException is caught before the general handler, so connection
    ''' failures show a message instead of being logged.
    ''' </summary>
    Private Sub uiBtnDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnDownload.Click
        Try

            Dim myTemplateLocation As String = Application.StartupPath & "\Plugins\Gallanex Computing\CustomViewTemplates\"

            'Creates a plugin directory if it doesn't already exists.
            If Not IO.Directory.Exists(myTemplateLocation) Then
                IO.Directory.CreateDirectory(myTemplateLocation)
            End If


            Dim myDownloadCount As Integer = Classes.CustomSubEntity.DownloadWebTempaltes(myTemplateLocation)

            ' A count of -1 suppresses the completion message. PopulateTemplates still runs either
            ' way, so the list is refreshed from whatever is in the folder.
            If myDownloadCount <> -1 Then
                MessageBox.Show("Download complete. " & myDownloadCount.ToString & " files downloaded.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            PopulateTemplates()

        Catch webEx As Net.WebException
            MessageBox.Show("Could not connect to the internet at this time.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Catch ex As Exception
            LogError.Write(ex, "uiBtnGetMore_Click")
        End Try

    End Sub

#End Region


#Region " Templates "

#Region " Button Event Handlers "

    ''' <summary>
    ''' The action depends on the template type chosen in cboTemplateTypes. Project and View
    ''' templates are zips holding custom table settings, and each table in them is validated and
    ''' imported. Table templates open the table definition dialog instead. The remaining types take
    ''' no action here, and control goes straight on to the completion message and LoadPreferences.
    ''' </summary>
    Private Sub uiBtnTemplateInstall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnTemplateInstall.Click
        Try

            Dim templateLocation As String = Application.StartupPath & "\Plugins\Gallanex Computing\CustomViewTemplates\"
            Dim templatePath As String = String.Empty
            Dim gPassword As String = String.Empty

            Select Case DirectCast(cboTemplateTypes.EditValue, TemplateType)
                Case TemplateType.Project, TemplateType.View

                    Select Case DirectCast(cboTemplateTypes.EditValue, TemplateType)
                        Case TemplateType.Project
                            ' Project templates are read from the Projects subfolder and View
                            ' templates from the Views subfolder, using the value of the selected
                            ' list item as the file name.
                            templatePath = templateLocation + "Projects\" + lstTemplates.SelectedItem.value
                        Case TemplateType.View
                            templatePath = templateLocation + "Views\" + lstTemplates.SelectedItem.value
                    End Select

                    'Get custom table list
                    Dim myCustomTableDatatable As New System.Data.DataTable("CustomTable")
                    Dim myCustomTableList As ArrayList
                    myCustomTableDatatable = New System.Data.DataTable("CustomTable")
                    ' Rows are added to this table by position, so this column order must match
                    ' the order of the values in both Rows.Add calls below.
                    myCustomTableDatatable.Columns.Add("ImportTableName", GetType(String))
                    myCustomTableDatatable.Columns.Add("isNewTable", GetType(Boolean))
                    myCustomTableDatatable.Columns.Add("TableName", GetType(String))
                    myCustomTableDatatable.Columns.Add("AddtoContacts", GetType(Boolean))
                    myCustomTableDatatable.Columns.Add("AddtoCompanies", GetType(Boolean))
                    myCustomTableDatatable.Columns.Add("AddtoGroups", GetType(Boolean))
                    myCustomTableDatatable.Columns.Add("AddtoOpportunities", GetType(Boolean))

                    Dim myEntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor = Nothing

                    myCustomTableList = New ArrayList
                    Dim CustomTableSuccessful As Boolean = False
                    ' The first read is tried with an empty password. Any exception from it, not
                    ' only a password error, is taken to mean the zip needs a password, and the
                    ' flag is set so the user is asked for one.
                    Try
                        'Check to see if a zip is password protected.
                        myCustomTableList = Classes.CustomSubEntity.GetCustomTableNamesFromSettingsZip(HostFramework, Preferences.PreferenceFolderShared, templatePath, gPassword)
                    Catch exNotPWEx As Exception
                        CustomTableSuccessful = True
                    End Try

                    If CustomTableSuccessful = True Then
                        Try
                            Dim PwDialog As New Gallanex.Common.Classes.frmEntitySettingsPassword
                            ' If the password dialog is cancelled, gPassword stays empty and the
                            ' second read runs with it anyway. On any failure of this second read,
                            ' the handler below clears templatePath, shows or logs the error and
                            ' leaves the Sub. The completion message is not shown and
                            ' LoadPreferences does not run.
                            If PwDialog.ShowDialog = DialogResult.OK Then
                                gPassword = PwDialog.getPassword
                            End If
                            myCustomTableList = Classes.CustomSubEntity.GetCustomTableNamesFromSettingsZip(HostFramework, Preferences.PreferenceFolderShared, templatePath, gPassword)
                        Catch exPWEx11 As Exception
                            templatePath = String.Empty
                            If exPWEx11.Message = "No password set." Then
                                MessageBox.Show("Please enter a password.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            ElseIf exPWEx11.Message = "Invalid password" Then
                                MessageBox.Show("Invalid password.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Else
                                LogError.Write(exPWEx11, "GetZipFile")
                            End If

                            Exit Sub

                        End Try
                    End If

                    For Each myCustomTableName As String In myCustomTableList

                        ' ParentEntity is read as bit flags, and the results go into the row by
                        ' position. Bit 1 goes to AddtoContacts, bit 4 to AddtoCompanies, bit 2 to
                        ' AddtoGroups and bit 8 to AddtoOpportunities. For example, a value of 5
                        ' sets bits 1 and 4, so only AddtoContacts and AddtoCompanies are True. A
                        ' table not yet in the database is marked as new, with all four set to
                        ' True.
                        myEntityDescriptor = Classes.CustomSubEntity.GetCustomEntityDescriptor(HostFramework, myCustomTableName)

                        If Not myEntityDescriptor Is Nothing Then
                            Dim myAC As Boolean = ((myEntityDescriptor.ParentEntity And 1) = 1)
                            Dim myAO As Boolean = ((myEntityDescriptor.ParentEntity And 4) = 4)
                            Dim myAG As Boolean = ((myEntityDescriptor.ParentEntity And 2) = 2)
                            Dim myAP As Boolean = ((myEntityDescriptor.ParentEntity And 8) = 8)
                            myCustomTableDatatable.Rows.Add(myCustomTableName.ToString, False, myCustomTableName.ToString, myAC, myAO, myAG, myAP)
                        Else
                            myCustomTableDatatable.Rows.Add(myCustomTableName.ToString, True, myCustomTableName.ToString, True, True, True, True)
                        End If

                    Next

                    ' Each collected table is validated and imported in turn. Any failed check
                    ' exits the whole Sub. Tables imported earlier in the loop stay imported, but
                    ' the tables after it, the relation tables and the completion message are all
                    ' skipped.
                    For Each CustomTableDatatableRow As DataRow In myCustomTableDatatable.Rows

                        Dim myTableParentEntity As Act.Framework.CustomEntities.ParentEntity
                        myTableParentEntity = ParentEntity.None
                        ' The import receives the parents collected above: a table already in the
                        ' database keeps its own, a new one gets all four.
                        If CBool(CustomTableDatatableRow("AddtoContacts")) Then myTableParentEntity = myTableParentEntity Or ParentEntity.Contact
                        If CBool(CustomTableDatatableRow("AddtoCompanies")) Then myTableParentEntity = myTableParentEntity Or ParentEntity.Company
                        If CBool(CustomTableDatatableRow("AddtoGroups")) Then myTableParentEntity = myTableParentEntity Or ParentEntity.Group
                        If CBool(CustomTableDatatableRow("AddtoOpportunities")) Then myTableParentEntity = myTableParentEntity Or ParentEntity.Opportunity


                        'Trim down the name AND make sure that you are not going to double up on the UCASE'ing
                        Dim CustomTableName As String = String.Empty
                        ' The name is proper-cased, stripped of invalid characters and has its
                        ' spaces removed. The result must not be empty.
                        CustomTableName = Gallanex.Common.Utilities.Strings.ProperCase(CustomTableDatatableRow("TableName"))
                        CustomTableName = Gallanex.Common.Utilities.Strings.StripInvalidCharacters(CustomTableName)
                        CustomTableName = CustomTableName.Replace(" ", "")

                        If CustomTableName = String.Empty Then
                            MessageBox.Show("Please enter the new table name.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If

                        ' The name is uppercased before the check, so "Gallanex_" in any letter
                        ' case is rejected.
                        If CustomTableName.ToUpper.Contains("GALLANEX_") Then
                            MessageBox.Show("Invalid table name. Please remove 'Gallanex_' from the custom table name.", "Installation Wizard", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If

                        ' The reserved-word checks run on the uppercased name, so they match
                        ' inside longer words in any case. For example, "MyNotes" becomes
                        ' "MYNOTES", which contains "NOTE", so the name is rejected.
                        If CustomTableName.ToUpper.Contains("OPPORTUNITY") Then
                            MessageBox.Show("Invalid table name. Please remove 'Opportunity' from the custom table name.", "Installation Wizard", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If

                        If CustomTableName.ToUpper.Contains("ACTIVITY") Then
                            MessageBox.Show("Invalid table name. Please remove 'Activity' from the custom table name.", "Installation Wizard", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If

                        If CustomTableName.ToUpper.Contains("NOTE") Then
                            MessageBox.Show("Invalid table name. Please remove 'Note' from the custom table name.", "Installation Wizard", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If

                        If CustomTableName.ToUpper.Contains("HISTORY") Then
                            MessageBox.Show("Invalid table name. Please remove 'History' from the custom table name.", "Installation Wizard", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If


                        'make sure there are no spaces.
                        If CustomTableName.ToUpper.Contains(" ") Then
                            MessageBox.Show("ACT! does not support spaces in the custom table names." & vbCr & vbCr & "Please rename your table without spaces.                                                              ", "Installation Wizard", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If


                        ' When a table of this name already exists, answering No cancels the whole
                        ' install, not just this table.
                        If Not Classes.CustomSubEntity.GetCustomEntityDescriptor(HostFramework, CustomTableName) Is Nothing Then
                            If MessageBox.Show("Custom table named '" & CustomTableName & "' already exist in this database." & vbCr & vbCr & "Do you want to re-install?", "Installation Wizard", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.No Then
                                Exit Sub
                            End If
                        End If

                        ' Answering No here skips only this table's import, and the loop goes on
                        ' to the next one. Answering Yes imports it.
                        If MessageBox.Show("Installing templates may take a minute or two. Please wait for the progress bar to complete.", "Installation Wizard", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes Then

                            Cursor.Current = Cursors.WaitCursor
                            ' DoEvents lets the wait cursor appear before the long import blocks
                            ' the UI thread.
                            Application.DoEvents()

                            ' The settings stored under ImportTableName are imported as the
                            ' normalized CustomTableName, with the parent entities collected
                            ' above. If the import returns False, the Sub exits and the remaining
                            ' tables are not imported.
                            If Not Classes.CustomSubEntity.ImportCustomTableSettings(HostFramework, _
                                                                                CustomTableDatatableRow("ImportTableName"), _
                                                                                CustomTableName, _
                                                                                String.Empty, _
                                                                                myTableParentEntity, _
                                                                                True, _
                                                                                Preferences.PreferenceFolderShared, _
                                                                                templatePath, _
                                                                                gPassword, _
                                                                                True, True, True, True, True, True, True, True, True, True, True) Then
                                Exit Sub
                            End If
                        End If


                    Next

                    ' These run once, after every table in the zip has been handled, so they are
                    ' skipped whenever any table exits the loop early.
                    CustomSubEntityRelations.addRelationTable(HostFramework)
                    CustomSubEntityRelations.addExtendedActivityTable(HostFramework)

                Case TemplateType.Table
                    ' Table templates are also taken from the Projects subfolder. They are passed
                    ' to the table definition dialog together with the current Preferences.
                    templatePath = templateLocation + "Projects\" + lstTemplates.SelectedItem.value
                    Classes.CustomSubEntity.OpenDefineEntityGallanex(HostApplication, _
                                                               HostFramework, _
                                                               Nothing, _
                                                               lstTemplates.SelectedItem.value, _
                                                               templatePath, Preferences)

                Case TemplateType.Repx

                Case TemplateType.Chart

                Case TemplateType.Pivot
                Case TemplateType.Free
                Case TemplateType.ThirdParty
            End Select
            MessageBox.Show("Installation complete.                                    ", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            LoadPreferences()
        Catch ex As Exception
            ' Password errors that escape the inner handlers are mapped here to the same messages,
            ' matched by exact message text. All other errors are logged.
            If ex.Message = "No password set." Then
                MessageBox.Show("Please enter a password.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ElseIf ex.Message = "Invalid password" Then
                MessageBox.Show("Invalid password.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                LogError.Write(ex, "btnOK_Click")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The install button is disabled first and re-enabled only for the Project, View and Table
    ''' types. For Project and View templates, a preview image is pulled from the zip and zoomed
    ''' into PictureBox1. When no image file results, the picture is cleared but the preview button
    ''' stays visible.
    ''' </summary>
    Private Sub lstTemplates_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstTemplates.SelectedIndexChanged
        Try
            If lstTemplates.SelectedItem Is Nothing Then
                uiBtnTemplateInstall.Enabled = False
                Exit Sub
            Else
                uiBtnTemplateInstall.Enabled = False
            End If

            Dim templateLocation As String = Application.StartupPath & "\Plugins\Gallanex Computing\CustomViewTemplates\"
            Select Case DirectCast(cboTemplateTypes.EditValue, TemplateType)
                Case TemplateType.Project
                    PictureBox1.Visible = True
                    uiBtnPreview.Visible = True

                    Dim ImageLocation As String = GetImageLocationFromZip(templateLocation + "Projects\" + lstTemplates.SelectedItem.value)
                    If IO.File.Exists(ImageLocation) Then
                        PictureBox1.SizeMode = PictureBoxSizeMode.Zoom
                        PictureBox1.ImageLocation = ImageLocation
                    Else
                        PictureBox1.ImageLocation = ""
                    End If
                    uiBtnTemplateInstall.Enabled = True
                Case TemplateType.View
                    PictureBox1.Visible = True
                    uiBtnPreview.Visible = True
                    Dim ImageLocation As String = GetImageLocationFromZip(templateLocation + "Views\" + lstTemplates.SelectedItem.value)

                    If IO.File.Exists(ImageLocation) Then
                        PictureBox1.SizeMode = PictureBoxSizeMode.Zoom
                        PictureBox1.ImageLocation = ImageLocation
                    Else
                        PictureBox1.ImageLocation = ""
                    End If
                    uiBtnTemplateInstall.Enabled = True
                Case TemplateType.Table
                    PictureBox1.Visible = False
                    uiBtnPreview.Visible = False
                    uiBtnTemplateInstall.Enabled = True
                Case TemplateType.Repx
                    PictureBox1.Visible = False
                    uiBtnPreview.Visible = False
                Case TemplateType.Chart
                    PictureBox1.Visible = False
                    uiBtnPreview.Visible = False
                Case TemplateType.Pivot
                    PictureBox1.Visible = False
                    uiBtnPreview.Visible = False
                Case TemplateType.Free
                    PictureBox1.Visible = False
                    uiBtnPreview.Visible = False
                Case TemplateType.ThirdParty
                    PictureBox1.Visible = False
                    uiBtnPreview.Visible = False
            End Select

        Catch ex As Exception
            LogError.Write(ex, "lstTemplates_SelectedIndexChanged")
        End Try
    End Sub

    ''' <summary>
    ''' The base path here stops one folder higher than in the install handler, so the Project and
    ''' View paths still resolve to the same Projects and Views folders. For all other types
    ''' ImageLocation stays empty, File.Exists returns False for it and "No preview available" is
    ''' shown. An existing image opens in the program the shell associates with its file type.
    ''' </summary>
    Private Sub uiBtnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnPreview.Click
        Try
            Dim templateLocation As String = Application.StartupPath & "\Plugins\Gallanex Computing\"
            Dim ImageLocation As String = String.Empty
            Select Case DirectCast(cboTemplateTypes.EditValue, TemplateType)
                Case TemplateType.Project
                    ImageLocation = GetImageLocationFromZip(templateLocation + "CustomViewTemplates\Projects\" + lstTemplates.SelectedItem.value)
                Case TemplateType.View
                    ImageLocation = GetImageLocationFromZip(templateLocation + "CustomViewTemplates\Views\" + lstTemplates.SelectedItem.value)
                Case TemplateType.Table
                Case TemplateType.Repx
                Case TemplateType.Chart
                Case TemplateType.Pivot
                Case TemplateType.Free
                Case TemplateType.ThirdParty
            End Select

            If IO.File.Exists(ImageLocation) Then
                System.Diagnostics.Process.Start(ImageLocation)
            Else
                MessageBox.Show("No preview available.", "Preview", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        Catch ex As Exception
            LogError.Write(ex, "uiBtnPreview_Click")
        End Try
    End Sub


#End Region

#End Region


End Class
