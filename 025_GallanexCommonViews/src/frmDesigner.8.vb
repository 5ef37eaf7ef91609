' Lists the editable fields of the entity being designed in GridEX_Fields, and lets the user add,
' edit or remove fields on custom entities. PopulateDataFields turns the framework's field
' descriptors into rows of a schema DataSet and binds that table to the grid. The add, edit and
' remove handlers each call it again after a successful change, so the grid always reflects the
' current field list. For contacts, companies, groups and opportunities the native edit buttons
' are disabled and editing only shows a message, so only custom entities reach the
' Classes.CustomSubEntity routines. All methods share the form state EntityName, HostFramework and
' EntityManager.
Imports System.ComponentModel
Imports Act.Framework
Imports Act.Framework.Components.ActControls
Imports Act.Framework.MutableEntities
Imports Act.Framework.Database
Imports Act.Framework.ComponentModel
Imports Act.Framework.CustomEntities
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Groups

Partial Public Class frmDesigner
    Inherits Classes.CustomControls.FormGallanex

#Region " Class Level Declarations "

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Rebuilds the grid's data source from scratch. Each field becomes one row unless it is
    ''' read-only or one of six list or hierarchy bookkeeping names. Names are compared after
    ''' upper-casing both sides, so "colorinlist" is skipped the same as "ColorInList".
    ''' </summary>
    Private Sub PopulateDataFields()

        Try

            ' A new DataSet on every call means a refresh replaces the previous rows instead of
            ' appending to them.
            Dim SchemaData As DataSet = Classes.DataSchema.CreateDataSetforSchema

            ' Upper-casing makes the match case-insensitive, so "Contact" takes the CONTACT
            ' branch. Any name not listed, including an empty one, falls through to the custom
            ' entity branch.
            Select Case EntityName.ToUpper
                Case "CONTACT"

                    ' Built-in entities are edited elsewhere, so their form and field editing
                    ' buttons are turned off before the rows are built.
                    DisableNativeEditButtons()

                    For Each thisitem As ContactFieldDescriptor In HostFramework.Contacts.GetFieldDescriptors
                        Dim DisplayName As String
                        DisplayName = thisitem.DisplayName.ToUpper
                        Select Case DisplayName
                            ' Empty Case arms: matching fields produce no row and the loop moves
                            ' on.
                            Case "ColorInList".ToUpper, "PositionInList".ToUpper
                            Case "ChildEntityID".ToUpper, "ChildEntityName".ToUpper, "ParentEntityID".ToUpper, "ParentEntityName".ToUpper
                            Case Else
                                ' The empty Then branch skips read-only fields, so only writable
                                ' fields appear in the grid.
                                If thisitem.IsReadOnly Then
                                Else
                                    Dim newrow As DataRow = SchemaData.Tables("Schema").NewRow
                                    ' Fills the row's schema columns from the descriptor's name,
                                    ' attributes and field type.
                                    Classes.DataSchema.PopulateAttributes(HostFramework, thisitem.DisplayName, newrow, thisitem.Attributes, thisitem.ACTFieldType, thisitem)
                                    ' Keeps the descriptor object itself in the row, because
                                    ' ModifyField and the remove handler read it back from the
                                    ' selected row and cast it.
                                    newrow("FieldDescriptor") = thisitem
                                    Dim pl As PickLists.PickList = HostFramework.PickLists.GetPickList(thisitem)
                                    ' Fields without a pick list leave the PickList column at its
                                    ' default value.
                                    If pl IsNot Nothing Then newrow("PickList") = pl.Name
                                    ' NewRow only creates a detached row; it is added to the table
                                    ' here, after all its columns are set.
                                    SchemaData.Tables("Schema").Rows.Add(newrow)
                                End If
                        End Select
                    Next

                Case "COMPANY"

                    ' Same button lockout and the same row filter as the contact branch, applied
                    ' to company fields.
                    DisableNativeEditButtons()

                    For Each thisitem As CompanyFieldDescriptor In HostFramework.Companies.GetFieldDescriptors
                        Dim DisplayName As String
                        DisplayName = thisitem.DisplayName.ToUpper
                        Select Case DisplayName
                            Case "ColorInList".ToUpper, "PositionInList".ToUpper
                            Case "ChildEntityID".ToUpper, "ChildEntityName".ToUpper, "ParentEntityID".ToUpper, "ParentEntityName".ToUpper
                            Case Else
                                If thisitem.IsReadOnly Then
                                Else
                                    Dim newrow As DataRow = SchemaData.Tables("Schema").NewRow
                                    Classes.DataSchema.PopulateAttributes(HostFramework, thisitem.DisplayName, newrow, thisitem.Attributes, thisitem.ACTFieldType, thisitem)
                                    newrow("FieldDescriptor") = thisitem
                                    Dim pl As PickLists.PickList = HostFramework.PickLists.GetPickList(thisitem)
                                    If pl IsNot Nothing Then newrow("PickList") = pl.Name
                                    SchemaData.Tables("Schema").Rows.Add(newrow)
                                End If
                        End Select
                    Next

                Case "GROUP"

                    ' Same button lockout and the same row filter as the contact branch, applied
                    ' to group fields.
                    DisableNativeEditButtons()

                    For Each thisitem As GroupFieldDescriptor In HostFramework.Groups.GetFieldDescriptors
                        Dim DisplayName As String
                        DisplayName = thisitem.DisplayName.ToUpper
                        Select Case DisplayName
                            Case "ColorInList".ToUpper, "PositionInList".ToUpper
                            Case "ChildEntityID".ToUpper, "ChildEntityName".ToUpper, "ParentEntityID".ToUpper, "ParentEntityName".ToUpper
                            Case Else
                                If thisitem.IsReadOnly Then
                                Else
                                    Dim newrow As DataRow = SchemaData.Tables("Schema").NewRow
                                    Classes.DataSchema.PopulateAttributes(HostFramework, thisitem.DisplayName, newrow, thisitem.Attributes, thisitem.ACTFieldType, thisitem)
                                    newrow("FieldDescriptor") = thisitem
                                    Dim pl As PickLists.PickList = HostFramework.PickLists.GetPickList(thisitem)
                                    If pl IsNot Nothing Then newrow("PickList") = pl.Name
                                    SchemaData.Tables("Schema").Rows.Add(newrow)
                                End If
                        End Select
                    Next

                Case "OPPORTUNITY"

                    ' Same button lockout and row filter, applied to opportunity fields.
                    DisableNativeEditButtons()

                    For Each thisitem As MutableEntities.MutableEntityFieldDescriptor In HostFramework.Opportunities.GetFieldDescriptors
                        Dim DisplayName As String
                        DisplayName = thisitem.DisplayName.ToUpper
                        Select Case DisplayName
                            Case "ColorInList".ToUpper, "PositionInList".ToUpper
                            Case "ChildEntityID".ToUpper, "ChildEntityName".ToUpper, "ParentEntityID".ToUpper, "ParentEntityName".ToUpper
                            Case Else
                                If thisitem.IsReadOnly Then
                                Else
                                    Dim newrow As DataRow = SchemaData.Tables("Schema").NewRow
                                    Classes.DataSchema.PopulateAttributes(HostFramework, thisitem.DisplayName, newrow, thisitem.Attributes, thisitem.ACTFieldType, thisitem)
                                    newrow("FieldDescriptor") = thisitem
                                    Dim pl As PickLists.PickList = HostFramework.PickLists.GetPickList(thisitem)
                                    If pl IsNot Nothing Then newrow("PickList") = pl.Name
                                    SchemaData.Tables("Schema").Rows.Add(newrow)
                                End If
                        End Select
                    Next

                ' No rows are added, so an activity designer is bound to an empty Schema table,
                ' and its edit buttons stay enabled.
                Case "ACTIVITY"

                    'Do Nothing for now...

                Case Else

                    ' Custom entities take their descriptors from EntityManager rather than from
                    ' HostFramework. The buttons are left enabled, which is the only way the add
                    ' and remove handlers can act.
                    For Each thisitem As CustomEntityFieldDescriptor In EntityManager.GetCustomEntityFieldDescriptors
                        Dim DisplayName As String
                        DisplayName = thisitem.DisplayName.ToUpper
                        Select Case DisplayName
                            Case "ColorInList".ToUpper, "PositionInList".ToUpper
                            Case "ChildEntityID".ToUpper, "ChildEntityName".ToUpper, "ParentEntityID".ToUpper, "ParentEntityName".ToUpper
                            Case Else
                                If thisitem.IsReadOnly Then
                                Else
                                    Dim newrow As DataRow = SchemaData.Tables("Schema").NewRow
                                    Classes.DataSchema.PopulateAttributes(HostFramework, thisitem.DisplayName, newrow, thisitem.Attributes, thisitem.ACTFieldType, thisitem)
                                    newrow("FieldDescriptor") = thisitem
                                    Dim pl As PickLists.PickList = HostFramework.PickLists.GetPickList(thisitem)
                                    If pl IsNot Nothing Then newrow("PickList") = pl.Name
                                    SchemaData.Tables("Schema").Rows.Add(newrow)
                                End If
                        End Select
                    Next

            End Select

            ' Binding happens only after every row is built. If an exception is thrown while rows
            ' are being built, this line is skipped and the grid keeps its previous data.
            GridEX_Fields.SetDataBinding(SchemaData.Tables("Schema"), "")

        Catch ex As Exception
            ' Errors are logged and not rethrown, so a failed refresh leaves the form open.
            Utilities.LogError.Write(ex, "PopulateDataFields")

        End Try

    End Sub

    ''' <summary>
    ''' Turns off the five form buttons and four field buttons. Nothing in this class turns them
    ''' back on, so they stay disabled for the life of the form.
    ''' </summary>
    Private Sub DisableNativeEditButtons()

        Try

            'Disable Edit Forms buttons
            uiBtnAddForms.Enabled = False
            uiBtnEditForms.Enabled = False
            uiBtnRemoveForms.Enabled = False
            uiBtnDuplicateForms.Enabled = False
            uiBtnSetDefaultForms.Enabled = False

            'Disable Edit Fields buttons
            uiBtnAddFields.Enabled = False
            uiBtnEditFields.Enabled = False
            uiBtnRemoveFields.Enabled = False
            uiBtnSecurityFields.Enabled = False

        Catch ex As Exception
            Utilities.LogError.Write(ex, "DisableNativeEditButtons")
        End Try

    End Sub

#End Region

#Region " uiToolStrip Event Handlers "

    ''' <summary>
    ''' A non-Nothing result from SubEntityFieldAdd means a field was created. Nothing means the add
    ''' did not happen, so the grid is not refreshed.
    ''' </summary>
    Private Sub uiBtnAddField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAddFields.Click

        Try

            If Classes.CustomSubEntity.SubEntityFieldAdd(HostFramework, EntityManager) IsNot Nothing Then
                PopulateDataFields()
            End If

        Catch ex As Exception
            Utilities.LogError.Write(ex, "uiBtnAddField_Click")

        End Try

    End Sub

    ''' <summary>
    ''' The button click and a double-click on the grid both lead to the same edit path.
    ''' </summary>
    Private Sub uiBtnEditField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnEditFields.Click, GridEX_Fields.DoubleClick

        ModifyField()

    End Sub

    ''' <summary>
    ''' Edits the single selected field. Built-in entities only get an informational message; custom
    ''' entity fields pass the same checks as PopulateDataFields before the edit dialog opens.
    ''' </summary>
    Private Sub ModifyField()

        Try
            ' Exactly one row must be selected; zero or several selected rows just show a prompt.
            If GridEX_Fields.SelectedItems.Count = 1 Then

                ' A DBNull descriptor is treated as a lack of field-level access, and the user is
                ' offered the field security screen instead.
                If GridEX_Fields.GetRow.DataRow.Item("FieldDescriptor") IsNot DBNull.Value Then

                    ' Each of the four built-in entities shows the same message and makes no
                    ' change.
                    Select Case EntityName.ToUpper

                        Case "CONTACT"
                            MessageBox.Show("Not supported at this time. Please go to the 'Tools' menu and select 'Define Fields'", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case "COMPANY"
                            MessageBox.Show("Not supported at this time. Please go to the 'Tools' menu and select 'Define Fields'", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case "GROUP"
                            MessageBox.Show("Not supported at this time. Please go to the 'Tools' menu and select 'Define Fields'", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case "OPPORTUNITY"
                            MessageBox.Show("Not supported at this time. Please go to the 'Tools' menu and select 'Define Fields'", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case Else

                            ' Reads back the descriptor that PopulateDataFields stored in the row.
                            Dim f As CustomEntityFieldDescriptor = GridEX_Fields.GetRow.DataRow.Item("FieldDescriptor")

                            If f Is Nothing Then
                                MessageBox.Show("Make sure you have field level security to access this field.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Else

                                ' These read-only and system-name checks repeat the filter used
                                ' when the rows were built, so a row that reaches this point
                                ' normally passes them.
                                If f.IsReadOnly Then
                                    Dim msg1 As String = "The field '" & f.DisplayName & "' is a system field and cannot be removed."
                                    MessageBox.Show(msg1, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    Exit Sub
                                End If

                                Select Case f.DisplayName.ToUpper
                                    Case "ColorInList".ToUpper, "PositionInList".ToUpper, "ChildEntityID".ToUpper, "ChildEntityName".ToUpper, "ParentEntityID".ToUpper, "ParentEntityName".ToUpper
                                        Dim msg2 As String = "The field '" & f.DisplayName & "' is a system field and cannot be removed."
                                        MessageBox.Show(msg2, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        Exit Sub
                                End Select

                                ' The custom entity descriptor is looked up by the managed
                                ' entity's name, then used to turn the custom field descriptor
                                ' into the general FieldDescriptor that the edit dialog takes.
                                Dim ced As CustomEntityDescriptor = Classes.CustomSubEntity.GetCustomEntityDescriptor(HostFramework, EntityManager.ManagedEntity.Name)
                                Dim fd As FieldDescriptor = Classes.CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor(HostFramework, ced, f)

                                ' The grid is reloaded only when the dialog returns OK, so a
                                ' cancelled edit leaves the rows as they are.
                                If Classes.CustomSubEntity.SubEntityFieldEdit(HostFramework, fd, ced) = Windows.Forms.DialogResult.OK Then
                                    PopulateDataFields()
                                End If

                            End If

                    End Select

                Else
                    If MessageBox.Show("You do not have field level security to modify this field. Do you want to change field level security now?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        FieldSecurity()
                    End If
                End If

            Else
                MessageBox.Show("Please select a field from the list to edit", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            Utilities.LogError.Write(ex, "ModifyField")

        End Try

    End Sub

    ''' <summary>
    ''' Removes the selected custom entity field after the system-field checks and a confirmation.
    ''' The stored descriptor is cast to CustomEntityFieldDescriptor each time it is used.
    ''' </summary>
    Private Sub uiBtnRemoveField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnRemoveFields.Click

        Try

            ' As in ModifyField, exactly one selected row is required.
            If GridEX_Fields.SelectedItems.Count = 1 Then
                If CType(GridEX_Fields.GetRow.DataRow.Item("FieldDescriptor"), CustomEntityFieldDescriptor).IsReadOnly Then
                    Dim msg1 As String = "The field '" & CType(GridEX_Fields.GetRow.DataRow.Item("FieldDescriptor"), CustomEntityFieldDescriptor).DisplayName & "' is a system field and cannot be removed."
                    MessageBox.Show(msg1, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If

                ' The six bookkeeping names are refused here by name, the same set
                ' PopulateDataFields leaves out of the grid.
                Select Case CType(GridEX_Fields.GetRow.DataRow.Item("FieldDescriptor"), CustomEntityFieldDescriptor).DisplayName.ToUpper
                    Case "ColorInList".ToUpper, "PositionInList".ToUpper, "ChildEntityID".ToUpper, "ChildEntityName".ToUpper, "ParentEntityID".ToUpper, "ParentEntityName".ToUpper
                        Dim msg2 As String = "The field '" & CType(GridEX_Fields.GetRow.DataRow.Item("FieldDescriptor"), CustomEntityFieldDescriptor).DisplayName & "' is a system field and cannot be removed."
                        MessageBox.Show(msg2, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                End Select

                Dim msg As String = String.Empty
                msg = "Are you sure you want to remove field '" & CType(GridEX_Fields.GetRow.DataRow.Item("FieldDescriptor"), CustomEntityFieldDescriptor).DisplayName & "'?"
                ' MessageBoxDefaultButton.Button2 makes No the default, so pressing Enter does not
                ' delete the field.
                If MessageBox.Show(msg, "Impact Suite".ToUpper, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                    Dim fd As CustomEntityFieldDescriptor = Nothing
                    fd = CType(GridEX_Fields.GetRow.DataRow.Item("FieldDescriptor"), CustomEntityFieldDescriptor)

                    ' A Nothing descriptor is handled like a missing access right and leads to the
                    ' field security prompt.
                    If fd Is Nothing Then
                        If MessageBox.Show("You do not have field level security to modify this field. Do you want to change field level security now?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                            FieldSecurity()
                        End If
                    Else

                        ' The current cursor is saved so it can be put back after the delete.
                        Dim oldCursor As Cursor = Cursor.Current
                        Cursor.Current = Cursors.WaitCursor

                        ' Descriptor change notifications are suspended before the delete runs.
                        DescriptorBaseManager.SuspendNotification()

                        Dim ced As CustomEntityDescriptor = Nothing
                        ced = Classes.CustomSubEntity.GetCustomEntityDescriptor(HostFramework, EntityManager.ManagedEntity.Name)

                        ' SubEntityFieldDelete returns True on success, and only then is the grid
                        ' rebuilt; on False the removed row stays visible.
                        If Classes.CustomSubEntity.SubEntityFieldDelete(HostFramework, ced, fd) Then
                            PopulateDataFields()
                        End If

                        ' The cursor is restored on both the True and False results of the delete.
                        Cursor.Current = oldCursor

                    End If

                End If

            Else

                ' Reached when zero or several rows are selected.
                Dim msg As String = String.Empty
                msg = "Please select a field from the list to remove."
                MessageBox.Show(msg, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)

            End If

        Catch ex As Exception
            ' Errors are logged under "FieldDelete" rather than the handler's own name.
            Utilities.LogError.Write(ex, "FieldDelete")

        End Try

    End Sub

#End Region

End Class
