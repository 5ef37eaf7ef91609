' Hosts a Windows Forms editor for the ACT framework's custom sub-entity tables. It lists the
' tables in a combo box and shows the selected table's fields in a Janus GridEX bound to a schema
' DataSet. Link and button clicks are routed to actions that create, import, export and delete
' tables, add, edit and delete fields, change field security, and work with layouts and view
' settings. RefreshGUI is the hub: after field, table and settings changes it reloads the table
' list, re-reads the current descriptor by name, rebuilds the schema and rebinds the grid, keeping
' the previous combo index and grid row where it can. EntityDescriptor is the state that the
' field, table, layout and view actions work on. The combo's SelectedIndexChanged handler is
' detached while RefreshGUI rebuilds the list and reattached before it finishes, because that
' handler itself calls RefreshGUI.
Imports System.Data
Imports System.Xml
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports System.Collections.Generic
Imports Gallanex.Common.Classes.Objects
Imports Gallanex.UI.Designer
Imports System.ComponentModel
Imports Gallanex.Common.Toolkit

''' <summary>
''' Form whose public surface is the constructor, the shared EntityDefineSaved event with its
''' delegate type, and the EntityManager property; everything else is private handler logic driven
''' by clicks on links, buttons, the grid and the combo.
''' </summary>
Public Class frmEntityDefine
    Inherits CustomControls.FormGallanex
#Region "Events"
    ''' <summary>
    ''' Shared, so handlers attach at class level and hear every instance of the form; it is raised
    ''' from the close button only, after Close, and carries no arguments.
    ''' </summary>
    Public Shared Event EntityDefineSaved As CustomEventArgs
#End Region

#Region "Constructors"
    ''' <summary>
    ''' True only when the stored preference text is exactly "TRUE"; any other text, including
    ''' lower-case "true", gives False. When True, RefreshGUI adds a Contact entry to the table
    ''' list.
    ''' </summary>
    Private ReadOnly Property SupportParentEntities() As Boolean
        Get
            If Preferences.GetValue("SupportParentEntities") = "TRUE" Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

#End Region

