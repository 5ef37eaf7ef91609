' Partial form class whose handlers manage custom entity names, stand-alone view files, activity
' edit forms and calendar options. Unchecking the rename box puts the host's menus, navigation
' groups and tabs back to their default labels. The two desktop buttons write a one-row
' StartUpParameters dataset as XML to an .imp file the user picks. The activity edit grid is bound
' to wrapper objects built from the "Rules" table of odsTypesEditForms, and each way of toggling a
' row writes the check state into both the wrapper's Enabled and every matching isEnabled cell.
' Dialog buttons reload preferences when their dialogs close.
Partial Public Class frmAboutImpact
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex


    Private Sub UiChkbxCustomRenameViews_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles UiChkbxCustomRenameViews.CheckedChanged
        Try
            ' The name panel's Enabled state follows the checkbox, so checking it only unlocks the
            ' panel, and all the reverting below runs only on uncheck.
            pnlViewNames.Enabled = UiChkbxCustomRenameViews.Checked

            If UiChkbxCustomRenameViews.Checked = False Then
                ' RevertBack is never changed in this handler, so every rename below is asked to
                ' restore defaults rather than apply the preference text.
                Dim RevertBack As Boolean = True

                'if no attached
                If HostApplication.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then Return

                '-----------------------------------------------------------------------
                'FIRST Rename Tabs
                '-----------------------------------------------------------------------
                Gallanex.Common.Classes.ACTAPPFunctions.RenameCONTACTMenuAndView(Preferences.GetValue("ACT.Entity.Contact.Text"), HostApplication, True)
                ' Group and company renames take the preference text twice, while the contact call
                ' passes a literal True instead of RevertBack.
                Gallanex.Common.Classes.ACTAPPFunctions.RenameGROUPMenuAndView(Preferences.GetValue("ACT.Entity.Group.Text"), Preferences.GetValue("ACT.Entity.Group.Text"), HostApplication, RevertBack)
                Gallanex.Common.Classes.ACTAPPFunctions.RenameCOMPANYMenuAndView(Preferences.GetValue("ACT.Entity.Company.Text"), Preferences.GetValue("ACT.Entity.Company.Text"), HostApplication, RevertBack)
                Gallanex.Common.Classes.ACTAPPFunctions.RenameOPPORTUNITYMenuAndView(Preferences.GetValue("ACT.Entity.Opportunity.Text"), HostApplication, RevertBack)
                Gallanex.Common.Classes.ACTAPPFunctions.RenameTASKMenuAndView(Preferences.GetValue("ACT.Entity.Task.Text"), HostApplication, RevertBack)

                'rename the navigation bar
                Dim oratstudio As Object = Gallanex.Common.Classes.ACTAPPFunctions.FindControl("ultraExplorerBar1", HostApplication)

                ' oratstudio is typed Object, so Groups, Exists and Text are late-bound; each
                ' Exists test keeps a missing group key from throwing and ending the whole
                ' handler.
                If oratstudio Is Nothing = False Then
                    ' IIf is an ordinary function, so Preferences.GetValue is still evaluated on
                    ' every line even though RevertBack = True always selects the literal, e.g.
                    ' "ContactList" becomes "Contact List".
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

                ' Each RenameTABS call takes the tab key, its default caption and the custom
                ' caption, and with RevertBack True the default caption is the one wanted.
                Gallanex.Common.Classes.ACTAPPFunctions.RenameTABS("opportunityTab", "Opportunities", Preferences.GetValue("ACT.Entity.Opportunity.Text"), HostApplication, RevertBack)
                Gallanex.Common.Classes.ACTAPPFunctions.RenameTABS("activitiesTab", "Activities", Preferences.GetValue("ACT.Entity.Task.Text"), HostApplication, RevertBack)
                ' The custom caption is joined from two preferences, e.g. group "Team" and company
                ' "Firm" give "Team/Firm", matching the default "Groups/Companies" form.
                Gallanex.Common.Classes.ACTAPPFunctions.RenameTABS("groupsTab", "Groups/Companies", Preferences.GetValue("ACT.Entity.Group.Text") & "/" & Preferences.GetValue("ACT.Entity.Company.Text"), HostApplication, RevertBack)
            End If

        Catch ex As Exception
            ' Any failure is logged under "RenameMenus" and swallowed, so renames done before the
            ' failing step stay applied.
            Utilities.LogError.Write(ex, "RenameMenus")
        End Try
    End Sub

    Private Sub btnModuleDesktop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModuleDesktop.Click
        Try
            ' This is the WPF dialog, whose ShowDialog returns Nullable(Of Boolean) rather than a
            ' DialogResult.
            Dim SaveFileDialog1 As New Microsoft.Win32.SaveFileDialog()
            SaveFileDialog1.InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
            SaveFileDialog1.DefaultExt = "*.imp"
            SaveFileDialog1.Filter = "Stand-Alone Impact View|*.imp"

            Dim result As Boolean? = SaveFileDialog1.ShowDialog()

            ' An empty file name forces result to False, so nothing is written even if the dialog
            ' reported success.
            result = If(SaveFileDialog1.FileName.Length > 0, result, False)
            If result Then
                ' The row is created from the dataset's first table, so every column name set
                ' below must exist in that table or Item throws and the error is logged.
                Dim DSCreate As New Gallanex.Common.Classes.StartUpParameters
                Dim myrow As DataRow
                myrow = DSCreate.Tables(0).NewRow

                myrow.Item("padfile") = HostApplication.PADFileToOpen
                myrow.Item("username") = HostFramework.Contacts.GetMyRecord.FullName
                myrow.Item("pw") = Utilities.Security.Encrypt("")

                ' The selected module row's ViewName is upper-cased and tested in a fixed order
                ' where the first match wins, e.g. "CONTACT HISTORY" gives "Contact", not
                ' "History"; a name matching none leaves entity at the table's default.
                Dim reversemap As String = GridEXModulesv12.GetValue(GridEXModulesv12.RootTable.Columns("ViewName")).ToString().ToUpper()
                If reversemap.Contains("CONTACT") = True Then
                    myrow.Item("entity") = "Contact"
                ElseIf reversemap.Contains("GROUP") = True Then
                    myrow.Item("entity") = "Group"
                ElseIf reversemap.Contains("COMPANY") = True Then
                    myrow.Item("entity") = "Company"
                ElseIf reversemap.Contains("OPPORTUNITY") = True Then
                    myrow.Item("entity") = "Opportunity"
                ElseIf reversemap.Contains("CALENDAR") = True Then
                    myrow.Item("entity") = "Calendar"
                ElseIf reversemap.Contains("TASK") = True Then
                    myrow.Item("entity") = "Task"
                ElseIf reversemap.Contains("NOTE") = True Then
                    myrow.Item("entity") = "Note"
                ElseIf reversemap.Contains("HISTORY") = True Then
                    myrow.Item("entity") = "History"
                ElseIf reversemap.Contains("REPORT") = True Then
                    myrow.Item("entity") = "Report"
                ElseIf reversemap.Contains("CUSTOM") = True Then
                    myrow.Item("entity") = "CustomTable"
                End If

                ' Module views carry no custom table name; the tables button fills this column
                ' instead.
                myrow.Item("custom") = ""
                myrow.Item("connect") = HostFramework.CurrentACTOLEDB2
                myrow.Item("workgroupfolder") = HostFramework.SupplementalFileManager.Workgroup.Path.ToString

                DSCreate.Tables(0).Rows.Add(myrow)
                ' WriteXml creates or overwrites the chosen file with the dataset's contents.
                DSCreate.WriteXml(SaveFileDialog1.FileName)

                If MessageBox.Show("Stand-alone view was created. Open it now? ", "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    ' Process.Start with a file path opens it through the shell's association for
                    ' .imp files.
                    System.Diagnostics.Process.Start(SaveFileDialog1.FileName)
                End If
            End If

        Catch ex As Exception
            Utilities.LogError.Write(ex, "btnModuleDesktop_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the module button, except entity is always "CustomTable" and custom holds the
    ''' table name from the selected custom-table row.
    ''' </summary>
    Private Sub btnTablesDesktop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTablesDesktop.Click
        Try
            Dim SaveFileDialog1 As New Microsoft.Win32.SaveFileDialog()
            SaveFileDialog1.InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
            SaveFileDialog1.DefaultExt = "*.imp"
            SaveFileDialog1.Filter = "Stand-Alone Impact View|*.imp"

            Dim result As Boolean? = SaveFileDialog1.ShowDialog()

            result = If(SaveFileDialog1.FileName.Length > 0, result, False)
            If result Then
                Dim DSCreate As New Gallanex.Common.Classes.StartUpParameters
                Dim myrow As DataRow
                myrow = DSCreate.Tables(0).NewRow

                myrow.Item("padfile") = HostApplication.PADFileToOpen
                myrow.Item("username") = HostFramework.Contacts.GetMyRecord.FullName
                myrow.Item("pw") = Utilities.Security.Encrypt("")

                myrow.Item("entity") = "CustomTable"
                ' The chain after GetRow.DataRow is late-bound, so a missing member or no selected
                ' row raises at run time and lands in the Catch.
                myrow.Item("custom") = GridEXCustomTablesv12.GetRow.DataRow.row.item("ViewCustomTableName")

                myrow.Item("connect") = HostFramework.CurrentACTOLEDB2
                myrow.Item("workgroupfolder") = HostFramework.SupplementalFileManager.Workgroup.Path.ToString

                DSCreate.Tables(0).Rows.Add(myrow)
                DSCreate.WriteXml(SaveFileDialog1.FileName)

                If MessageBox.Show("Stand-alone view was created. Open it now? ", "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    System.Diagnostics.Process.Start(SaveFileDialog1.FileName)
                End If
            End If

        Catch ex As Exception
            Utilities.LogError.Write(ex, "btnModuleDesktop_Click")
        End Try
    End Sub

    Private Sub uiBtnManageTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnManageTablev12.Click
        Try

            ' In Impact_Suite_Go mode the user is told and the handler exits before the entity
            ' dialog opens.
            If ApplicationMode = Gallanex.Common.Utilities.GallanexEnumorators.ApplicationMode.Impact_Suite_Go Then
                MessageBox.Show("Impact Suite does not have access to modify custom tables.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If


            Gallanex.Common.Classes.CustomSubEntity.OpenDefineEntityGallanex(Me.HostApplication, Me.HostFramework, Nothing, Nothing, Nothing, Preferences)
            ' Preferences are reloaded after the dialog so the form shows any tables defined or
            ' changed there.
            LoadPreferences()

        Catch ex As Exception
            Utilities.LogError.Write(ex, "uiBtnManageTable_Click")
        End Try
    End Sub

#Region "Edit Activities"
    Private Sub BindTypesEditForms()
        Try
            ' The third argument passed here is False; the loaded dataset is kept in
            ' odsTypesEditForms because the check handlers later write isEnabled back into its
            ' "Rules" rows.
            odsTypesEditForms = Gallanex.Common.Classes.Activities.LoadActivityTypesFromXML(HostFramework, Preferences.xmlFileNameCalendarTypesEditForm, False)

            Dim myarr As New ArrayList
            Dim r As DataRow
            For Each r In odsTypesEditForms.Tables("Rules").Rows
                ' Each "Rules" row is wrapped by GridExBase, keyed on Column2; these wrappers, not
                ' the DataRows, become the grid's data objects.
                myarr.Add(Gallanex.Common.GridEx.GridExFunctions.GridExBase(GridEXActivityTypesEdit, r, 0, "Column2", Nothing))
            Next

            ' The wrappers are sorted by Column2 over indexes 0 to Count - 1 before binding, so
            ' the grid lists them in that order; an empty table passes 0 to -1.
            Utilities.Arrays.SortObjectCol(myarr, 0, myarr.Count - 1, "Column2")
            GridEXActivityTypesEdit.SetDataBinding(myarr, "")


            AddHandler GridEXActivityTypesEdit.CellValueChanged, AddressOf GridEXActivityTypesEdit_CellValueChanged
        Catch ex As Exception
            Utilities.LogError.Write(ex, "frmAbout:BindTypesEditForms")
        End Try
    End Sub
    Private Sub GridEXActivityTypesEdit_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEXActivityTypesEdit.CellValueChanged
        Try
            ' Only edits in the selector (check box) column are handled; other cell edits pass
            ' through untouched.
            If e.Column.ActAsSelector = True Then
                Dim mychecked As Boolean = False
                mychecked = GridEXActivityTypesEdit.GetRow.IsChecked
                ' The row's Key matches the Column2 value it was built from, and every Rules row
                ' with that value is updated, duplicates included, while DBNull keys are skipped.
                Dim svalue As String = GridEXActivityTypesEdit.GetRow.DataRow.Key

                CType(GridEXActivityTypesEdit.GetRow.DataRow, Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition).Enabled = mychecked

                Dim dr As DataRow
                For Each dr In Me.odsTypesEditForms.Tables("Rules").Rows
                    If dr.Item("Column2") Is System.DBNull.Value = False Then
                        If CStr(dr.Item("Column2")) = svalue Then
                            dr.Item("isEnabled") = mychecked
                        End If
                    End If
                Next

            End If

        Catch ex As Exception
            Utilities.LogError.Write(ex, "GridEXActivityTypesEdit_CellValueChanged")
        End Try
    End Sub
    Private Sub GridEXActivityTypesEdit_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEXActivityTypesEdit.DoubleClick
        Try
            ' Double-click flips the check mark itself, then syncs Enabled and isEnabled the same
            ' way CellValueChanged does.
            GridEXActivityTypesEdit.GetRow.IsChecked = Not GridEXActivityTypesEdit.GetRow.IsChecked
            CType(GridEXActivityTypesEdit.GetRow.DataRow, Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition).Enabled = GridEXActivityTypesEdit.GetRow.IsChecked

            Dim mychecked As Boolean = False
            mychecked = GridEXActivityTypesEdit.GetRow.IsChecked
            Dim svalue As String = GridEXActivityTypesEdit.GetRow.DataRow.Key

            Dim dr As DataRow
            For Each dr In Me.odsTypesEditForms.Tables("Rules").Rows
                If dr.Item("Column2") Is System.DBNull.Value = False Then
                    If CStr(dr.Item("Column2")) = svalue Then
                        dr.Item("isEnabled") = mychecked
                    End If
                End If
            Next

        Catch ex As Exception
            Utilities.LogError.Write(ex, "GridEXActivityTypesEdit_DoubleClick")
        End Try
    End Sub

    Private Sub GridEXActivityTypesEdit_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEXActivityTypesEdit.LoadingRow
        Try
            ' Only record rows carry a wrapper object; group and header rows exit before the cast.
            If e.Row.RowType <> Janus.Windows.GridEX.RowType.Record Then Exit Sub
            ' Each row's check mark is seeded from the wrapper's Enabled on load, so checks
            ' survive rebinding.
            e.Row.IsChecked = CType(e.Row.DataRow, Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition).Enabled
        Catch ex As Exception
            Utilities.LogError.Write(ex, "GridEXActivityTypesEdit_LoadingRow : ")
        End Try
    End Sub
    Private Sub GridEXActivityTypesEdit_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEXActivityTypesEdit.SelectionChanged
        Try
            ' With a selection the button names the current row, e.g. Key "Meeting" gives "Edit
            ' Meeting"; with none it is disabled and reset to "Edit".
            If GridEXActivityTypesEdit.SelectedItems.Count > 0 Then
                uiBtnActivityEditLayout.Enabled = True
                uiBtnActivityEditLayout.Text = "Edit " & CType(GridEXActivityTypesEdit.GetRow.DataRow, Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition).Key
            Else
                uiBtnActivityEditLayout.Enabled = False
                uiBtnActivityEditLayout.Text = "Edit"
            End If
        Catch ex As Exception
            Utilities.LogError.Write(ex, "GridEXActivityTypesEdit_SelectionChanged : ")
        End Try
    End Sub
    Private Sub uiBtnActivityEditLayout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnActivityEditLayout.Click
        Try
            'currnet row
            Dim i As Integer = GridEXActivityTypesEdit.Row

            'open types edit form
            UpdateDatabaseForEditActivities()

            ' The database update always runs, but the designer opens only when
            ' ExtendedCustomTablesInstalled returns True.
            If Gallanex.Common.Classes.CustomSubEntityRelations.ExtendedCustomTablesInstalled(HostFramework) Then OpenDesigner()

            GridEXActivityTypesEdit.Row = i
            GridEXActivityTypesEdit.EnsureVisible(i)

        Catch ex As Exception
            Utilities.LogError.Write(ex, "uiBtnActivityEditLayout_Click")
        End Try
    End Sub
    Private Sub uiBtnActivityUseEnhanced_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnActivityUseEnhanced.Click
        Try

            'enable/disable
            If GridEXActivityTypesEdit.GetRow.IsChecked = False Then
                ' This flips the row's check mark. Enabled and isEnabled are then written below,
                ' the same way the CellValueChanged and DoubleClick handlers do.
                GridEXActivityTypesEdit.GetRow.IsChecked = True
            Else
                GridEXActivityTypesEdit.GetRow.IsChecked = False
            End If

            ' The check state is read back after the toggle, so mychecked holds the new value
            ' written to Enabled and isEnabled.
            Dim mychecked As Boolean = GridEXActivityTypesEdit.GetRow.IsChecked
            Dim svalue As String = GridEXActivityTypesEdit.GetRow.DataRow.Key
            CType(GridEXActivityTypesEdit.GetRow.DataRow, Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition).Enabled = mychecked
            ' As in the other toggle handlers, all Rules rows whose Column2 equals the key are
            ' updated and DBNull keys skipped.
            For Each dr As DataRow In Me.odsTypesEditForms.Tables("Rules").Rows
                If dr.Item("Column2") Is System.DBNull.Value = False Then
                    If CStr(dr.Item("Column2")) = svalue Then dr.Item("isEnabled") = mychecked
                End If
            Next

        Catch ex As Exception
            Utilities.LogError.Write(ex, "uiBtnActivityUseEnhanced_Click")
        End Try
    End Sub
    Private Sub uiBtnActivityManage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnActivityManage.Click
        Try
            Dim relaodtypes As Boolean = True
            ' The manage dialog is modal with this form as owner, so LoadPreferences runs only
            ' after it closes.
            Dim f As New frmAboutManageActivity(HostApplication, HostFramework, Preferences)
            f.ShowDialog(Me)

            'reload data
            LoadPreferences()

        Catch ex As Exception
            Utilities.LogError.Write(ex, "uiBtnActivityManage_Click")
        End Try
    End Sub
#End Region


#Region "Personalization Options"

    Private Sub uiBtnActivityCalendarOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnActivityCalendarOptions.Click
        OpenCalendarOptions()
    End Sub
    Private Sub OpenCalendarOptions()
        Try
            ' The combo's selected item value must be a CustomEntityDescriptor; with nothing
            ' selected this throws and is logged under "OpenEditInterface".
            Dim item As Act.Framework.CustomEntities.CustomEntityDescriptor = cboActivityAttachedTo.SelectedItem.Value

            For Each r As Gallanex.Common.Classes.ModuleOptions.AvailViewsRow In AvailViewsDataTable.Rows
                ' Names are compared upper-cased, so "Meetings" matches "MEETINGS"; a dialog opens
                ' for each matching row in turn, and its result is not acted on.
                If r.ViewCustomTableName.ToUpper = item.Name.ToUpper Then
                    Dim f As New frmAboutImpactCalendarOptions(HostFramework, item.Name, r)
                    If (f.ShowDialog(Me) = DialogResult.Yes) Then
                    End If
                End If
            Next
        Catch ex As Exception
            Utilities.LogError.Write(ex, "OpenEditInterface")
        End Try
    End Sub
#End Region

End Class
