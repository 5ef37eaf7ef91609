' This part of the form keeps a custom-table editor in step with one of two modes chosen by isNew:
' browsing and editing existing custom sub-entities, or defining a new table from a template.
' RefreshGUI is the hub. It rebuilds the table drop-down, reloads the "Schema" table of
' dsStructure from the selected entity descriptor or from the template, toggles panels and task
' links, and rebinds GridEX1. SaveView, the field methods and SetIsDirty call it again after a
' change succeeds. SaveView validates the typed name, creates the sub-entity from the template
' schema, registers a row in the "CustomViews" table of dsEntities and sets preferences, then
' clears isNew before refreshing. The field methods act on the single selected grid row through
' its "FieldDescriptor" or "SecurityFieldDescriptor" column, and the refresh, save and field
' methods log caught exceptions to LogError instead of rethrowing them.
#Region "Imports"
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes.Objects
#End Region

Partial Public Class frmEntityDefine
    Inherits System.Windows.Forms.Form

#Region "Declarations"

#End Region

#Region "Views Pane Methods"
    'Views Pane Methods
    Private Sub RefreshGUI()
        ' Rebuilds the whole form from isNew, EntityDescriptor and the host framework, and is
        ' rerun after every successful save or field change, so any label, panel, link state or
        ' grid binding a caller sets beforehand can be overwritten here.
        Try
            ' The combo index and grid row are captured before anything is rebuilt so the
            ' edit-mode path can restore them at the end; e.g. if row 3 was selected and the
            ' refreshed grid has 5 rows, row 3 is reselected, but with only 2 rows the grid keeps
            ' its own choice.
            Dim selectedIndex As Integer = Me.uicboCustomTables.SelectedIndex
            Dim SelectedRow As Integer = GridEX1.Row


            'Stop the events from hapening.
            RemoveHandler Me.uicboCustomTables.SelectedIndexChanged, AddressOf uicboCustomTables_SelectedIndexChanged

            ' The SelectedIndexChanged handler was detached just above because the Clear, AddRange
            ' and SelectedIndex calls below would otherwise raise it mid-rebuild; it is
            ' re-attached only on the edit-mode paths near the end, so in new-table mode it stays
            ' detached.
            If _EntityDescriptor Is Nothing = False Then
                setParentEntities(_EntityDescriptor.ParentEntity)
            Else
                setParentEntities(Act.Framework.CustomEntities.ParentEntity.None)
            End If

            ' Clearing the rows first means that if no descriptor is found below, the grid binds
            ' an empty schema rather than the previous table's fields.
            If Not dsStructure Is Nothing Then
                dsStructure.Tables("Schema").Rows.Clear()
            End If

            If isNew = False Then


                'Set the label info 
                lblTop.Text = "Create, edit, or delete custom tables and fields"
                lblTop.ForeColor = SystemColors.Highlight
                lblTopDescription.Text = "Create a new field, or select a field from the list to edit or delete. Select the desired action in the Field Tasks menu to the left."

                'Check all interface options
                For i As Integer = 0 To chklstDisplayIn.Items.Count - 1
                    ' In edit mode every interface option is checked regardless of the selected
                    ' table.
                    chklstDisplayIn.SetItemChecked(i, True)
                Next

                ' The list is reloaded only when its item count differs from the host's sub-entity
                ' count; e.g. 3 sub-entities plus the added Contact entry give 4 items, so the
                ' next call compares 4 with 3 and reloads again, and likewise when the relation
                ' table is removed.
                If Me.uicboCustomTables.Items.Count <> HostFramework.CustomEntities.GetCustomSubEntities.Length Then
                    Me.uicboCustomTables.Items.Clear()
                    Me.uicboCustomTables.Items.AddRange(HostFramework.CustomEntities.GetCustomSubEntities())
                    If SupportParentEntities Then Me.uicboCustomTables.Items.Add(New ObjectNamed(GallanexEnumorators.ParentEntity.Contact, "Contact"))
                    ' The relation table stays in the list only while the display-errors file
                    ' exists. Exit For after Remove is needed because changing Items while a For
                    ' Each enumerates it throws on the next iteration.
                    If Not IO.File.Exists(LogError.DisplayErrorsFileName) Then
                        'Remove the gallanex relation table.
                        For Each obj As Object In Me.uicboCustomTables.Items
                            Dim ced As CustomEntityDescriptor = TryCast(obj, CustomEntityDescriptor)
                            If ced IsNot Nothing AndAlso ced.Name.ToString.ToUpper = ACTData.GALLANEX_RELATION_ENTITY_NAME.ToString.ToUpper Then
                                Me.uicboCustomTables.Items.Remove(ced)
                                Exit For
                            End If
                        Next
                    End If

                    ' With Sorted set, combo positions no longer follow the order returned by
                    ' GetCustomSubEntities, which is why the selection below is found by name
                    ' rather than by position.
                    Me.uicboCustomTables.DisplayMember = "Displayname"
                    Me.uicboCustomTables.Sorted = True

                End If


                If Not EntityDescriptor Is Nothing Then
                    ' The descriptor is fetched again by name so that fields changed since it was
                    ' cached show up; if this yields Nothing the grid is not repopulated here.
                    EntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, EntityDescriptor.Name)
                End If

                'Populate the Grid with the dsstructure
                If Not EntityDescriptor Is Nothing Then
                    ' With SupportSecurity, a FieldDescriptorManager built on HostFramework
                    ' supplies the field descriptors; otherwise the form's EntityManager does.
                    ' Both fill the "Schema" table that the grid and the field methods read.
                    If SupportSecurity Then
                        Dim fdm As New Act.Framework.Database.FieldDescriptorManager(HostFramework)

                        dsStructure = DataSchema.PopulateSchemaFromCustomEntity(HostFramework, fdm, EntityDescriptor)
                    Else
                        dsStructure = DataSchema.PopulateSchemaFromCustomEntity(HostFramework, Me.EntityManager, EntityDescriptor)
                    End If

                End If

                'Enable all the controls for use
                Me.lblEntityDropDown.Text = "Custom Tables:"
                Me.lblAttachedto.Text = "Attached to:"
                Me.lblDisplayIn.Text = "Interface Options:"
                Me.lblSave.Visible = False
                Me.txtDisplayName.Visible = False

                Me.uicboCustomTables.Enabled = True
                Me.pnlFieldOption.Enabled = True
                Me.pnlTableOption.Enabled = True
                Me.panelLayouts.Enabled = True
                Me.panelMathFormulas.Enabled = True
                Me.pnlTableWizards.Enabled = True

                ' With no custom tables, the field, table, layout and formula panels are disabled
                ' and the welcome panel is shown, while table wizards stay enabled so a first
                ' table can still be made.
                If Me.uicboCustomTables.Items.Count = 0 Then
                    Me.pnlFieldOption.Enabled = False
                    Me.pnlTableOption.Enabled = False
                    Me.panelLayouts.Enabled = False
                    Me.panelMathFormulas.Enabled = False
                    Me.pnlTableWizards.Enabled = True

                    Me.pnl1FieldName.Visible = False
                    Me.pnl2Welcome.Visible = True
                    Me.pnl3NoAccess.Visible = False
                Else
                    Me.pnl1FieldName.Visible = True
                    Me.pnl2Welcome.Visible = False
                    Me.pnl3NoAccess.Visible = False
                End If

                Me.uibtnSave.Visible = False
                Me.uiBtnCancel.Visible = False


                'Select the last select table in the drop down
                If EntityDescriptor Is Nothing = False Then 'This occurs when you delete a view. But the view exist for that entity.
                    ' After SelectedItem is set, the loop matches by Name case-insensitively. i
                    ' counts every item, including entries that are not descriptors such as the
                    ' Contact entry, so it stays aligned with combo positions.
                    Me.uicboCustomTables.SelectedItem = EntityDescriptor
                    Dim i As Integer = 0
                    For Each obj As Object In Me.uicboCustomTables.Items
                        Dim item As CustomEntityDescriptor = TryCast(obj, CustomEntityDescriptor)
                        If item IsNot Nothing AndAlso item.Name.ToUpper = Me.EntityDescriptor.Name.ToUpper Then
                            Me.uicboCustomTables.SelectedIndex = i
                            Exit For
                        End If
                        i = i + 1
                    Next
                Else
                    If Me.uicboCustomTables.Items.Count <> 0 Then Me.uicboCustomTables.SelectedIndex = 0
                End If

                ' All four field links are enabled here; GridEX1_SelectionChanged narrows them
                ' once the grid selection changes.
                llCreateNewField.Enabled = True
                llDeleteField.Enabled = True
                llEditField.Enabled = True
                llFieldSecurity.Enabled = True

            Else 'New View

                'Incase it was disabled
                Me.pnl1FieldName.Visible = True
                Me.pnl2Welcome.Visible = False
                Me.pnl3NoAccess.Visible = False

                'Set the label info 
                lblTop.Text = "Enter your new table name and click [SAVE]"
                lblTop.ForeColor = Color.DarkRed
                lblTopDescription.Text = "Please enter the new table name and click the [Save] button. Remember to select which entities {Contacts, Groups and/or Companies} to attached this table to."

                ' In new-table mode the schema comes from the named template rather than the
                ' database; FieldEdit and FieldSecurity treat a DBNull descriptor column in this
                ' mode as an unsaved table.
                dsStructure = DataSchema.PopulateDataSetfromTemplate(TemplateName, TemplateNameandPath)

                txtDisplayName.BackColor = SystemColors.Info
                txtDisplayName.Text = TemplateName

                'Set the label info
                Me.lblEntityDropDown.Text = "1) Enter Table Name:"
                Me.lblAttachedto.Text = "2) Attach table to:"
                Me.lblDisplayIn.Text = "3) Interface Options:"
                Me.lblSave.Text = "4) Click on th SAVE button"
                Me.txtDisplayName.Visible = True


                'Unselect anything in the drop down
                Me.uicboCustomTables.Enabled = False
                ' The combo is emptied and disabled so the name is typed into txtDisplayName
                ' instead. After SaveView creates a table, the host reports at least one
                ' sub-entity, so the count check in edit mode reloads the list.
                Me.uicboCustomTables.Items.Clear()


                Me.pnlFieldOption.Enabled = False
                Me.pnlTableOption.Enabled = False
                Me.panelLayouts.Enabled = False
                Me.panelMathFormulas.Enabled = False
                Me.pnlTableWizards.Enabled = True


                'Buttons
                Me.uibtnSave.Visible = True
                Me.uiBtnCancel.Visible = True

                'Task Menu Option
                Me.llCreateNewField.Enabled = False
                Me.llDeleteField.Enabled = False
                Me.llEditField.Enabled = False
                Me.llFieldSecurity.Enabled = False

            End If

            If isNew = False Then
                ' If nothing was selected before (index -1) and items exist, the handler is
                ' re-attached before SelectedIndex is set to 0, so that assignment raises
                ' SelectedIndexChanged, and the descriptor and schema are also loaded directly
                ' here.
                If selectedIndex < 0 And Me.uicboCustomTables.Items.Count > 0 Then
                    AddHandler Me.uicboCustomTables.SelectedIndexChanged, AddressOf uicboCustomTables_SelectedIndexChanged
                    Me.uicboCustomTables.SelectedIndex = 0
                    EntityDescriptor = TryCast(Me.uicboCustomTables.SelectedItem, CustomEntityDescriptor)

                    'Populate the Grid with the dsstructure
                    If EntityDescriptor IsNot Nothing AndAlso SupportSecurity Then
                        Dim fdm As New Act.Framework.Database.FieldDescriptorManager(HostFramework)
                        dsStructure = DataSchema.PopulateSchemaFromCustomEntity(HostFramework, fdm, EntityDescriptor)
                    ElseIf EntityDescriptor IsNot Nothing Then
                        dsStructure = DataSchema.PopulateSchemaFromCustomEntity(HostFramework, Me.EntityManager, EntityDescriptor)
                    End If

                Else
                    ' Otherwise the old index is reapplied while the handler is still detached, so
                    ' no change event fires. When it is in range, this overrides the name-based
                    ' selection made above; e.g. index 2 is restored with 5 items and skipped with
                    ' 2.
                    If selectedIndex < Me.uicboCustomTables.Items.Count Then Me.uicboCustomTables.SelectedIndex = selectedIndex

                    ' Restore the handler for the selection
                    AddHandler Me.uicboCustomTables.SelectedIndexChanged, AddressOf uicboCustomTables_SelectedIndexChanged
                End If
            End If

            If Not dsStructure Is Nothing Then
                ' The grid is bound to the "Schema" table with an empty data member; Refetch
                ' reloads rows from the new source and Refresh repaints.
                GridEX1.SetDataBinding(dsStructure.Tables("Schema"), "")
                GridEX1.Refetch()
                GridEX1.Refresh()

                'Restore the grid row selection
                If SelectedRow < GridEX1.RowCount Then GridEX1.Row = SelectedRow
            End If

        Catch ex As Exception
            ' The exception is logged with the method name and swallowed, so a failed refresh can
            ' leave the form partly updated.
            LogError.Write(ex, "RefreshGUI")
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when a new table was created and registered; in edit mode a name that
    ''' passes validation falls through to the final False.
    ''' </summary>
    Private Function SaveView() As Boolean
        Try
            ' The checks run in this order, each showing a warning and returning False: more than
            ' 24 characters, "GALLANEX_" anywhere, a leading "Notes" or "Note", a leading
            ' "History", "Activity" or "Opportunity" anywhere, then any space. Both sides are
            ' uppercased, so "myActivityLog" is rejected.
            If Me.txtDisplayName.Text.Length > 24 Then
                MessageBox.Show("Table name is too long. Tables names must be less then 25 characters..", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If

            'To prevent duplicate and 2 entities running into eachother.
            If Me.txtDisplayName.Text.ToUpper.Contains("GALLANEX_") Then
                MessageBox.Show("Invalid table name. Please remove 'Gallanex_' from the table name.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If

            'ACT! does not let you create a table starting with Notes or Note
            If Me.txtDisplayName.Text.ToUpper.StartsWith("Notes".ToUpper) Then
                MessageBox.Show("Invalid table name. Please remove 'Notes' from the table name.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If

            If Me.txtDisplayName.Text.ToUpper.StartsWith("Note".ToUpper) Then
                MessageBox.Show("Invalid table name. Please remove 'Note' from the table name.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If

            If Me.txtDisplayName.Text.ToUpper.StartsWith("History".ToUpper) Then
                MessageBox.Show("Invalid table name. Please remove 'History' from the table name.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If

            If Me.txtDisplayName.Text.ToUpper.Contains("Activity".ToUpper) Then
                MessageBox.Show("Invalid table name. Please remove 'Activity' from the table name.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If

            If Me.txtDisplayName.Text.ToUpper.Contains("Opportunity".ToUpper) Then
                MessageBox.Show("Invalid table name. Please remove 'Opportunity' from the table name.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If

            'Do not allow tables that has spaces in the name.
            If Me.txtDisplayName.Text.ToUpper.Contains(" ") Then
                MessageBox.Show("ACT! does not support spaces in the table name." & _
                vbCr & vbCr & _
                 "Please rename your table without spaces." & Space(62), "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If

            If isNew Then
                'Save New view
                Dim sName As String = Me.txtDisplayName.Text.Trim
                ' sName becomes the database and preference key after StripInvalidCharacters,
                ' while sDisplay keeps the typed text for display, so the two can differ.
                sName = Gallanex.Common.Utilities.Strings.StripInvalidCharacters(sName)

                sName = sName.Replace(" ", "")
                Dim sDisplay As String = Me.txtDisplayName.Text.Trim

                Dim sDescription As String = String.Empty

                ' The blank check uses the display text and also rejects the literal "(BLANK)" in
                ' any letter case.
                If sDisplay = String.Empty Or sDisplay.ToUpper = "(BLANK)" Then
                    MessageBox.Show("Table name can not be blank!" & Space(37) & vbCr & vbCr & "Please enter a name for this table.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Me.txtDisplayName.Focus()
                    Return False
                End If

                ' The duplicate check uses the stripped sName, so two display names that strip to
                ' the same name are reported as already existing.
                If CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, sName) Is Nothing = False Then
                    MessageBox.Show("A table named '" & sName & "' already exist!" & Space(22) & vbCr & vbCr & "Please enter a different name for this table.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Me.txtDisplayName.Focus()
                    Return False
                End If

                ' The wait cursor covers only the creation call, which builds the table from the
                ' parents checked in chklstParentEntity and the "Schema" rows loaded from the
                ' template.
                Dim CurCur As Cursor = Cursor.Current
                Cursor.Current = Cursors.WaitCursor

                'Create the custom table in the database
                EntityDescriptor = CustomSubEntity.NewSubEntity(Me.HostFramework, sName, sDisplay, getParentEntities(chklstParentEntity), True, sDescription, dsStructure.Tables("Schema"))

                Cursor.Current = CurCur

                'Create the custom table in the views database
                If EntityDescriptor Is Nothing = False Then
                    ' The row is added to CustomViews right after its ID is set and is filled in
                    ' while attached; AcceptChanges then leaves its RowState as Unchanged.
                    Dim viewRow As DataRow = Me.dsEntities.Tables("CustomViews").NewRow
                    With viewRow
                        .Item("ID") = Guid.NewGuid

                        Me.dsEntities.Tables("CustomViews").Rows.Add(viewRow)

                        ' Icon and bitmap come from embedded resources and are converted to byte
                        ' arrays for the row's columns.
                        .Item("icon") = Images.ConvertIconToBytes(Images.GetEmbeddedIcon("Gallanex.UI.Toolkit.List.ico"))
                        .Item("bitmap") = Images.ConvertImageToBytes(Images.GetEmbeddedBitmap("Gallanex.UI.Toolkit.List.bmp"), System.Drawing.Imaging.ImageFormat.Bmp)

                        .Item("DisplayName") = sDisplay
                        .Item("Name") = sName
                        .Item("Description") = String.Empty
                        .Item("Tab") = True
                        .Item("Menu") = True
                        .Item("View") = True

                        Me.dsEntities.Tables("CustomViews").AcceptChanges()
                    End With

                Else
                    ' If NewSubEntity returns Nothing, no view row or preferences are written and
                    ' isNew stays True, so the form remains in new-table mode.
                    Return False
                End If

                'Setup the new view
                Preferences.SetValue(Preferences.CurrentDatabaseName & ".MasterSwitch.Gallanex.UI.iCustomView_" & sName, "TRUE")
                Preferences.SetValue(Preferences.CurrentDatabaseName & ".NavBarSwitch.act-ui://com.act/application/menu/view/" & sName, "TRUE")

                'Turn off the new custom view
                Me.isNew = False

                'Set and refresh the new custom view
                RefreshGUI()

                ' True is returned only after isNew is cleared and RefreshGUI has run in edit
                ' mode, which reloads the combo and selects the new table by its EntityDescriptor
                ' name.
                Return True
            End If
        Catch ex As Exception
            ' Any exception during validation or creation is logged, and the method returns False
            ' through the final Return.
            LogError.Write(ex, "SaveView")
        End Try

        Return False
    End Function

#End Region

#Region "Field Methods"
    'Fields
    Private Sub FieldEdit()
        ' Needs exactly one selected grid row. It reads that row's "FieldDescriptor", rejects
        ' system aliases, opens the edit dialog, and refreshes only when the dialog returns OK.
        Try
            'Get is field is selected.
            If GridEX1.SelectedItems.Count = 1 Then
                Dim cfd As CustomEntityFieldDescriptor = Nothing

                ' A DBNull descriptor column is handled in the Else branch, which uses isNew to
                ' tell an unsaved table from a field hidden by field-level security; a value that
                ' casts to Nothing is also reported as a security restriction.
                If GridEX1.GetRow.DataRow.Item("FieldDescriptor") Is DBNull.Value = False Then
                    cfd = CType(GridEX1.GetRow.DataRow.Item("FieldDescriptor"), CustomEntityFieldDescriptor)

                    If cfd Is Nothing Then
                        MessageBox.Show("Make sure you have field level security to access this field.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If

                    ' The first Case lists the form's own system fields and the second lists ACT!
                    ' system fields; both end the method without opening the editor.
                    Select Case CType(cfd, MutableEntityFieldDescriptor).Alias
                        Case "PositionInList", "ColorInList", "Completed", "ParentEntityID", "ParentEntityName", "ChildEntityID", "ChildEntityName"
                            MessageBox.Show("You can not edit a system field.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub

                        Case "PRIVATE", "CREATE_DATE", "EDIT_DATE"
                            MessageBox.Show("You can not edit an ACT! system field.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub

                    End Select

                    ' The custom descriptor is converted to a framework field descriptor for the
                    ' edit dialog, and only DialogResult.OK triggers RefreshGUI.
                    If (CustomSubEntity.SubEntityFieldEdit(HostFramework, CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor(HostFramework, EntityDescriptor, cfd), EntityDescriptor) = DialogResult.OK) Then
                        RefreshGUI()
                    End If
                Else

                    If Me.isNew Then
                        MessageBox.Show("You need to save this table before you can edit the fields.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)

                    Else
                        If MessageBox.Show("You do not have field level security to modify this field. Do you want to change field level security now?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                            FieldSecurity()
                        End If
                    End If
                End If
            Else
                MessageBox.Show("Please select a field from the list to edit", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            LogError.Write(ex, "FieldEdit")
        End Try

    End Sub

    ''' <summary>
    ''' In new-table mode this removes only the grid row, so the field disappears from the template
    ''' schema before saving. Otherwise it deletes the field and its data through the host
    ''' framework.
    ''' </summary>
    Private Sub FieldDelete()
        Try
            'Delete Field
            If GridEX1.SelectedItems.Count = 1 Then
                Dim s As String = String.Empty

                If Me.isNew Then
                    s = "Are you sure you want to remove this field?"
                Else
                    s = "Are you sure you want to delete this field and all the data in it?"
                End If

                ' Button2 as the default makes No the preselected answer for this destructive
                ' prompt.
                If MessageBox.Show(s, "Impact Suite".ToUpper, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                    If Me.isNew Then
                        ' AllowDelete is True only for this Delete call and is reset to False
                        ' afterwards, leaving direct deletion in the grid switched off.
                        GridEX1.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.True

                        GridEX1.Delete()

                        GridEX1.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.False

                    Else
                        Dim cfd As CustomEntityFieldDescriptor = Nothing

                        If GridEX1.GetRow.DataRow.Item("FieldDescriptor") Is DBNull.Value = False Then cfd = CType(GridEX1.GetRow.DataRow.Item("FieldDescriptor"), CustomEntityFieldDescriptor)

                        If cfd Is Nothing Then
                            If Me.isNew Then
                                MessageBox.Show("You need to save this table before you can edit the fields.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)

                            Else
                                If MessageBox.Show("You do not have field level security to modify this field. Do you want to change field level security now?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                                    FieldSecurity()
                                End If
                            End If
                            Exit Sub
                        End If

                        Dim curCur As Cursor = Cursor.Current
                        Cursor.Current = Cursors.WaitCursor

                        ' Descriptor notifications are suspended for the delete and resumed in the
                        ' Finally, so they resume even if SubEntityFieldDelete throws.
                        Call Act.Framework.Database.DescriptorBaseManager.SuspendNotification()

                        Try
                            If CustomSubEntity.SubEntityFieldDelete(HostFramework, EntityDescriptor, cfd) Then
                                ' The schema is rebuilt here with EntityManager, and RefreshGUI
                                ' then rebuilds it again from a freshly fetched descriptor, using
                                ' the FieldDescriptorManager when SupportSecurity is set.
                                dsStructure = DataSchema.PopulateSchemaFromCustomEntity(HostFramework, EntityManager, EntityDescriptor)

                                RefreshGUI()
                            End If
                        Finally
                            Call Act.Framework.Database.DescriptorBaseManager.ResumeNotification()
                        End Try

                        Cursor.Current = curCur
                    End If
                End If
            Else
                Dim s As String = String.Empty

                If Me.isNew Then
                    s = "Please select a field from the list to remove."
                Else
                    s = "Please select a field from the list to delete"
                End If

                MessageBox.Show(s, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            LogError.Write(ex, "FieldDelete")
        End Try
    End Sub

    Private Sub FieldNew()
        Try
            ' A non-Nothing result from the add-field flow means a field was added, so the schema
            ' and form are reloaded; Nothing leaves the form untouched.
            If (CustomSubEntity.SubEntityFieldAdd(HostFramework, EntityDescriptor)) IsNot Nothing Then


                dsStructure = DataSchema.PopulateSchemaFromCustomEntity(HostFramework, Me.EntityManager, EntityDescriptor)

                RefreshGUI()
            End If
        Catch ex As Exception
            LogError.Write(ex, "FieldNew")
        End Try
    End Sub

    Private Sub FieldSecurity()
        Try
            ' Uses the "SecurityFieldDescriptor" column, which is separate from "FieldDescriptor";
            ' DBNull there is reported as an unsaved table. FieldEdit and FieldDelete call this
            ' method when the user agrees to change security.
            If GridEX1.SelectedItems.Count = 1 Then
                If Not GridEX1.GetRow.DataRow.Item("SecurityFieldDescriptor") Is DBNull.Value Then
                    If CustomSubEntity.SubEntityFieldSecurity(HostFramework, GridEX1.GetRow.DataRow.Item("SecurityFieldDescriptor")) = DialogResult.OK Then
                        RefreshGUI()
                    End If
                Else
                    MessageBox.Show("You need to save this table before you can change the field security.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If

            Else
                MessageBox.Show("Please select a field from the list to change security", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            LogError.Write(ex, "FieldSecurity")
        End Try
    End Sub

#End Region

#Region "Events methods"
    ''' <summary>
    ''' The general EventArgs signature lets this be attached to change events on any control. Each
    ''' call marks the form dirty and runs a full RefreshGUI, which in new-table mode reloads the
    ''' grid from the template.
    ''' </summary>
    Private Sub SetIsDirty(ByVal sender As Object, ByVal e As System.EventArgs)

        Me.isDirty = True

        Me.RefreshGUI()

    End Sub

    Private Sub GridEX1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX1.SelectionChanged
        ' With nothing selected, only Create stays enabled. In new-table mode a selection enables
        ' only Delete, matching FieldDelete's grid-only removal for unsaved tables.
        If GridEX1.SelectedItems.Count = 0 Then
            Me.llCreateNewField.Enabled = True
            Me.llEditField.Enabled = False
            Me.llDeleteField.Enabled = False
            Me.llFieldSecurity.Enabled = False
        Else
            If Me.isNew = False Then
                Me.llCreateNewField.Enabled = True
                Me.llEditField.Enabled = True
                Me.llDeleteField.Enabled = True
                Me.llFieldSecurity.Enabled = True
            Else
                Me.llCreateNewField.Enabled = False
                Me.llEditField.Enabled = False
                Me.llDeleteField.Enabled = True
                Me.llFieldSecurity.Enabled = False

            End If
        End If
    End Sub

    Private Sub GridEX1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX1.DoubleClick
        ' Double-click goes through FieldEdit, so the same single-selection, system-field and
        ' security checks apply.
        Call Me.FieldEdit()
    End Sub

#End Region

End Class