#Region "Method Constructor"
    ''' <summary>
    ''' Stores the host objects and preferences first, because CreateNewTable and RefreshGUI both
    ''' read HostFramework and Preferences. If the template path names an existing file, the form is
    ''' shown and table creation starts at once, before the isRestricted value list is set up and
    ''' before the permission check runs. pnlCustomTableOpen only decides whether the custom table
    ''' panel is visible.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, _
                    ByVal HostFramework As ActFramework, ByVal cEntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor, _
                    ByVal AvailViewsDataTable As ModuleOptions.AvailViewsDataTable, _
                    ByVal sTemplateName As String, ByVal sTemplateNameandPath As String, ByVal NewMode As Boolean, ByVal Preferences As Preferences_Impact, _
                    ByVal pnlCustomTableOpen As Boolean)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.Preferences = Preferences
        pnlCustomTable.Visible = pnlCustomTableOpen
        GridExFunctions.GridExSetDefaultStyle(GridEX1)

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        'setup draw pages
        ''''''''''''''''''''''''''''''''''''''''''''''''''''
        pnl1FieldName.Dock = DockStyle.Fill
        ' The three pages fill the same area; the visibility flags set here and in RefreshGUI
        ' decide whether the field page, the welcome page (no tables yet) or the no-access page is
        ' the one showing.
        pnl2Welcome.Dock = DockStyle.Fill
        pnl3NoAccess.Dock = DockStyle.Fill
        pnl1FieldName.Visible = True
        pnl2Welcome.Visible = False
        EntityDescriptor = cEntityDescriptor

        AvailViews = AvailViewsDataTable

        If IO.File.Exists(sTemplateNameandPath) Then
            Me.Show()
            CreateNewTable(sTemplateName, sTemplateNameandPath)
        End If
        ' Replaces the isRestricted check column with a drop-down that maps False to "Blank" and
        ' True to "isRestricted"; when the grid has no column by that name the lookup gives
        ' Nothing and this setup is skipped.
        Dim valueListColumn As Janus.Windows.GridEX.GridEXColumn = GridEX1.RootTable.Columns("isRestricted")
        If valueListColumn IsNot Nothing Then
            valueListColumn.HasValueList = True
            valueListColumn.ValueList.Clear()
            ' Add items to the value list.
            valueListColumn.ValueList.Add(New Janus.Windows.GridEX.GridEXValueListItem(False, "", "Blank"))
            valueListColumn.ValueList.Add(New Janus.Windows.GridEX.GridEXValueListItem(True, "", "isRestricted"))
            ' Set the ColumnType profile setting.
            valueListColumn.ColumnType = Janus.Windows.GridEX.ColumnType.DropDownList
        End If
        ' Without modify rights, only the wizard panel stays enabled and the no-access page
        ' replaces the field page; RefreshGUI is not run here, so the combo and grid are left
        ' unfilled at this point.
        If ACTData.CanUserModifyDatabase(HostFramework) = False Then

            ' Subscriber (remote) databases get their own reason text, which tells the user to
            ' make the change on the master database and resynchronise.
            If Me.HostFramework.ActDatabase.IsSubscriber Then
                lblReason.Text = "Reason: This is a remote database. You cannot make changes to a remote database. Please make the changes on the master database then resync your remote."
            Else
                lblReason.Text = "Reason: You do not have privileges to make changes to the database. Please log on to this database as an administrator"
            End If
            pnlFieldOption.Enabled = False
            pnlTableOption.Enabled = False
            panelLayouts.Enabled = False
            panelMathFormulas.Enabled = False
            pnlTableWizards.Enabled = True
            pnl1FieldName.Visible = False
            pnl2Welcome.Visible = False
            pnl3NoAccess.Visible = True
        Else
            RefreshGUI()
        End If
    End Sub


#End Region

#Region "Custom Parent Entities"

    ''' <summary>
    ''' Cancels a check only when it comes from a child row being checked and that row's Id cell
    ''' holds 1; unchecking and every other change type pass through untouched.
    ''' </summary>
    Private Sub OnRowCheckChanging(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowCheckStateChangingEventArgs)
        If e.ChangeType = Janus.Windows.GridEX.CheckStateChangeType.ChildCheckChanging AndAlso _
           e.CheckState = Janus.Windows.GridEX.RowCheckState.Checked AndAlso e.Row.Cells("Id").Value = 1 Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Builds a parent-entity value by adding up the value of each checked item, read late-bound.
    ''' Example: with Contacts and Groups checked the result is Contact + Group, the value that
    ''' setParentEntities later tests flag by flag with And. With nothing checked the loop does not
    ''' run and 0 is returned; an exception is logged and also returns 0.
    ''' </summary>
    Private Function getParentEntities(ByVal chkListbox As CheckedListBox) As CustomEntities.ParentEntity
        Try
            Dim vList As CheckedListBox.CheckedItemCollection = chkListbox.CheckedItems
            Dim cParentEntity As CustomEntities.ParentEntity = 0
            For Each vItem In vList
                With vItem
                    cParentEntity += .value 'add those items together
                End With
            Next
            Return cParentEntity
        Catch ex As Exception
            LogError.Write(ex, "getParentEntities")
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Rebuilds the list of possible parent entities for display. An item is checked when its flag
    ''' is set in cParentEntity, so Contact Or Company checks those two and leaves Groups unchecked.
    ''' Nothing compared with an enum means zero, so a zero value takes the second branch and checks
    ''' every entry. The list is disabled at the end in both cases, so the user sees the parent
    ''' entities but cannot change them.
    ''' </summary>
    Private Sub setParentEntities(ByVal cParentEntity As CustomEntities.ParentEntity)
        Try
            chklstParentEntity.Items.Clear()
            If cParentEntity <> Nothing Then
                chklstParentEntity.Items.Add(New ObjectNamed(CustomEntities.ParentEntity.Contact, "Contacts"), (cParentEntity And CustomEntities.ParentEntity.Contact) = CustomEntities.ParentEntity.Contact)
                chklstParentEntity.Items.Add(New ObjectNamed(CustomEntities.ParentEntity.Company, "Companies"), (cParentEntity And CustomEntities.ParentEntity.Company) = CustomEntities.ParentEntity.Company)
                chklstParentEntity.Items.Add(New ObjectNamed(CustomEntities.ParentEntity.Group, "Groups"), (cParentEntity And CustomEntities.ParentEntity.Group) = CustomEntities.ParentEntity.Group)
                If System.Reflection.Assembly.GetEntryAssembly.GetName().Version > New Version(12, 0, 0, 0) Then
                    chklstParentEntity.Items.Add(New ObjectNamed(CustomEntities.ParentEntity.Opportunity, "Opportunities"), (cParentEntity And CustomEntities.ParentEntity.Opportunity) = CustomEntities.ParentEntity.Opportunity)
                End If
            Else
                chklstParentEntity.Items.Add(New ObjectNamed(CustomEntities.ParentEntity.Contact, "Contacts"), True)
                chklstParentEntity.Items.Add(New ObjectNamed(CustomEntities.ParentEntity.Company, "Companies"), True)
                chklstParentEntity.Items.Add(New ObjectNamed(CustomEntities.ParentEntity.Group, "Groups"), True)
                If System.Reflection.Assembly.GetEntryAssembly.GetName().Version > New Version(12, 0, 0, 0) Then
                    chklstParentEntity.Items.Add(New ObjectNamed(CustomEntities.ParentEntity.Opportunity, "Opportunities"), True)
                End If
            End If
            chklstParentEntity.Enabled = False
            chklstParentEntity.ThreeDCheckBoxes = True
            ' The list shows each ObjectNamed by its Name, while getParentEntities reads the
            ' numeric value of the checked items.
            chklstParentEntity.DisplayMember = "Name"
            chklstParentEntity.ValueMember = "Value"
        Catch ex As Exception
            LogError.Write(ex, "setParentEntities")
        End Try
    End Sub

    ''' <summary>
    ''' Changing the parent entities of a saved table is refused: the user is told, and False is
    ''' returned without touching the database, whatever arguments are passed.
    ''' </summary>
    Private Function updateParentEntities(ByVal cParetnEntity As CustomEntities.ParentEntity, ByVal cCustomEntityDescriptor As CustomEntities.CustomEntityDescriptor) As Boolean
        Try
            MessageBox.Show("ACT! does not support changing the parent entities after it has been saved." & vbCr & vbCr & "No changes will be made to the database.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        Catch ex As Exception

        End Try
        Return False
    End Function

#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Reloads everything shown: the parent list, the table combo, the current descriptor, the
    ''' schema and the grid. i1 and i2 keep the combo index and grid row from before the refresh so
    ''' the user keeps their place; i1 is replaced by the index where the current descriptor is
    ''' found. Any exception is logged, and the steps after it are not run.
    ''' </summary>
    Private Sub RefreshGUI()
        Try
            Dim i1 As Integer = uicboCustomTables.SelectedIndex
            Dim i2 As Integer = GridEX1.Row
            'Rebuild the combo list
            RemoveHandler uicboCustomTables.SelectedIndexChanged, AddressOf uicboCustomTables_SelectedIndexChanged

            If Not Me._EntityDescriptor Is Nothing Then
                setParentEntities(_EntityDescriptor.ParentEntity)
            Else
                setParentEntities(Nothing)
            End If

            ' Emptying the bound Schema table clears the grid at once; a fresh DataSet is loaded
            ' and bound below only when a descriptor is current.
            If Me.dsStructure IsNot Nothing Then
                Me.dsStructure.Tables("Schema").Rows.Clear()
            End If
            lblTop.Text = "Create, edit, or delete custom tables and fields"
            lblTop.ForeColor = SystemColors.Highlight
            lblTopDescription.Text = "Create a new field, or select a field from the list to edit or delete. Select the desired action in the Field Tasks menu to the left."
            'Count the items they must match to refresh
            If uicboCustomTables.Items.Count <> HostFramework.CustomEntities.GetCustomSubEntities.Length Then
                uicboCustomTables.Items.Clear()
                uicboCustomTables.Items.AddRange(HostFramework.CustomEntities.GetCustomSubEntities)
                If SupportParentEntities = True Then
                    ' This extra entry is an ObjectNamed, not a descriptor; selecting it makes the
                    ' combo handler clear EntityDescriptor and set ParentEntity instead.
                    uicboCustomTables.Items.Add(New ObjectNamed(GallanexEnumorators.ParentEntity.Contact, "Contact"))
                End If
                'make the relation not visible, relation should only be visible to designers
                If System.IO.File.Exists(LogError.DisplayErrorsFileName) = False Then
                    For Each item As Object In uicboCustomTables.Items
                        If TypeOf item Is CustomEntityDescriptor AndAlso CType(item, CustomEntityDescriptor).Name.ToString.ToUpper = ACTData.GALLANEX_RELATION_ENTITY_NAME.ToString.ToUpper Then
                            uicboCustomTables.Items.Remove(item)
                            Exit For
                        End If
                    Next
                End If
                uicboCustomTables.DisplayMember = "Displayname"
                ' Sorting reorders the items, so an index saved in i1 may point at a different
                ' table after a rebuild; the name search further down corrects i1 whenever a
                ' descriptor is current.
                uicboCustomTables.Sorted = True
            End If

            ' The descriptor is fetched again by name so that changes made through other dialogs
            ' are picked up; a Nothing result skips the schema load that follows.
            If Not EntityDescriptor Is Nothing Then
                EntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, EntityDescriptor.Name)
            End If

            If Not EntityDescriptor Is Nothing Then
                Dim fieldDescriptorManager As New Act.Framework.Database.FieldDescriptorManager(HostFramework)
                ' The last argument hides system fields whenever chkShowSystemFields is unchecked.
                dsStructure = DataSchema.PopulateSchemaFromCustomEntity(HostFramework, fieldDescriptorManager, EntityDescriptor, Not chkShowSystemFields.Checked)
            End If
            pnlFieldOption.Enabled = True
            pnlTableOption.Enabled = True
            panelLayouts.Enabled = True
            panelMathFormulas.Enabled = True
            pnlTableWizards.Enabled = True

            ' With no tables, only the wizard panel stays enabled and the welcome page replaces
            ' the field grid.
            If uicboCustomTables.Items.Count = 0 Then
                pnlFieldOption.Enabled = False
                pnlTableOption.Enabled = False
                panelLayouts.Enabled = False
                panelMathFormulas.Enabled = False
                pnlTableWizards.Enabled = True
                pnl1FieldName.Visible = False
                pnl2Welcome.Visible = True
                pnl3NoAccess.Visible = False
            Else
                pnl1FieldName.Visible = True
                pnl2Welcome.Visible = False
                pnl3NoAccess.Visible = False
            End If
            ' Finds the current table by upper-cased name among the descriptor items, skipping
            ' ObjectNamed entries; i3 counts every item, so it equals the combo index of the
            ' match.
            If Not Me.EntityDescriptor Is Nothing Then
                'find the table in the list and reset the index
                Dim i3 As Integer = 0
                For Each cItem As Object In uicboCustomTables.Items
                    If TypeOf cItem Is CustomEntities.CustomEntityDescriptor AndAlso CType(cItem, CustomEntities.CustomEntityDescriptor).Name.ToUpper = Me.EntityDescriptor.Name.ToUpper Then
                        uicboCustomTables.SelectedIndex = i3
                        i1 = i3
                        Exit For
                    End If
                    i3 += 1
                Next
            Else
                If uicboCustomTables.Items.Count <> 0 Then
                    uicboCustomTables.SelectedIndex = 0
                End If
            End If

            llCreateNewField.Enabled = True
            llDeleteField.Enabled = True
            llEditField.Enabled = True
            llFieldSecurity.Enabled = True

            ' Covers a first load with no current descriptor. With two tables listed, the branch
            ' above already selected index 0 while the handler was detached, but i1 is still -1,
            ' so this branch reattaches the handler, selects index 0, takes the descriptor from
            ' that item and loads its schema. TryCast leaves EntityDescriptor Nothing when item 0
            ' is the ObjectNamed Contact entry, and then no schema is loaded.
            If i1 < 0 And uicboCustomTables.Items.Count > 0 Then
                AddHandler uicboCustomTables.SelectedIndexChanged, AddressOf uicboCustomTables_SelectedIndexChanged
                uicboCustomTables.SelectedIndex = 0
                EntityDescriptor = TryCast(uicboCustomTables.SelectedItem, CustomEntities.CustomEntityDescriptor)
                Dim fieldDescriptorManager As New Act.Framework.Database.FieldDescriptorManager(HostFramework)
                If EntityDescriptor IsNot Nothing Then dsStructure = DataSchema.PopulateSchemaFromCustomEntity(HostFramework, fieldDescriptorManager, EntityDescriptor, Not chkShowSystemFields.Checked)
            Else
                ' Restores the old index only when it is still in range; the handler is reattached
                ' afterwards, so this restore does not start another refresh.
                If i1 < uicboCustomTables.Items.Count Then uicboCustomTables.SelectedIndex = i1
                AddHandler uicboCustomTables.SelectedIndexChanged, AddressOf uicboCustomTables_SelectedIndexChanged
            End If

            ' SetDataBinding points the grid at the new Schema table, and Refetch and Refresh
            ' reload and repaint its rows. The old row comes back only if it still exists: row 5
            ' is restored only when the grid now has at least 6 rows.
            If dsStructure IsNot Nothing Then
                GridEX1.SetDataBinding(dsStructure.Tables("Schema"), "")

                GridEX1.Refetch()
                GridEX1.Refresh()
                If i2 < GridEX1.RowCount Then GridEX1.Row = i2 'reset the datagrid
            End If

        Catch ex As Exception
            LogError.Write(ex, "RefreshGUI")
        End Try
    End Sub
    ''' <summary>
    ''' Returns True only after the entity is created, the list refreshed and the new table
    ''' selected; a cancelled dialog, a Nothing descriptor or an exception returns False.
    ''' tempTableName goes to the name dialog and, when TemplateFileName exists, picks the template
    ''' to load; otherwise the "_BLANK" template is used with no file.
    ''' </summary>
    Private Function CreateNewTable(ByVal tempTableName As String, ByVal TemplateFileName As String) As Boolean
        Try
            Dim frm As Gallanex.Common.Views.frmNewTableName = New Gallanex.Common.Views.frmNewTableName(HostFramework, tempTableName)
            frm.ShowDialog(Me.HostApplication)

            If frm.DialogResult = Windows.Forms.DialogResult.OK Then
                Dim StringtoSave As String
                Dim ActualTable As String
                ' Two names are kept. StringtoSave, with invalid characters and spaces removed, is
                ' the internal name used to create the entity, build the preference keys and find
                ' the new item afterwards; ActualTable, only trimmed, is passed as the display
                ' name. Example: if stripping leaves "My Projects", the internal name becomes
                ' "MyProjects".
                ActualTable = frm.NewTableName.Trim
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                'remove invalid characters
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                StringtoSave = Utilities.Strings.StripInvalidCharacters(ActualTable)
                StringtoSave = StringtoSave.Replace(" ", "")

                ActualTable = frm.NewTableName.Trim
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                'use this to blank out the custome view like contact with no data.
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                Dim StringParentEntity As String = String.Empty
                ' The cursor is restored before the Nothing check, so returning False early does
                ' not leave the wait cursor showing.
                Dim cur As Cursor = Cursor.Current
                Cursor.Current = Cursors.WaitCursor

                'Define The structure
                If System.IO.File.Exists(TemplateFileName) Then
                    dsStructure = DataSchema.PopulateDataSetfromTemplate(HostFramework, tempTableName, TemplateFileName)
                Else
                    dsStructure = DataSchema.PopulateDataSetfromTemplate(HostFramework, "_BLANK", String.Empty)
                End If

                ' Parent entities come from whatever is checked in chklstParentEntity at this
                ' moment; an empty list gives 0. The fields of the new entity come from the Schema
                ' table of the template-built DataSet.
                Me.EntityDescriptor = CustomSubEntity.NewSubEntity(HostFramework, StringtoSave, ActualTable, getParentEntities(chklstParentEntity), True, StringParentEntity, dsStructure.Tables("Schema"))

                Cursor.Current = cur
                If Me.EntityDescriptor Is Nothing Then Return False

                'Make sure the cuastom views are visible.
                Preferences.SetValue(Preferences.CurrentDatabaseName & ".MasterSwitch.Gallanex.UI.iCustomView_" & StringtoSave, "TRUE")
                Preferences.SetValue(Preferences.CurrentDatabaseName & ".NavBarSwitch.act-ui://com.act/application/menu/view/" & StringtoSave, "TRUE")


                ' RefreshGUI runs with EntityDescriptor already set to the new table. The loop
                ' then selects the item whose displayname equals the internal name, ignoring case;
                ' the handler is attached by now, so a change of selection runs RefreshGUI again.
                RefreshGUI()

                For Each x In uicboCustomTables.Items
                    If x.displayname.ToString.ToUpper = StringtoSave.ToUpper Then
                        uicboCustomTables.SelectedItem = x
                        Exit For
                    End If

                Next
                MessageBox.Show("Table created! Your database has been updated.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return True
            End If

        Catch ex As Exception
            LogError.Write(ex, "SaveView")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Works only when exactly one grid row is selected. A DBNull descriptor cell means the user
    ''' lacks field-level access and offers to open FieldSecurity; a descriptor that is Nothing only
    ''' shows an error. Fields whose alias is in either system list are refused before any edit
    ''' dialog opens, and the grid is refreshed only when the edit dialog returns OK.
    ''' </summary>
    Private Sub FieldEdit()
        Try
            If GridEX1.SelectedItems.Count = 1 Then
                Dim cFieldDescriptor As CustomEntities.CustomEntityFieldDescriptor = Nothing
                If Not GridEX1.GetRow.DataRow.item("FieldDescriptor") Is DBNull.Value Then
                    cFieldDescriptor = GridEX1.GetRow.DataRow.item("FieldDescriptor")
                    If cFieldDescriptor Is Nothing Then
                        MessageBox.Show("Make sure you have field level security to access this field.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        Select Case cFieldDescriptor.Alias
                            Case "PositionInList", "ColorInList", "Completed", "ParentEntityID", "ParentEntityName", "ChildEntityID", "ChildEntityName"
                                MessageBox.Show("You can not edit a system field.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                Exit Sub
                            Case "PRIVATE", "CREATE_DATE", "EDIT_DATE"
                                MessageBox.Show("You can not edit an ACT! system field.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                Exit Sub
                        End Select

                        ' The custom-entity field descriptor is converted to a framework field
                        ' descriptor before being handed to the edit dialog.
                        If CustomSubEntity.SubEntityFieldEdit(HostFramework, CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor(HostFramework, EntityDescriptor, DirectCast(cFieldDescriptor, CustomEntities.CustomEntityFieldDescriptor)), EntityDescriptor) = Windows.Forms.DialogResult.OK Then
                            RefreshGUI()
                        End If
                    End If
                Else
                    If MessageBox.Show("You do not have field level security to modify this field. Do you want to change field level security now?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        FieldSecurity()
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
    ''' Asks for confirmation with No as the default button, then deletes the selected field and
    ''' rebuilds the schema. A DBNull descriptor cell is treated as missing field-level access and
    ''' offers the security dialog instead of deleting.
    ''' </summary>
    Private Sub FieldDelete()
        Try
            If GridEX1.SelectedItems.Count = 1 Then
                Dim sMessage As String = String.Empty
                sMessage = "Are you sure you want to delete this field and all the data in it?"
                If MessageBox.Show(sMessage, "Impact Suite".ToUpper, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = MsgBoxResult.Yes Then
                    Dim cFieldDescriptor As CustomEntities.CustomEntityFieldDescriptor = Nothing
                    If Not GridEX1.GetRow.DataRow.item("FieldDescriptor") Is DBNull.Value Then
                        cFieldDescriptor = GridEX1.GetRow.DataRow.item("FieldDescriptor")
                    End If
                    If cFieldDescriptor Is Nothing Then
                        If MessageBox.Show("You do not have field level security to modify this field. Do you want to change field level security now?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                            FieldSecurity()
                        End If
                    Else
                        Dim cur As Cursor = Cursor.Current
                        Cursor.Current = Cursors.WaitCursor
                        ' ResumeNotification sits in Finally, so notifications are resumed even
                        ' when the delete throws.
                        Act.Framework.Database.DescriptorBaseManager.SuspendNotification()
                        Try
                            If CustomSubEntity.SubEntityFieldDelete(HostFramework, EntityDescriptor, cFieldDescriptor) Then
                                dsStructure = DataSchema.PopulateSchemaFromCustomEntity(HostFramework, EntityManager, EntityDescriptor)
                                RefreshGUI()
                            End If
                        Finally
                            Act.Framework.Database.DescriptorBaseManager.ResumeNotification()
                        End Try
                        Cursor.Current = cur
                    End If
                End If
            Else
                Dim sMessage As String = String.Empty
                sMessage = "Please select a field from the list to delete"
                MessageBox.Show(sMessage, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            LogError.Write(ex, "FieldDelete")
        End Try
    End Sub

    Private Sub FieldNew()
        Try
            ' Opens the add-field flow for the current table; a Nothing result leaves the schema
            ' and grid as they were.
            Dim fieldDescriptor As Act.Framework.Database.FieldDescriptor = CustomSubEntity.SubEntityFieldAdd(HostFramework, EntityDescriptor)
            If fieldDescriptor IsNot Nothing Then
                dsStructure = DataSchema.PopulateSchemaFromCustomEntity(HostFramework, EntityManager, EntityDescriptor)
                RefreshGUI()
            End If
        Catch ex As Exception
            LogError.Write(ex, "FieldNew")
        End Try
    End Sub
#End Region

#Region "EventHandlers"

    ''' <summary>
    ''' Works on one selected row. A DBNull SecurityFieldDescriptor cell is reported as a table that
    ''' must be saved first; otherwise the security dialog opens and the grid is refreshed only on
    ''' OK.
    ''' </summary>
    Private Sub FieldSecurity()
        Try
            If GridEX1.SelectedItems.Count = 1 Then
                If Not GridEX1.GetRow.DataRow.item("SecurityFieldDescriptor") Is DBNull.Value Then
                    If CustomSubEntity.SubEntityFieldSecurity(HostFramework, GridEX1.GetRow.DataRow.item("SecurityFieldDescriptor")) = Windows.Forms.DialogResult.OK Then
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
    ''' <summary>
    ''' Edit, delete and security links need a selection, while creating a field is always allowed;
    ''' RefreshGUI turns all four on again whatever the selection.
    ''' </summary>
    Private Sub GridEX1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX1.SelectionChanged
        If GridEX1.SelectedItems.Count = 0 Then
            llCreateNewField.Enabled = True
            llEditField.Enabled = False
            llDeleteField.Enabled = False
            llFieldSecurity.Enabled = False
        Else
            llCreateNewField.Enabled = True
            llEditField.Enabled = True
            llDeleteField.Enabled = True
            llFieldSecurity.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Double-clicking a row takes the same path as the Edit link.
    ''' </summary>
    Private Sub GridEX1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX1.DoubleClick
        FieldEdit()
    End Sub

    ''' <summary>
    ''' Needs modify rights on the current connection and then a second logon: the credentials typed
    ''' into frmLoginDeleteEntity open a separate ActFramework on the same PAD file, and only if
    ''' that logon succeeds with modify rights is the delete confirmed and run. The second framework
    ''' is logged off before the table is deleted. After the rights branch finishes,
    ''' EntityDescriptor is cleared and RefreshGUI runs, which selects the first listed table.
    ''' </summary>
    Private Sub TableDelete()
        Try
            'check for security if they can not modify the database they can not deleted databases
            If ACTData.CanUserModifyDatabase(HostFramework) Then
                Dim fLogin As New frmLoginDeleteEntity
                fLogin.Label1.Text = "You are about to delete the custom table: " & EntityDescriptor.Name.ToString.ToUpper
                If fLogin.ShowDialog = Windows.Forms.DialogResult.OK Then
                    'verify login
                    Dim HostFramework1 As New ActFramework
                    'either good or not
                    Try
                        ' A failed logon shows the exception text and leaves IsLoggedOn False, so
                        ' nothing is deleted.
                        HostFramework1.LogOn(HostApplication.PADFileToOpen, fLogin.txtUsername.Text, fLogin.txtPassword.Text)
                    Catch ex As Exception
                        MessageBox.Show(ex.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End Try
                    If HostFramework1.IsLoggedOn Then
                        If ACTData.CanUserModifyDatabase(HostFramework1) Then
                            HostFramework1.LogOff()
                            HostFramework1 = Nothing
                            ' No is the default button, so pressing Enter keeps the table.
                            If MessageBox.Show("This action deletes the custom table and all the data from the custom table." & vbCr &
                            vbCr &
                            "Do you want to delete this table?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = MsgBoxResult.Yes Then

                                Dim cur As Cursor = Cursor.Current
                                Cursor.Current = Cursors.WaitCursor

                                CustomSubEntity.SubEntityDelete(HostFramework, EntityDescriptor.Name)

                                'remove the custom views.
                                Preferences.SetValue(Preferences.CurrentDatabaseName & ".MasterSwitch.Gallanex.UI.iCustomView_" & EntityDescriptor.Name, "FALSE")
                                Preferences.SetValue(Preferences.CurrentDatabaseName & ".NavBarSwitch.act-ui://com.act/application/menu/view/" & EntityDescriptor.Name, "FALSE")

                                'Refersh
                                uicboCustomTables.Items.Clear()
                                Cursor.Current = cur
                                'message
                                MessageBox.Show("Delete completed. Your database has been updated.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        Else
                            HostFramework1.LogOff()
                            HostFramework1 = Nothing
                        End If

                    End If
                End If
                EntityDescriptor = Nothing
                RefreshGUI()
            Else
                If HostFramework.ActDatabase.IsSubscriber Then
                    MessageBox.Show("You cannot make changes to a remote database .", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)

                Else
                    MessageBox.Show("You do not have privileges to make changes to the database .", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "DeleteTable")
        End Try
    End Sub

    Private Sub uiBtnCustomViewDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        TableDelete()
    End Sub

    ''' <summary>
    ''' Opens the interface options for the first AvailViews row whose ViewCustomTableName matches
    ''' the current table, ignoring case; the module dataset is saved and the screen refreshed only
    ''' when that dialog returns Yes.
    ''' </summary>
    Private Sub uiBtnCustomViewEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            For Each CustomViewRow As ModuleOptions.AvailViewsRow In AvailViews.Rows
                If EntityDescriptor.Name.ToString.ToUpper = CustomViewRow.ViewCustomTableName.ToUpper Then
                    Dim lframe As New frmEntityDefineInterfaceOptions(HostFramework, EntityDescriptor, _
                                                                      CustomViewRow, Preferences)

                    If lframe.ShowDialog() = Windows.Forms.DialogResult.Yes Then
                        Preferences.SaveModulesDataSet(HostFramework, AvailViews)
                        RefreshGUI()
                    End If
                    Exit For
                End If
            Next
        Catch ex1 As Exception
            LogError.Write(ex1, "uiBtnCustomViewNew_Click")
        End Try
    End Sub

    Private Sub uiBtnCustomViewNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnFirstBlank.Click
        Try
            CreateNewTable(String.Empty, String.Empty)

        Catch ex As Exception
            LogError.Write(ex, "uiBtnCustomViewNew_Click")
        End Try
    End Sub

    ''' <summary>
    ''' The sender is read late-bound. An ObjectNamed item, the Contact entry, switches to
    ''' parent-entity mode with no descriptor; any other item is taken as the new descriptor.
    ''' Exceptions are rethrown here instead of logged.
    ''' </summary>
    Private Sub uicboCustomTables_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If TypeOf (sender.selecteditem) Is ObjectNamed Then
                EntityDescriptor = Nothing
                ParentEntity = sender.selecteditem.value
            Else
                EntityDescriptor = sender.selecteditem
                ParentEntity = Nothing
            End If

            RefreshGUI()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Close the form and notify listeners
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub uiBtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnClose.Click
        ' Close runs first and raises the Closing event, so the settings backup in FormClosing has
        ' already run when listeners of EntityDefineSaved are called.
        Try
            Me.Close()
            RaiseEvent EntityDefineSaved()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Writes the current table's schema to a DTB file the user picks, starting in the templates
    ''' folder under the application's startup path. FieldDescriptor cells are cleared first so the
    ''' file holds no framework objects, and WriteSchema stores the column definitions with the
    ''' rows. TableImport hands such files to CreateNewTable as templates.
    ''' </summary>
    Private Sub TableExport()
        Try

            Dim sStartFolder As String = System.Windows.Forms.Application.StartupPath & "\Plugins\Gallanex Computing\CustomViewTemplates\"
            ' "dtb".ToUpper gives "DTB", used for both the filter text and the file pattern.
            Dim sExten As String = "dtb".ToUpper
            'save layout template
            Dim fShow As New SaveFileDialog
            fShow.Filter = "ACT DataSchema Template (*." & sExten & ")|*." & sExten
            fShow.InitialDirectory = sStartFolder
            fShow.CreatePrompt = False
            fShow.Title = "Impact Suite"
            If fShow.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim dslayouutTemplate As New DataSet
                dslayouutTemplate = DataSchema.PopulateSchemaFromCustomEntity(HostFramework, EntityManager, EntityDescriptor)

                For Each xrow As DataRow In dslayouutTemplate.Tables(0).Rows
                    xrow("FieldDescriptor") = Nothing
                Next
                dslayouutTemplate.WriteXml(fShow.FileName, XmlWriteMode.WriteSchema)
                dslayouutTemplate = Nothing
            End If
        Catch ex As Exception
            LogError.Write(ex, "TableExport")
        End Try
    End Sub

    Private Sub llTableExport_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llTableExport.LinkClicked
        TableExport()
    End Sub

    Private Sub uiBtnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TableExport()
    End Sub

    ''' <summary>
    ''' Lets the user pick a DTB file from the Tables template folder and uses its name without
    ''' extension as the template name. Example: choosing Projects.DTB calls
    ''' CreateNewTable("Projects", full path of that file).
    ''' </summary>
    Private Sub TableImport()
        Try

            Dim sStartFolder As String = System.Windows.Forms.Application.StartupPath & "\Plugins\Gallanex Computing\CustomViewTemplates\Tables"
            Dim sExten As String = "dtb".ToUpper
            Dim FriendlyNameWithNoExt As String
            Dim fShow As New OpenFileDialog
            fShow.Filter = "ACT! Data Schema Template (*." & sExten & ")|*." & sExten
            fShow.InitialDirectory = sStartFolder
            fShow.Title = "Impact Suite"
            If fShow.ShowDialog() = Windows.Forms.DialogResult.OK Then
                FriendlyNameWithNoExt = Gallanex.Common.Utilities.Computer.JustFileNameNoExt(fShow.FileName)
                CreateNewTable(FriendlyNameWithNoExt, fShow.FileName)
            End If

        Catch ex As Exception
            LogError.Write(ex, "TableImport")
        End Try
    End Sub

    Private Sub llIMportTable_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llTableImport.LinkClicked
        TableImport()
    End Sub

    Private Sub uiBtnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnFirstTable.Click
        TableImport()
    End Sub


    ''' <summary>
    ''' The empty Catch keeps the name empty when no descriptor is current, and that empty name is
    ''' still looked up and passed to the import form. The dialog's result is ignored; the screen is
    ''' refreshed whenever it closes.
    ''' </summary>
    Private Sub ViewImport()
        Try
            Dim cViewName As String = String.Empty
            Try
                cViewName = Me.EntityDescriptor.Name
            Catch

            End Try
            Dim cEntityDescriptor As Object = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, cViewName)
            Dim frm As New frmEntitySettingsImport(HostFramework, Preferences, cEntityDescriptor)
            frm.ShowDialog()
            RefreshGUI()
        Catch ex As Exception
            LogError.Write(ex, "ViewImport")
        End Try
    End Sub


    Private Sub llExportLayout_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llExportLayout.LinkClicked
        ViewCreate()
    End Sub

    Private Sub uiBtnExportLayout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ViewCreate()

    End Sub
    ''' <summary>
    ''' Opens the settings export form for the current table, with the same empty-name behaviour as
    ''' ViewImport, and does not refresh afterwards.
    ''' </summary>
    Private Sub ViewCreate()
        Try
            Dim cViewName As String = String.Empty
            Try
                cViewName = Me.EntityDescriptor.Name
            Catch

            End Try
            Dim cEntityDescriptor As Object = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, cViewName)
            Dim frm As New frmEntitySettingsExport(HostFramework, Preferences, cEntityDescriptor)
            frm.ShowDialog()
        Catch ex As Exception
            LogError.Write(ex, "ViewExport")
        End Try
    End Sub

    Private Sub llImportLayout_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llImportLayout.LinkClicked
        ViewImport()
    End Sub

    Private Sub uiBtnImportLayout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnFirstImport.Click
        ViewImport()
    End Sub

    Private Sub llDeleteField_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llDeleteField.LinkClicked
        FieldDelete()
    End Sub

    Private Sub llEditField_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llEditField.LinkClicked
        FieldEdit()
    End Sub

    Private Sub llCreateNewField_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llCreateNewField.LinkClicked
        FieldNew()
    End Sub

    Private Sub llFieldSecurity_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llFieldSecurity.LinkClicked
        FieldSecurity()
    End Sub

    Private Sub chkHideSystemFields_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RefreshGUI()
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llCreateNewTable.LinkClicked
        Try
            CreateNewTable(String.Empty, String.Empty)
        Catch ex As Exception
            LogError.Write(ex, "uiBtnCustomViewNew_Click")
        End Try
    End Sub


    Private Sub llInterfaceOptions_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llInterfaceOptions.LinkClicked
        Try

            ' Only the first CustomViews row whose name matches, compared case-insensitively, opens
            ' the dialog (its tab, menu, view and calendar settings are that table's columns). Settings
            ' are saved only when that dialog returns Yes.
            Dim dsEntities As DataSet = Preferences.GetSubEntitiesDataSet(HostFramework)
            For Each CustomViewRow As DataRow In dsEntities.Tables("CustomViews").Rows
                If EntityDescriptor.Name.ToString.ToUpper = CustomViewRow("Name").ToString.ToUpper Then
                    Dim lframe As New frmEntityDefineInterfaceOptions(HostFramework, EntityDescriptor, _
                                                                      CustomViewRow, Preferences)

                    If lframe.ShowDialog() = Windows.Forms.DialogResult.Yes Then
                        Preferences.SaveSubEntitiesDataSet(dsEntities)
                        RefreshGUI()
                    End If
                    Exit For
                End If
            Next
        Catch ex1 As Exception
            LogError.Write(ex1, "uiBtnCustomViewNew_Click")
        End Try
    End Sub

    Private Sub llDeleteTable_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llDeleteTable.LinkClicked
        TableDelete()
    End Sub

    ''' <summary>
    ''' Lets the user pick a DTB from the Projects template folder and creates a table from it,
    ''' named after the file; RefreshGUI runs even when the dialog is cancelled.
    ''' </summary>
    Private Sub uiBtnTemlateWizard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnFirstTemplate.Click
        Try
            Dim sStartFolder As String = System.Windows.Forms.Application.StartupPath & "\Plugins\Gallanex Computing\CustomViewTemplates\Projects"
            Dim sExt As String = "dtb".ToUpper
            Dim FriendlyNameWithNoExt As String
            Dim fShow As New OpenFileDialog
            fShow.Filter = "ACT! Data Schema Template (*." & sExt & ")|*." & sExt
            fShow.InitialDirectory = sStartFolder
            fShow.Title = "Impact Suite"
            If fShow.ShowDialog() = Windows.Forms.DialogResult.OK Then
                FriendlyNameWithNoExt = Gallanex.Common.Utilities.Computer.JustFileNameNoExt(fShow.FileName)
                CreateNewTable(FriendlyNameWithNoExt, fShow.FileName)
            End If
            RefreshGUI()
        Catch ex As Exception
            LogError.Write(ex, "llTableWizard_LinkClicked")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the help page for custom tables with the system's default handler for the address.
    ''' </summary>
    Private Sub llWhatIs_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llWhatIs.LinkClicked
        System.Diagnostics.Process.Start("http://www.vendor.example/HelpConsole2014/Impact/default.aspx?pageid=what_is_a_custom_table")
    End Sub

    ''' <summary>
    ''' Opens the matching help page about custom views in the same way.
    ''' </summary>
    Private Sub llWhatIsCustomView_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llWhatIsCustomView.LinkClicked
        System.Diagnostics.Process.Start("http://www.vendor.example/HelpConsole2014/Impact/default.aspx?pageid=what_is_a_custom_view")
    End Sub

#End Region

#Region "Edit Form"
    Private Sub uiBtnLayoutDesign_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        OpenEditForm()
    End Sub

    Private Sub LinkLabel4_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel4.LinkClicked
        OpenEditForm()
    End Sub

    Private Sub LinkLabel5_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel5.LinkClicked
        OpenCreateForm()
    End Sub

    ''' <summary>
    ''' The table name is read before any dialog, so with no current descriptor an exception is
    ''' logged and nothing opens. A chosen .dly file is opened modally in DesignerShell for the
    ''' current table and disposed when the designer closes.
    ''' </summary>
    Private Sub OpenEditForm()
        Try

            Dim CustomViewName As String
            CustomViewName = Me.EntityDescriptor.Name

            Dim cDLYFile As OpenFileDialog = New OpenFileDialog
            cDLYFile.Filter = "Custom Layout (*.dly)|*.dly"
            cDLYFile.InitialDirectory = Preferences.PreferenceFolderShared
            cDLYFile.Title = ("Impact Suite")

            If cDLYFile.ShowDialog = Windows.Forms.DialogResult.OK Then

                '*********************************************
                Dim CustomEntityDescriptor As Object = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, CustomViewName)

                Dim DesignerShell As DesignerShell = New DesignerShell(cDLYFile.FileName, Nothing, CustomViewName, HostFramework, CustomEntityDescriptor, False, False)
                DesignerShell.ShowDialog()
                DesignerShell.Dispose()

            End If
            cDLYFile.Dispose()
            '*********************************************
        Catch ex As Exception
            LogError.Write(ex, "EditForm")
        End Try
    End Sub

    ''' <summary>
    ''' Saves a new .dly layout for the current table and then opens it in the designer. The file
    ''' name is made to start with the table name: the ProperCase form of the name plus a dot is put
    ''' in front unless the name already starts with "TABLENAME." (any case), and also when it
    ''' starts with "TABLENAME.DLY".
    ''' </summary>
    Private Sub OpenCreateForm()
        Try

            Dim CustomViewName As String
            CustomViewName = Me.EntityDescriptor.Name

            Dim cDLYFile As SaveFileDialog = New SaveFileDialog
            cDLYFile.Filter = "Custom Layout (*.dly)|*.dly"
            cDLYFile.InitialDirectory = Preferences.PreferenceFolderShared
            cDLYFile.Title = ("Impact Suite")

            If cDLYFile.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim cFileName As String
                Dim cFileNameJusted As String
                Dim cFilePath As String
                cFileName = cDLYFile.FileName
                cFileNameJusted = Utilities.Computer.JustFileName(cDLYFile.FileName)
                cFilePath = Utilities.Computer.JustPath(cDLYFile.FileName) & "\"
                ' Example for table "projects": "Main.dly" becomes ProperCase("projects") &
                ' ".Main.dly" in the same folder, "projects.main.dly" is kept, and "projects.dly"
                ' also gets the prefix because it starts with "PROJECTS.DLY".
                If (Not cFileNameJusted.ToUpper.StartsWith(Me.EntityDescriptor.Name.ToString.ToString.ToUpper & ".")) Or cFileNameJusted.ToUpper.StartsWith(Me.EntityDescriptor.Name.ToString.ToString.ToUpper & ".DLY") Then
                    cFileName = cFilePath & Utilities.Strings.ProperCase(Me.EntityDescriptor.Name) & "." & cFileNameJusted
                Else
                    cFileName = cFilePath & cFileNameJusted
                End If
                If Not Me.EntityDescriptor Is Nothing Then
                    '    Preferences Object 
                    Dim PreferencesView As New Preferences_View(System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\Gallanex Impact V5\Gallanex.UI.Toolkit\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase, CustomViewName, True, String.Empty)
                    ' The edit form is constructed with the target file name and disposed straight
                    ' away; the designer below opens only if a file now exists at that path.
                    Dim frmcustomview As New frmSubEntityItemEditGallanex(HostApplication, HostFramework, ACTData.ACTTableName.TBL_CUSTOM, GallanexEnumorators.EntityViewMode.Edit, GallanexEnumorators.EntityTabMode.Layout, Me.EntityManager, Nothing, Nothing, Nothing, Nothing, Nothing, PreferencesView, Preferences, cFileName)
                    frmcustomview.Dispose()
                    frmcustomview = Nothing

                End If
                'update the layout in design mode
                If System.IO.File.Exists(cFileName) Then
                    Dim CustomEntityDescriptor As Object = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, CustomViewName)

                    Dim DesignerShell As DesignerShell = New DesignerShell(cFileName, Nothing, CustomViewName, HostFramework, CustomEntityDescriptor, False, False)
                    DesignerShell.ShowDialog()
                    DesignerShell.Dispose()

                End If
            End If
            cDLYFile.Dispose()
            '*********************************************
        Catch ex As Exception
            LogError.Write(ex, "EditForm")
        End Try
    End Sub
#End Region

#Region "Math Painter"
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        OpenMathFormulas()
    End Sub
    Private Sub OpenMathFormulas()
        Try
        Catch ex As Exception
            LogError.Write(ex, "OpenMathFormulas")
        End Try
    End Sub
    Private Sub LinkLabel1_LinkClicked_1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        OpenMathFormulas()
    End Sub
#End Region

    ''' <summary>
    ''' Back up the settings when the form closes
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Friend Sub FormClosing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Runs on Closing; a failed backup is logged and does not stop the form from closing.
        Try
            Backup.BackupImpactSettings(HostFramework)
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "SavePreferences:BackupImpactSettings")
        End Try
    End Sub

#Region "Upgrade"


    ''' <summary>
    ''' Reads the metadata XML from the workgroup's Layouts folder and runs the conversion dialog on
    ''' its Relationship table. It goes ahead only when that file exists and the .Converted file
    ''' beside it does not; a DataSet without a Relationship table does nothing.
    ''' </summary>
    Private Sub UpgradeCompetitor_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles UpgradeCompetitor.LinkClicked
        Dim xmlFileName As String = Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Layouts\Metadata.dna.xml"
        Dim xmlFileNameHide As String = Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Layouts\Metadata.dna.Converted"

        If System.IO.File.Exists(xmlFileName) And Not System.IO.File.Exists(xmlFileNameHide) = True Then
            If IO.File.Exists(xmlFileName) Then
                Dim xmlds As New DataSet
                xmlds.ReadXml(xmlFileName)
                If xmlds.Tables("Relationship") IsNot Nothing Then
                    Dim worker As New Gallanex.Common.ImportEngine.frmConvert(HostFramework, Preferences, xmlds.Tables("Relationship"))
                    worker.ShowDialog()
                End If
            End If
        Else
            MessageBox.Show("File was not found :" & xmlFileName, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End If
    End Sub

    ''' <summary>
    ''' Opens the parent-child conversion dialog with the host application as owner.
    ''' </summary>
    Private Sub UpgradeParentChild_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles UpgradeParentChild.LinkClicked
        Dim worker As New Gallanex.Common.ImportEngine.frmParentChild(HostApplication, HostFramework) 'uses constructor
        worker.ShowDialog(HostApplication)
    End Sub
#End Region

    ''' <summary>
    ''' Opens the duplicate-table dialog with the host application as owner.
    ''' </summary>
    Private Sub lnkCopyTable_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkCopyTable.LinkClicked
        Dim worker As New frmDuplicateChild(HostApplication, HostFramework, Preferences) 'uses constructor
        worker.ShowDialog(HostApplication)

    End Sub

    ''' <summary>
    ''' Reloads the schema so the grid follows the show-system-fields setting at once.
    ''' </summary>
    Private Sub chkShowSystemFields_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowSystemFields.CheckedChanged
        RefreshGUI()
    End Sub

#Region "Properties"
    ''' <summary>
    ''' Built anew on every read from the current EntityDescriptor, so it follows table switches;
    ''' FieldDelete, FieldNew and TableExport pass it to the schema loader.
    ''' </summary>
    Public ReadOnly Property EntityManager() As Act.Framework.CustomEntities.CustomEntityManager(Of CustomSubEntityGallanex)
        Get
            Return Me.HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(EntityDescriptor)
        End Get
    End Property


    ''' <summary>
    ''' Set only by the combo handler; Nothing here is the enum's zero value, used when a real table
    ''' rather than the Contact entry is selected.
    ''' </summary>
    Private _ParentEntity As GallanexEnumorators.ParentEntity = Nothing


    Private Property ParentEntity() As GallanexEnumorators.ParentEntity
        Get
            Return _ParentEntity
        End Get
        Set(ByVal value As GallanexEnumorators.ParentEntity)
            _ParentEntity = value
        End Set
    End Property


    Private _EntityDescriptor As CustomEntities.CustomEntityDescriptor

    ''' <summary>
    ''' The table every field, layout, view and delete action works on; RefreshGUI replaces it with
    ''' a fresh copy fetched by name.
    ''' </summary>
    Private Property EntityDescriptor() As CustomEntities.CustomEntityDescriptor
        Get
            Return _EntityDescriptor
        End Get
        Set(ByVal value As CustomEntities.CustomEntityDescriptor)
            _EntityDescriptor = value
        End Set
    End Property


    Private _iCurrentRow As Integer
    Private _isDirty As Boolean = False
    Private _isNew As Boolean = False


    Private _AvailViewsDataTable As ModuleOptions.AvailViewsDataTable
    ''' <summary>
    ''' Host application, framework and preferences are set once in the constructor and used by
    ''' every action.
    ''' </summary>
    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As ActFramework
    Private Preferences As Preferences_Impact
    ''' <summary>
    ''' Used only by uiBtnCustomViewEdit_Click, which saves it back through Preferences after its
    ''' options dialog returns Yes.
    ''' </summary>
    Private Property AvailViews() As ModuleOptions.AvailViewsDataTable
        Get
            Return Me._AvailViewsDataTable
        End Get
        Set(ByVal value As ModuleOptions.AvailViewsDataTable)
            _AvailViewsDataTable = value
        End Set
    End Property
    Private _dsStructure As DataSet

    ''' <summary>
    ''' Its Schema table is the grid's data source; each reload replaces the whole DataSet, so
    ''' RefreshGUI has to bind the grid again.
    ''' </summary>
    Private Property dsStructure() As DataSet
        Get
            Return _dsStructure
        End Get
        Set(ByVal value As DataSet)
            _dsStructure = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Parameterless delegate type for EntityDefineSaved, so raising the event passes nothing to
    ''' its listeners.
    ''' </summary>
    Public Delegate Sub CustomEventArgs()

End Class
