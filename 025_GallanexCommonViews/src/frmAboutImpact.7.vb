' Handles the settings tabs of the about form: modules, custom tables, restoring the default view
' names, and activity types. Module and custom-table rows are edited by copying the current grid
' row into a frmAboutImpactEditModule dialog, and the values are written back only when the dialog
' returns OK. The desktop buttons save a one-row StartUpParameters dataset as an .imp file. The
' activity-type grids are bound to lists built from the Rules table of a dataset loaded from XML.
' Each check-box change is copied into the bound object and back into that dataset through
' SetActivityTypeEnabled, and all paths share HostApplication, HostFramework and Preferences.
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Janus.Windows.GridEX
Imports Act.Framework
Imports Gallanex.Common.Classes.Activities
Imports Gallanex.Common.GridEx.GridExFunctions

Partial Public Class frmAboutImpact
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex


    ' Joined from frmAboutImpactAdmin: a double-click on a module, or its settings button, edits it.
    Private Sub GridEXModules_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEXModules.DoubleClick
        ' Both handlers lead to EditModule, which works on whichever row is current in
        ' GridEXModules, so a double-click and the button behave the same.
        EditModule()
    End Sub
    Private Sub btnModuleSettings_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnModuleSettings.Click
        EditModule()
    End Sub

    ' Joined from 023's copy.
    Private Sub UiChkbxCustomRenameViews_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles UiChkbxCustomRenameViews.CheckedChanged
        ' All the work sits inside one Try, so a failure in any rename step skips the renames
        ' after it and is logged under RenameMenus instead of being raised.
        Try
            ' The name panel follows the check box in both directions; only unchecking does the
            ' further work below.
            pnlViewNames.Enabled = UiChkbxCustomRenameViews.Checked

            If UiChkbxCustomRenameViews.Checked = False Then
                ' RevertBack stays True throughout, so every rename call and every IIf below picks
                ' the built-in default label over the preference text.
                Dim RevertBack As Boolean = True

                'if no attached
                If HostApplication.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then Return

                '-----------------------------------------------------------------------
                'FIRST Rename Tabs
                '-----------------------------------------------------------------------
                Gallanex.Common.Classes.ACTAPPFunctions.RenameCONTACTMenuAndView(Preferences.GetValue("ACT.Entity.Contact.Text"), HostApplication, True)
                ' The group and company renames pass the preference text twice, where contact,
                ' opportunity and task pass it once.
                Gallanex.Common.Classes.ACTAPPFunctions.RenameGROUPMenuAndView(Preferences.GetValue("ACT.Entity.Group.Text"), Preferences.GetValue("ACT.Entity.Group.Text"), HostApplication, RevertBack)
                Gallanex.Common.Classes.ACTAPPFunctions.RenameCOMPANYMenuAndView(Preferences.GetValue("ACT.Entity.Company.Text"), Preferences.GetValue("ACT.Entity.Company.Text"), HostApplication, RevertBack)
                Gallanex.Common.Classes.ACTAPPFunctions.RenameOPPORTUNITYMenuAndView(Preferences.GetValue("ACT.Entity.Opportunity.Text"), HostApplication, RevertBack)
                Gallanex.Common.Classes.ACTAPPFunctions.RenameTASKMenuAndView(Preferences.GetValue("ACT.Entity.Task.Text"), HostApplication, RevertBack)

                'rename the navigation bar
                Dim oratstudio As Object = Gallanex.Common.Classes.ACTAPPFunctions.FindControl("ultraExplorerBar1", HostApplication)

                ' FindControl returns an Object, so the Groups calls below are late-bound; when no
                ' control is found the navigation bar is left as it is.
                If oratstudio Is Nothing = False Then
                    ' Each group is renamed only when its key exists. IIf evaluates both branches,
                    ' so Preferences.GetValue is still called here even though RevertBack selects
                    ' the literal. With RevertBack False, a contact text of Client would give
                    ' Client and Client List.
                    If oratstudio.Groups.Exists("Contacts") = True Then oratstudio.Groups("Contacts").Text = IIf(RevertBack = True, "Contacts", Preferences.GetValue("ACT.Entity.Contact.Text"))
                    If oratstudio.Groups.Exists("ContactList") = True Then oratstudio.Groups("ContactList").Text = IIf(RevertBack = True, "Contact List", Preferences.GetValue("ACT.Entity.Contact.Text") & " List")
                    If oratstudio.Groups.Exists("Companies") = True Then oratstudio.Groups("Companies").Text = IIf(RevertBack = True, "Companies", Preferences.GetValue("ACT.Entity.Company.Text"))
                    If oratstudio.Groups.Exists("CompaniesList") = True Then oratstudio.Groups("CompaniesList").Text = IIf(RevertBack = True, "Company List", Preferences.GetValue("ACT.Entity.Company.Text") & " List")
                    If oratstudio.Groups.Exists("Groups") = True Then oratstudio.Groups("Groups").Text = IIf(RevertBack = True, "Groups", Preferences.GetValue("ACT.Entity.Group.Text"))
                    If oratstudio.Groups.Exists("GroupsList") = True Then oratstudio.Groups("GroupsList").Text = IIf(RevertBack = True, "Group List", Preferences.GetValue("ACT.Entity.Group.Text") & " List")
                    If oratstudio.Groups.Exists("Opportunities") = True Then oratstudio.Groups("Opportunities").Text = IIf(RevertBack = True, "Opportunities", Preferences.GetValue("ACT.Entity.Opportunity.Text"))
                    If oratstudio.Groups.Exists("OpportunitiesList") = True Then oratstudio.Groups("OpportunitiesList").Text = IIf(RevertBack = True, "Opportunity List", Preferences.GetValue("ACT.Entity.Opportunity.Text") & " List")
                    If oratstudio.Groups.Exists("TaskList") = True Then oratstudio.Groups("TaskList").Text = IIf(RevertBack = True, "Task List", Preferences.GetValue("ACT.Entity.Task.Text") & " List")
                End If

                ' Tab renames come last; each call gets the tab key, its default caption and the
                ' preference caption.
                Gallanex.Common.Classes.ACTAPPFunctions.RenameTABS("opportunityTab", "Opportunities", Preferences.GetValue("ACT.Entity.Opportunity.Text"), HostApplication, RevertBack)
                Gallanex.Common.Classes.ACTAPPFunctions.RenameTABS("activitiesTab", "Activities", Preferences.GetValue("ACT.Entity.Task.Text"), HostApplication, RevertBack)
                ' For groupsTab the preference caption joins two texts with a slash, so Team and
                ' Firm would give Team/Firm.
                Gallanex.Common.Classes.ACTAPPFunctions.RenameTABS("groupsTab", "Groups/Companies", Preferences.GetValue("ACT.Entity.Group.Text") & "/" & Preferences.GetValue("ACT.Entity.Company.Text"), HostApplication, RevertBack)
            End If

        Catch ex As Exception
            Utilities.LogError.Write(ex, "RenameMenus")
        End Try
    End Sub

    ''' <summary>
    ''' Reads every setting from the current row of GridEXModules by column name. A DBNull in one of
    ''' the check-box columns fails the Boolean conversion, so the outer Catch logs it and the
    ''' dialog never opens.
    ''' </summary>
    Private Sub EditModule()
        Try
            Dim dlg As New frmAboutImpactEditModule
            dlg.chkListView.EditValue = Me.GridEXModules.GetValue(Me.GridEXModules.RootTable.Columns("ListView"))
            dlg.chkMultiMonitor.EditValue = Me.GridEXModules.GetValue(Me.GridEXModules.RootTable.Columns("MultiMonitor"))
            dlg.chkContact.Checked = Me.GridEXModules.GetValue(Me.GridEXModules.RootTable.Columns("ContactDetails"))
            dlg.chkCompany.Checked = Me.GridEXModules.GetValue(Me.GridEXModules.RootTable.Columns("CompanyDetails"))
            dlg.chkGroup.Checked = Me.GridEXModules.GetValue(Me.GridEXModules.RootTable.Columns("GroupDetails"))
            dlg.chkOpportunity.Checked = Me.GridEXModules.GetValue(Me.GridEXModules.RootTable.Columns("OppDetails"))
            ' Info is the fallback colour, kept when ViewColor is DBNull or when the inner
            ' conversion fails.
            dlg.ColorEdit1.Color = SystemColors.Info

            If Me.GridEXModules.GetValue(Me.GridEXModules.RootTable.Columns("ViewColor")) Is DBNull.Value = False Then
                Try
                    ' ViewColor holds the integer that Color.ToArgb writes back below, so FromArgb
                    ' restores the same colour; for example, -16776961 round-trips to opaque blue.
                    dlg.ColorEdit1.Color = Color.FromArgb(CInt(Me.GridEXModules.GetValue(Me.GridEXModules.RootTable.Columns("ViewColor"))))
                Catch ex As Exception
                    LogError.Write(ex, "ViewColor")
                End Try
            End If

            ' Cancel writes nothing to the grid. OK overwrites all seven columns, including the
            ' ones the user did not change.
            If dlg.ShowDialog = DialogResult.OK Then
                Me.GridEXModules.SetValue(Me.GridEXModules.RootTable.Columns("ListView"), dlg.chkListView.EditValue)
                Me.GridEXModules.SetValue(Me.GridEXModules.RootTable.Columns("MultiMonitor"), dlg.chkMultiMonitor.EditValue)
                Me.GridEXModules.SetValue(Me.GridEXModules.RootTable.Columns("ContactDetails"), dlg.chkContact.Checked)
                Me.GridEXModules.SetValue(Me.GridEXModules.RootTable.Columns("CompanyDetails"), dlg.chkCompany.Checked)
                Me.GridEXModules.SetValue(Me.GridEXModules.RootTable.Columns("GroupDetails"), dlg.chkGroup.Checked)
                Me.GridEXModules.SetValue(Me.GridEXModules.RootTable.Columns("OppDetails"), dlg.chkOpportunity.Checked)
                ' The colour is stored as a signed ARGB integer so that CInt can read it back when
                ' the dialog next opens.
                Me.GridEXModules.SetValue(Me.GridEXModules.RootTable.Columns("ViewColor"), dlg.ColorEdit1.Color.ToArgb)
            End If
        Catch ex As Exception
            LogError.Write(ex, "EditModule")
        End Try
    End Sub
    ''' <summary>
    ''' Builds a launch file for the current module row: one StartUpParameters row saved as XML
    ''' wherever the user chooses, starting on the desktop.
    ''' </summary>
    Private Sub btnModuleDesktop_Click(sender As System.Object, e As System.EventArgs) Handles btnModuleDesktop.Click
        Try
            Dim dlg As New SaveFileDialog

            dlg.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
            dlg.DefaultExt = "*.imp"
            dlg.Filter = "Stand-Alone Impact View|*.imp"

            ' And does not short-circuit, so both conditions are evaluated; an empty FileName
            ' skips the whole export.
            If dlg.ShowDialog() = Windows.Forms.DialogResult.OK And dlg.FileName.Length > 0 Then
                Dim MyDataset As New StartUpParameters
                Dim row As DataRow = MyDataset.Tables(0).NewRow

                ' The connection details come from the running session: the open PAD file, the
                ' current user's own contact name, the OLE DB connection string and the workgroup
                ' folder path.
                row("padfile") = Me.HostApplication.PADFileToOpen
                row("username") = Me.HostFramework.Contacts.GetMyRecord.FullName
                row("pw") = Security.Encrypt("")
                Dim ViewName As String = GridEXModules.GetValue(GridEXModules.RootTable.Columns("ViewName")).ToString.ToUpper
                ' The entity is chosen from the upper-cased ViewName by the first keyword found,
                ' so the order matters: a view named Contact History yields Contact, not History.
                ' If no keyword matches, entity stays unset in the row.
                If ViewName.Contains("CONTACT") Then
                    row("entity") = "Contact"
                ElseIf ViewName.Contains("GROUP") Then
                    row("entity") = "Group"
                ElseIf ViewName.Contains("COMPANY") Then
                    row("entity") = "Company"
                ElseIf ViewName.Contains("OPPORTUNITY") Then
                    row("entity") = "Opportunity"
                ElseIf ViewName.Contains("CALENDAR") Then
                    row("entity") = "Calendar"
                ElseIf ViewName.Contains("TASK") Then
                    row("entity") = "Task"
                ElseIf ViewName.Contains("NOTE") Then
                    row("entity") = "Note"
                ElseIf ViewName.Contains("HISTORY") Then
                    row("entity") = "History"
                ElseIf ViewName.Contains("REPORT") Then
                    row("entity") = "Report"
                ElseIf ViewName.Contains("CUSTOM") Then
                    row("entity") = "CustomTable"
                End If

                ' custom is filled only for custom-table exports; see btnTablesDesktop_Click.
                row("custom") = ""

                row("connect") = Me.HostFramework.CurrentACTOLEDB2
                row("workgroupfolder") = Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString
                MyDataset.Tables(0).Rows.Add(row)
                ' The file is written before the user is asked to open it, so answering No still
                ' leaves the .imp file on disk.
                MyDataset.WriteXml(dlg.FileName)


                Dim answer As DialogResult
                answer = MessageBox.Show("Stand-alone view was created. Open it now? ", "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)

                If answer = Windows.Forms.DialogResult.Yes Then
                    ' Process.Start on a file path opens it with whatever program the shell
                    ' associates with .imp.
                    Process.Start(dlg.FileName)
                End If

            End If
        Catch ex As Exception
            LogError.Write(ex, "btnModuleDesktop_Click")
        End Try
    End Sub
    Private Sub btnTableSettings_Click(sender As System.Object, e As System.EventArgs) Handles btnTableSettings.Click
        EditTable()
    End Sub
    Private Sub GridEXCustomTables_DoubleClick(sender As System.Object, e As System.EventArgs) Handles GridEXCustomTables.DoubleClick
        EditTable()
    End Sub
    ''' <summary>
    ''' Works like EditModule but for GridEXCustomTables: the dialog is built around the row's
    ''' ViewCustomTableName, with extra steps for the entity descriptor, the display name and the
    ''' row icon.
    ''' </summary>
    Private Sub EditTable()
        Try
            Dim dlg As New frmAboutImpactEditModule(Me.HostApplication, Me.HostFramework, Me.GridEXCustomTables.GetRow.DataRow.row.Item("ViewCustomTableName"), Me.Preferences)
            dlg.chkListView.EditValue = Me.GridEXCustomTables.GetValue(Me.GridEXCustomTables.RootTable.Columns("ListView"))
            dlg.chkMultiMonitor.EditValue = Me.GridEXCustomTables.GetValue(Me.GridEXCustomTables.RootTable.Columns("MultiMonitor"))
            dlg.chkContact.Checked = Me.GridEXCustomTables.GetValue(Me.GridEXCustomTables.RootTable.Columns("ContactDetails"))
            dlg.chkCompany.Checked = Me.GridEXCustomTables.GetValue(Me.GridEXCustomTables.RootTable.Columns("CompanyDetails"))
            dlg.chkGroup.Checked = Me.GridEXCustomTables.GetValue(Me.GridEXCustomTables.RootTable.Columns("GroupDetails"))
            dlg.chkOpportunity.Checked = Me.GridEXCustomTables.GetValue(Me.GridEXCustomTables.RootTable.Columns("OppDetails"))

            Dim cred As Act.Framework.CustomEntities.CustomEntityDescriptor
            ' The descriptor is looked up by the same table name, and its ParentEntity flags
            ' decide which parent check boxes the dialog shows.
            cred = CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, CStr(Me.GridEXCustomTables.GetRow.DataRow("ViewCustomTableName")))

            ' ParentEntity is tested as bit flags: 1 contact, 2 group, 4 company, 8 opportunity. A
            ' value of 5 gives 5 And 1 = 1 and 5 And 4 = 4, so Contact and Company show, while
            ' Group and Opportunity (both 0) are hidden. Hidden boxes still hold their grid values
            ' and are written back on OK.
            If (CInt(cred.ParentEntity) And 1) = 1 Then
                dlg.chkContact.Visible = True
            Else
                dlg.chkContact.Visible = False
            End If

            If (CInt(cred.ParentEntity) And 4) = 4 Then
                dlg.chkCompany.Visible = True
            Else
                dlg.chkCompany.Visible = False
            End If

            If (CInt(cred.ParentEntity) And 2) = 2 Then
                dlg.chkGroup.Visible = True
            Else
                dlg.chkGroup.Visible = False
            End If

            If (CInt(cred.ParentEntity) And 8) = 8 Then
                dlg.chkOpportunity.Visible = True
            Else
                dlg.chkOpportunity.Visible = False
            End If

            dlg.ColorEdit1.Color = SystemColors.Info
            ' Same colour fallback as EditModule: Info, unless ViewColor is present and converts.
            If Me.GridEXCustomTables.GetValue(Me.GridEXCustomTables.RootTable.Columns("ViewColor")) Is DBNull.Value = False Then
                Try
                    dlg.ColorEdit1.Color = Color.FromArgb(CInt(Me.GridEXCustomTables.GetValue(Me.GridEXCustomTables.RootTable.Columns("ViewColor"))))
                Catch ex As Exception
                    LogError.Write(ex, "ViewColor")
                End Try
            End If

            ' The display name can be edited, while the internal name is only shown and is never
            ' written back.
            dlg.txtDisplayName.Text = cred.DisplayName
            dlg.txtName.Text = cred.Name

            If dlg.ShowDialog = DialogResult.OK Then
                ' On OK the same seven columns as in EditModule are written back, this time to the
                ' custom-table row.
                Me.GridEXCustomTables.SetValue(Me.GridEXCustomTables.RootTable.Columns("ListView"), dlg.chkListView.EditValue)
                Me.GridEXCustomTables.SetValue(Me.GridEXCustomTables.RootTable.Columns("MultiMonitor"), dlg.chkMultiMonitor.EditValue)
                Me.GridEXCustomTables.SetValue(Me.GridEXCustomTables.RootTable.Columns("ContactDetails"), dlg.chkContact.Checked)
                Me.GridEXCustomTables.SetValue(Me.GridEXCustomTables.RootTable.Columns("CompanyDetails"), dlg.chkCompany.Checked)
                Me.GridEXCustomTables.SetValue(Me.GridEXCustomTables.RootTable.Columns("GroupDetails"), dlg.chkGroup.Checked)
                Me.GridEXCustomTables.SetValue(Me.GridEXCustomTables.RootTable.Columns("OppDetails"), dlg.chkOpportunity.Checked)
                Me.GridEXCustomTables.SetValue(Me.GridEXCustomTables.RootTable.Columns("ViewColor"), dlg.ColorEdit1.Color.ToArgb)


                ' The framework is updated only when the display name has really changed, by
                ' comparing the descriptor's old value with the text box.
                If cred.DisplayName.ToString <> dlg.txtDisplayName.Text.ToString Then
                    CustomSubEntity.UpdateDisplayName(Me.HostFramework,
                                                      cred,
                                                      dlg.txtDisplayName.Text)
                End If

                ' The row icon is first reset to the embedded custom-table bitmap, so that bitmap
                ' stays if the picture below is missing or fails to load.
                Dim bmp As System.Drawing.Bitmap = Nothing : bmp = Images.GetEmbeddedBitmapTransparent("NavBarCustomTable.bmp")
                Me.GridEXCustomTables.GetRow.Cells("img").Image = bmp

                Try
                    ' The picture is looked up as
                    ' "<workgroup>\Gallanex\Toolkit\<ViewName>.jpg".
                    Dim path As String = Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\" & Me.GridEXCustomTables.GetValue(Me.GridEXCustomTables.RootTable.Columns("ViewName")).ToString & ".jpg"
                    Dim file As String = path
                    If System.IO.File.Exists(file) = True Then
                        ' Reading through a FileStream inside Using blocks releases the file once
                        ' the image is converted. The 32-bit image is turned into a 16-bit one
                        ' before it replaces the icon, and any error here is swallowed, leaving
                        ' the embedded bitmap.
                        Using fs = New System.IO.FileStream(path, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                            Using full = CType(System.Drawing.Image.FromStream(fs), System.Drawing.Bitmap)
                                Me.GridEXCustomTables.GetRow.Cells("img").Image = Images.ConvertBitmap32toBitmap16(full)
                            End Using
                        End Using
                    End If
                Catch ex As Exception
                End Try

                ' LoadPreferences runs only after OK, once all grid writes and the display-name
                ' update are done.
                LoadPreferences()
            End If
        Catch ex As Exception
            LogError.Write(ex, "EditModule")
        End Try

    End Sub
    ''' <summary>
    ''' Same export as btnModuleDesktop_Click, except that entity is fixed to CustomTable and custom
    ''' carries the row's ViewCustomTableName, so the file names one particular table.
    ''' </summary>
    Private Sub btnTablesDesktop_Click(sender As System.Object, e As System.EventArgs) Handles btnTablesDesktop.Click
        Try
            Dim dlg As New SaveFileDialog

            dlg.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
            dlg.DefaultExt = "*.imp"
            dlg.Filter = "Stand-Alone Impact View|*.imp"

            ' As in the module export, And evaluates both tests, and an empty FileName skips
            ' everything.
            If dlg.ShowDialog() = Windows.Forms.DialogResult.OK And dlg.FileName.Length > 0 Then
                Dim MyDataset As New StartUpParameters
                Dim row As DataRow = MyDataset.Tables(0).NewRow

                row("padfile") = Me.HostApplication.PADFileToOpen
                row("username") = Me.HostFramework.Contacts.GetMyRecord.FullName
                row("pw") = Security.Encrypt("")

                row("entity") = "CustomTable"
                row("custom") = Me.GridEXCustomTables.GetRow.DataRow.row.Item("ViewCustomTableName")

                row("connect") = Me.HostFramework.CurrentACTOLEDB2
                row("workgroupfolder") = Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString
                MyDataset.Tables(0).Rows.Add(row)
                MyDataset.WriteXml(dlg.FileName)

                Dim answer As DialogResult
                answer = MessageBox.Show("Stand-alone view was created. Open it now? ", "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)

                If answer = Windows.Forms.DialogResult.Yes Then
                    Process.Start(dlg.FileName)
                End If

            End If
        Catch ex As Exception
            LogError.Write(ex, "btnModuleDesktop_Click")
        End Try
    End Sub
    Private Sub uiBtnManageTable_Click(sender As System.Object, e As System.EventArgs) Handles uiBtnManageTable.Click
        Try
            ' ApplicationMode 1 blocks editing with a message; any other mode opens the
            ' custom-table definer and then calls LoadPreferences.
            If ApplicationMode = 1 Then
                MessageBox.Show("Impact Suite does not have access to modify custom tables.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                CustomSubEntity.OpenDefineEntityGallanex(Me.HostApplication, Me.HostFramework, Nothing, Nothing, Nothing, Me.Preferences)
                LoadPreferences()
            End If
        Catch ex As Exception
            LogError.Write(ex, "uiBtnManageTable_Click")
        End Try

    End Sub


    '   ------------------------------------- ACTIVITY TYPES

    Private Sub BindTypesEditForms()
        Try
            ' odsTypesEditForms is kept in a field because SetActivityTypeEnabled later writes
            ' isEnabled back into its Rules table.
            Me.odsTypesEditForms = LoadActivityTypesFromXML(Me.HostFramework, Me.Preferences.xmlFileNameCalendarTypesEditForm, False)

            Dim MyGenericFieldsTable As DataTable = odsTypesEditForms.Tables("Rules")
            Dim MyArrayListt As New ArrayList

            For Each row As DataRow In MyGenericFieldsTable.Rows
                ' GridExBase wraps each Rules row with Column2 as its key field. The grid is bound
                ' to these wrappers, not to the DataTable, which is why check changes must be
                ' copied back by hand.
                MyArrayListt.Add(GridExBase(Me.GridEXActivityTypesEdit, row, 0, "Column2", Nothing))
            Next

            ' Sorts by Column2 across the whole list, from index 0 through Count - 1 inclusive.
            Utilities.Arrays.SortObjectCol(MyArrayListt, 0, MyArrayListt.Count - 1, "Column2")
            Me.GridEXActivityTypesEdit.SetDataBinding(MyArrayListt, "")
            AddHandler Me.GridEXActivityTypesEdit.CellValueChanged, AddressOf Me.GridEXActivityTypesEdit_CellValueChanged
        Catch ex As Exception
            LogError.Write(ex, "frmAbout:BindTypesEditForms")
        End Try
    End Sub
    ''' <summary>
    ''' Counterpart of BindTypesEditForms for the project-tracking grid; its dataset is kept in
    ''' odsTypesProjects for later write-back.
    ''' </summary>
    Private Sub BindTypesProjects()
        Try
            Me.odsTypesProjects = LoadActivityTypesFromXML(Me.HostFramework, Me.Preferences.xmlFileNameCalendarTypesProjects, False)

            Dim MyGenericFieldsTable As DataTable = odsTypesProjects.Tables("Rules")
            Dim MyArrayListt As New ArrayList

            For Each row As DataRow In MyGenericFieldsTable.Rows
                MyArrayListt.Add(GridExBase(Me.GridEXActivityTypesProjects, row, 0, "Column2", Nothing))
            Next

            ' Unlike the edit-forms list, this one is sorted by SortID, so its display order does
            ' not follow the key in Column2.
            Utilities.Arrays.SortObjectCol(MyArrayListt, 0, MyArrayListt.Count - 1, "SortID")
            Me.GridEXActivityTypesProjects.SetDataBinding(MyArrayListt, "")
            ' GridEXActivityTypesProjects_CellValueChanged has no Handles clause, so this
            ' AddHandler is what connects it to the grid.
            AddHandler Me.GridEXActivityTypesProjects.CellValueChanged, AddressOf Me.GridEXActivityTypesProjects_CellValueChanged
        Catch ex As Exception
            LogError.Write(ex, "frmAbout:BindTypesProjects")
        End Try
    End Sub

    Private Sub GridEXActivityTypesProjects_LoadingRow(sender As System.Object, e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEXActivityTypesProjects.LoadingRow
        Try
            If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                Dim row As myGridEXFormatCondition = e.Row.DataRow
                ' The check box is restored from the wrapper's Enabled each time a record row
                ' loads, which is why SetActivityTypeEnabled must update Enabled too.
                e.Row.IsChecked = row.Enabled
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEXActivityTypesProjects_LoadingRow : ")
        End Try

    End Sub

    Private Sub GridEXActivityTypesProjectsMath_LoadingRow(sender As System.Object, e As Janus.Windows.GridEX.RowLoadEventArgs)

        Try
            If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then

            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEXActivityTypesProjectsMath_LoadingRow : ")
        End Try

    End Sub
    Private Sub GridEXActivityTypesProjects_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)
        Try
            ' Only the selector column maps to the enabled state; edits to other cells are ignored
            ' here.
            If e.Column.ActAsSelector Then
                SetActivityTypeEnabled(Me.GridEXActivityTypesProjects, Me.odsTypesProjects, Me.GridEXActivityTypesProjects.GetRow.IsChecked)
            End If

        Catch ex As Exception
            LogError.Write(ex, "GridEXActivityTypesProjects : ")
        End Try
    End Sub
    Private Sub GridEXActivityTypesEdit_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEXActivityTypesEdit.CellValueChanged
        Try
            If e.Column.ActAsSelector Then
                ' Same sync as for the projects grid, but against odsTypesEditForms.
                SetActivityTypeEnabled(Me.GridEXActivityTypesEdit, Me.odsTypesEditForms, Me.GridEXActivityTypesEdit.GetRow.IsChecked)
            End If

        Catch ex As Exception
            LogError.Write(ex, "GridEXActivityTypesEdit_CellValueChanged")
        End Try
    End Sub

    Private Sub GridEXActivityTypesEdit_DoubleClick(sender As System.Object, e As System.EventArgs) Handles GridEXActivityTypesEdit.DoubleClick
        Try
            'Switch Disabled setting
            Me.GridEXActivityTypesEdit.GetRow.IsChecked = Not Me.GridEXActivityTypesEdit.GetRow.IsChecked
            ' The check box is toggled first and its new state is then passed on, so a
            ' double-click flips the type just as clicking the box would.
            SetActivityTypeEnabled(Me.GridEXActivityTypesEdit, Me.odsTypesEditForms, Me.GridEXActivityTypesEdit.GetRow.IsChecked)

        Catch ex As Exception
            LogError.Write(ex, "GridEXActivityTypesEdit_DoubleClick")
        End Try
    End Sub
    ''' <summary>
    ''' Writes the check state of the grid's current row into the bound object and into the matching
    ''' Rules rows of Types. Callers handle errors, e.g. when there is no current row.
    ''' </summary>
    Private Sub SetActivityTypeEnabled(ByVal Grid As Janus.Windows.GridEX.GridEX, ByVal Types As DataSet, ByVal Value As Boolean)
        ' Keep the bound object's Enabled in step with the check box, because LoadingRow
        ' restores IsChecked from it each time the row is loaded. Without this, a redraw would
        ' undo the change.
        CType(Grid.GetRow.DataRow, myGridEXFormatCondition).Enabled = Value

        'mirror value in table used to define code to enable disable strings
        Dim ActivityTypeKey As String = Grid.GetRow.DataRow.Key

        ' Every Rules row whose Column2 equals the wrapper's Key is updated, so duplicate keys all
        ' change together; if none match, only the grid object changes.
        For Each Drow As DataRow In Types.Tables("Rules").Rows
            ' AndAlso skips DBNull rows before the equality test, so that comparison never sees
            ' DBNull.
            If Drow("Column2") IsNot DBNull.Value AndAlso Drow("Column2") = ActivityTypeKey Then
                Drow("isEnabled") = Value
            End If
        Next
    End Sub
    Private Sub GridEXActivityTypesProjects_DoubleClick(sender As System.Object, e As System.EventArgs) Handles GridEXActivityTypesProjects.DoubleClick
        Try
            ' While the tracking grid is disabled, a double-click offers to turn on the master
            ' switch instead of toggling a row. The default button is No, and the row itself is
            ' left unchanged in this branch.
            If GridEXActivityTypesProjects.Enabled = False Then
                Dim answer As DialogResult
                answer = MessageBox.Show("Turn on activity tracking feature?", "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                If answer = Windows.Forms.DialogResult.Yes Then
                    chkProjectMasterSwitch.Checked = True ' Set to on
                End If
            Else

                ' Same toggle-then-sync order as in the edit-forms grid.
                Me.GridEXActivityTypesProjects.GetRow.IsChecked = Not Me.GridEXActivityTypesProjects.GetRow.IsChecked
                SetActivityTypeEnabled(Me.GridEXActivityTypesProjects, Me.odsTypesProjects, Me.GridEXActivityTypesProjects.GetRow.IsChecked)

            End If

        Catch ex As Exception
            LogError.Write(ex, "GridEXActivityTypesProjects_DoubleClick")
        End Try
    End Sub
    Private Sub GridEXActivityTypesEdit_LoadingRow(sender As System.Object, e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEXActivityTypesEdit.LoadingRow
        Try
            If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                Dim row As myGridEXFormatCondition = e.Row.DataRow
                ' Same restore as in the projects grid: IsChecked comes from the wrapper's
                ' Enabled.
                e.Row.IsChecked = row.Enabled
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEXActivityTypesEdit_LoadingRow : ")
        End Try

    End Sub
    Private Sub GridEXActivityTypesEdit_SelectionChanged(sender As System.Object, e As System.EventArgs) Handles GridEXActivityTypesEdit.SelectionChanged
        Try
            ' The button caption names the current row's key, for example Edit Meeting; with no
            ' selection the button is disabled and reads just Edit.
            If GridEXActivityTypesEdit.SelectedItems.Count > 0 Then ' row is selected
                uiBtnActivityEditLayout.Enabled = True
                uiBtnActivityEditLayout.Text = "Edit " & CType(GridEXActivityTypesEdit.GetRow.DataRow, myGridEXFormatCondition).Key
            Else
                uiBtnActivityEditLayout.Enabled = False
                uiBtnActivityEditLayout.Text = "Edit"
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEXActivityTypesEdit_SelectionChanged : ")
        End Try


    End Sub

End Class
