' Provides an ACT framework form for defining custom sub-entity tables. It lists the existing
' tables in a combo box and shows the selected table's field schema in a GridEX grid. Links on the
' form create, import, export or delete tables, manage layouts, and add, edit, delete or secure
' fields. Almost every action ends in RefreshGUI, which rebuilds the combo when needed, re-reads
' the current descriptor by name, repopulates the schema DataSet and rebinds the grid. The
' selected descriptor, the schema DataSet and the parent-entity value are shared form state that
' the combo handler and the field and table operations all read and write.
Imports Act.Framework.Database
Imports Act.Framework.CustomEntities
Imports Act.Framework.ActFramework
Imports Act.UI
Imports Act.UI.Controls
Imports Act.UI.Helper
Imports Gallanex.Common.CustomControls
Imports Act.Framework
Imports System.IO
Imports Act.Framework.MutableEntities
Imports Gallanex.Common.Views
Imports System.ComponentModel
Imports Janus.Windows.GridEX

Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Classes.Objects
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Data
Imports Gallanex.Common.Utilities.Computer
Imports Gallanex.UI.Designer
Imports Gallanex.Common.ImportEngine
Imports Gallanex.Common.Toolkit

Public Class frmEntityDefine
   Inherits FormGallanex

#Region "Event"

   ''' <summary>
   ''' Parameterless signature used by the shared EntityDefineSaved event below.
   ''' </summary>
   Public Delegate Sub CustomEventArgs()

   ''' <summary>
   ''' Declared Shared, so listeners subscribe on the class rather than on a form instance; it is
   ''' raised from the Close button handler after Close has run.
   ''' </summary>
   Public Shared Event EntityDefineSaved As CustomEventArgs

#End Region
#Region " Variables "

   ''' <summary>
   ''' Descriptor of the table shown in the grid. It is Nothing when no table is selected or when
   ''' the parent-entity pseudo entry is chosen in the combo.
   ''' </summary>
   Private _EntityDescriptor As CustomEntityDescriptor
   Private _iCurrentRow As Integer
   ''' <summary>
   ''' View-option rows searched by table name (case-insensitive) when interface options are opened,
   ''' then saved back through Preferences.
   ''' </summary>
   Private _AvailViewsDataTable As ModuleOptions.AvailViewsDataTable

   ''' <summary>
   ''' Schema of the current table; its "Schema" table is bound to GridEX1, and each row carries
   ''' FieldDescriptor and SecurityFieldDescriptor columns read by the field operations.
   ''' </summary>
   Private _dsStructure As DataSet
   Private _isDirty As Boolean = False
   Private _isNew As Boolean = False

   Private HostApplication As ActApplication
   Private HostFramework As ActFramework

#End Region

#Region " Properties "

   ''' <summary>
   ''' Preference store passed in by the caller; read for SupportParentEntities and written when
   ''' tables are created or deleted.
   ''' </summary>
   Dim Preferences As Preferences_Impact

   ''' <summary>
   ''' Set from an ObjectNamed combo entry's value and reset to None when a real table descriptor is
   ''' selected.
   ''' </summary>
   Private _ParentEntity As GallanexEnumorators.ParentEntity = 0

   Private ReadOnly Property SupportParentEntities() As Boolean
      Get
         ' Exact comparison, so only the string "TRUE" enables the feature; "true" or an empty
         ' value reads as False.
         If Preferences.GetValue("SupportParentEntities") = "TRUE" Then
            Return True
         Else
            Return False
         End If
      End Get
   End Property

   Private Property ParentEntity() As GallanexEnumorators.ParentEntity
      Get
         Return _ParentEntity
      End Get
      Set(ByVal value As GallanexEnumorators.ParentEntity)
         _ParentEntity = value
      End Set
   End Property

   Private Property EntityDescriptor() As CustomEntityDescriptor
      Get
         Return _EntityDescriptor
      End Get
      Set(ByVal value As CustomEntityDescriptor)
         _EntityDescriptor = value
      End Set
   End Property

   ''' <summary>
   ''' Obtained anew from the framework on each access for the current descriptor, so
   ''' EntityDescriptor must be set before any caller uses it.
   ''' </summary>
   Public ReadOnly Property EntityManager() As CustomEntityManager(Of CustomSubEntityGallanex)
      Get
         Return HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(EntityDescriptor)
      End Get
   End Property

   Private Property AvailViews() As ModuleOptions.AvailViewsDataTable
      Get
         Return _AvailViewsDataTable
      End Get
      Set(ByVal value As ModuleOptions.AvailViewsDataTable)
         _AvailViewsDataTable = value
      End Set
   End Property

   Private Property dsStructure() As DataSet
      Get
         Return _dsStructure
      End Get
      Set(ByVal value As DataSet)
         _dsStructure = value
      End Set
   End Property

#End Region

#Region " Methods "

   ''' <summary>
   ''' Stores the host objects and preferences before anything else, because CreateNewTable and
   ''' RefreshGUI both depend on them. It then lays out the three docked panels and optionally
   ''' creates a table from a template, then either shows the no-access panel or runs RefreshGUI.
   ''' </summary>
   Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal cEntityDescriptor As CustomEntityDescriptor, ByVal AvailViewsDataTable As ModuleOptions.AvailViewsDataTable, ByVal sTemplateName As String, ByVal sTemplateNameandPath As String, ByVal NewMode As Boolean, ByVal Preferences As Preferences_Impact, ByVal pnlCustomTableOpen As Boolean)

      ' This call is required by the Windows Form Designer.
      Me.InitializeComponent()

      Me.HostApplication = HostApplication
      Me.HostFramework = HostFramework
      Me.Preferences = Preferences

      ' The custom-table panel's visibility is decided by the caller, not by this form.
      Me.pnlCustomTable.Visible = pnlCustomTableOpen
      Gallanex.Common.GridEx.GridExFunctions.GridExSetDefaultStyle(GridEX1)

      ' All three panels fill the same area; exactly one of them is made visible at a time by the
      ' code below and by RefreshGUI.
      pnl1FieldName.Dock = DockStyle.Fill
      pnl2Welcome.Dock = DockStyle.Fill
      pnl3NoAccess.Dock = DockStyle.Fill

      pnl1FieldName.Visible = True
      pnl2Welcome.Visible = False

      EntityDescriptor = cEntityDescriptor
      AvailViews = AvailViewsDataTable

      ' The form is shown before the table-name dialog is opened, so the new-table prompt appears
      ' over a visible window; a missing template path skips table creation entirely.
      If File.Exists(sTemplateNameandPath) Then
         Me.Show()
         CreateNewTable(sTemplateName, sTemplateNameandPath)
      End If

      ' When the grid has an isRestricted column, it is turned into a checkbox whose value list
      ' maps False and True to two display entries; without the column this step is skipped.
      Dim isRestricted As GridEXColumn = GridEX1.RootTable.Columns.Item("isRestricted")
      If (Not isRestricted Is Nothing) Then
         isRestricted.HasValueList = True

         isRestricted.ValueList.Clear()
         isRestricted.ValueList.Add(New GridEXValueListItem(False, "", "Blank"))
         isRestricted.ValueList.Add(New GridEXValueListItem(True, "", "isRestricted"))

         isRestricted.ColumnType = Janus.Windows.GridEX.ColumnType.CheckBox
      End If

      ' Users who cannot modify the database get the no-access panel with a reason that depends on
      ' whether this is a subscriber (remote) database. The constructor returns before RefreshGUI,
      ' so the grid is never bound in this case.
      If (ACTData.CanUserModifyDatabase(HostFramework) = False) Then

         If (Me.HostFramework.ActDatabase.IsSubscriber = True) Then
            lblReason.Text = "Reason: This is a remote database. You cannot make changes to a remote database. Please make the changes on the master database then resync your remote."
         Else
            lblReason.Text = "Reason: You do not have privileges to make changes to the database. Please log on to this database as an administrator"
         End If

         pnlFieldOption.Enabled = False
         pnlTableOption.Enabled = False
         panelMathFormulas.Enabled = False
         ' Only the wizards panel stays enabled here, while the field, table and formula panels
         ' are disabled.
         pnlTableWizards.Enabled = True
         pnl1FieldName.Visible = False
         pnl2Welcome.Visible = False
         pnl3NoAccess.Visible = True
         Exit Sub
      Else
         RefreshGUI()
      End If

   End Sub

   ''' <summary>
   ''' Cancels an attempt to check the row whose Id cell equals 1; unchecking, and change types
   ''' other than 0, pass through untouched.
   ''' </summary>
   Private Sub OnRowCheckChanging(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowCheckStateChangingEventArgs)
      If e.ChangeType = 0 Then
         If e.CheckState = Janus.Windows.GridEX.RowCheckState.Checked Then

            If e.Row.Cells("Id").Value = 1 Then
               e.Cancel = True
               Exit Sub
            End If

         End If
      End If
   End Sub

   ''' <summary>
   ''' Builds a parent-entity value by adding the Value of every checked item. Because each item
   ''' holds a distinct flag, the sum equals the bitwise Or: checking Contacts and Groups gives
   ''' Contacts Or Groups. On an exception it logs and returns Nothing, which for this enum is zero.
   ''' </summary>
   Private Function getParentEntities(ByVal chkListbox As CheckedListBox) As Act.Framework.CustomEntities.ParentEntity
      Try
         Dim pEntityid As Act.Framework.CustomEntities.ParentEntity = 0

         For Each cCheck As Object In chkListbox.CheckedItems
            ' Late-bound member access on Object, so a checked item without a value member fails
            ' at run time and lands in the Catch.
            pEntityid += cCheck.value
         Next
         Return pEntityid
      Catch ex As Exception
         LogError.Write(ex, "getParentEntities")
      End Try
      Return Nothing

   End Function

   ''' <summary>
   ''' Mirrors a parent-entity value into the four checkboxes and into a freshly cleared checked
   ''' list, one item per supported parent type.
   ''' </summary>
   Private Sub setParentEntities(ByVal cParentEntity As Act.Framework.CustomEntities.ParentEntity)
      Try

         chklstParentEntity.Items.Clear()

         ' A non-zero value checks exactly the parts whose flag is set; zero takes the other
         ' branch.
         If cParentEntity <> 0 Then

            ' Masking with a flag yields either that flag or zero, and the implicit conversion to
            ' Boolean turns any non-zero result into True.
            chkAttachedToContacts.Checked = cParentEntity And Act.Framework.CustomEntities.ParentEntity.Contacts
            chkAttachedToCompanies.Checked = cParentEntity And Act.Framework.CustomEntities.ParentEntity.Companies
            chkAttachedToGroups.Checked = cParentEntity And Act.Framework.CustomEntities.ParentEntity.Groups
            chkAttachedToOpps.Checked = cParentEntity And Act.Framework.CustomEntities.ParentEntity.Opportunities

            ' Each list item stores the flag as an Integer, so getParentEntities can add the
            ' values back together; the second argument's checked state comes from the same mask.
            chklstParentEntity.Items.Add(New ObjectNamed(CInt(Act.Framework.CustomEntities.ParentEntity.Contacts), "Contacts"), cParentEntity And Act.Framework.CustomEntities.ParentEntity.Contacts)
            chklstParentEntity.Items.Add(New ObjectNamed(CInt(Act.Framework.CustomEntities.ParentEntity.Companies), "Companies"), cParentEntity And Act.Framework.CustomEntities.ParentEntity.Companies)
            chklstParentEntity.Items.Add(New ObjectNamed(CInt(Act.Framework.CustomEntities.ParentEntity.Groups), "Groups"), cParentEntity And Act.Framework.CustomEntities.ParentEntity.Groups)
            chklstParentEntity.Items.Add(New ObjectNamed(CInt(Act.Framework.CustomEntities.ParentEntity.Opportunities), "Opportunities"), cParentEntity And Act.Framework.CustomEntities.ParentEntity.Opportunities)

         Else

            chkAttachedToContacts.Checked = False
            chkAttachedToCompanies.Checked = False
            chkAttachedToGroups.Checked = False
            chkAttachedToOpps.Checked = False

            ' For zero the checkboxes are cleared, yet every list item is added checked, so the
            ' two displays disagree in this case.
            chklstParentEntity.Items.Add(New ObjectNamed(CInt(Act.Framework.CustomEntities.ParentEntity.Contacts), "Contacts"), True)
            chklstParentEntity.Items.Add(New ObjectNamed(CInt(Act.Framework.CustomEntities.ParentEntity.Companies), "Companies"), True)
            chklstParentEntity.Items.Add(New ObjectNamed(CInt(Act.Framework.CustomEntities.ParentEntity.Groups), "Groups"), True)
            chklstParentEntity.Items.Add(New ObjectNamed(CInt(Act.Framework.CustomEntities.ParentEntity.Opportunities), "Opportunities"), True)


         End If

         ' The list is for display only; DisplayMember and ValueMember are assigned after the
         ' items have been added.
         chklstParentEntity.Enabled = False
         chklstParentEntity.DisplayMember = "Name"
         chklstParentEntity.ValueMember = "Value"

      Catch ex As Exception
         LogError.Write(ex, "setParentEntities")
      End Try
   End Sub

   ''' <summary>
   ''' Does not touch the descriptor. It informs the user that parent entities cannot change after
   ''' saving and returns False on every path, including when the message box throws.
   ''' </summary>
   Private Function updateParentEntities(ByVal cParetnEntity As Act.Framework.CustomEntities.ParentEntity, ByVal cCustomEntityDescriptor As CustomEntityDescriptor) As Boolean
      Try
         MessageBox.Show("ACT! does not support changing the parent entities after it has been saved." & ControlChars.Cr & ControlChars.Cr & _
                         "No changes will be made to the database.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)

         Return False

      Catch Ex As Exception

      End Try
      Return False
   End Function
   ''' <summary>
   ''' Central refresh: keeps the combo contents and selection in step with the framework, rebuilds
   ''' the schema for the selected table, rebinds the grid and restores the previous grid row where
   ''' it still exists. Exceptions are logged and not rethrown.
   ''' </summary>
   Private Sub RefreshGUI()

      Try

         Dim iLastCustomViewPosition As Integer
         ' Captured before any change, so the previous combo position and grid row can be restored
         ' later in this method.
         iLastCustomViewPosition = uicboCustomTables.SelectedIndex
         Dim vLastSelectedItem As Integer

         vLastSelectedItem = GridEX1.Row

         ' Detached so that setting SelectedIndex below does not re-enter RefreshGUI through the
         ' change handler; both branches near the end attach it again.
         RemoveHandler uicboCustomTables.SelectedIndexChanged, AddressOf uicboCustomTables_SelectedIndexChanged

         If Not _EntityDescriptor Is Nothing Then
            setParentEntities(EntityDescriptor.ParentEntity)
         Else
            setParentEntities(0)
         End If


         ' Clears the old rows so the grid shows nothing if no descriptor exists to repopulate it.
         If Not dsStructure Is Nothing Then
            dsStructure.Tables("Schema").Rows.Clear()
         End If

         lblTop.Text = ("Create, edit, or delete custom views.")
         lblTop.ForeColor = SystemColors.Highlight

         ' The list is rebuilt only when the item count differs from the framework's entity count;
         ' a change that keeps the count equal leaves the existing items in place.
         If uicboCustomTables.Items.Count <> HostFramework.CustomEntities.GetCustomSubEntities.Length Then

            uicboCustomTables.Items.Clear()

            uicboCustomTables.Items.AddRange(HostFramework.CustomEntities.GetCustomSubEntities)

            ' Adds a pseudo entry that selects a parent entity instead of a table. With 5
            ' framework entities and this entry present the combo holds 6, so the next call sees 6
            ' <> 5 and rebuilds the list again.
            If Me.SupportParentEntities Then
               uicboCustomTables.Items.Add(New ObjectNamed(ParentEntity.Contact, "Contact"))
            End If

            ' The relationship entity is hidden unless the display-errors file exists, so normally
            ' it cannot be edited here.
            If Not File.Exists(LogError.DisplayErrorsFileName) Then


               ''This code will remove the RELATIONSHIPS table from being modified 

               For Each cEndDescriptor As Object In uicboCustomTables.Items
                  ' Case-insensitive match on the entity name; the loop exits right after Remove
                  ' because the collection being enumerated has just changed.
                  If TypeOf cEndDescriptor Is CustomEntityDescriptor AndAlso CType(cEndDescriptor, CustomEntityDescriptor).Name.ToString.ToUpper = ACTData.GALLANEX_RELATION_ENTITY_NAME.ToString.ToUpper Then
                     uicboCustomTables.Items.Remove(cEndDescriptor)
                     Exit For
                  End If
               Next
            End If

            uicboCustomTables.DisplayMember = "Displayname"
            ' Sorting changes the item order from the framework's, which is why the selection
            ' below is located by name rather than by position.
            uicboCustomTables.Sorted = True

         End If

         If Not EntityDescriptor Is Nothing Then
            ' Re-reads the descriptor by name so that field changes made since the last refresh
            ' are picked up.
            EntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, EntityDescriptor.Name)
         End If

         If Not _EntityDescriptor Is Nothing Then
            Dim FieldMgr As New FieldDescriptorManager(HostFramework)
            ' The checkbox is inverted because the helper's last argument asks to hide system
            ' fields.
            dsStructure = DataSchema.PopulateSchemaFromCustomEntity(HostFramework, FieldMgr, EntityDescriptor, Not chkShowSystemFields.Checked)
         End If


         pnlFieldOption.Enabled = True
         pnlTableOption.Enabled = True
         panelMathFormulas.Enabled = True
         pnlTableWizards.Enabled = True

         ' An empty table list switches to the welcome panel and disables the editing panels; any
         ' list item shows the field panel.
         If uicboCustomTables.Items.Count = 0 Then
            pnlFieldOption.Enabled = False
            pnlTableOption.Enabled = False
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

         If Not _EntityDescriptor Is Nothing Then


            ' Linear search for the combo position of the current table, by case-insensitive name,
            ' skipping ObjectNamed entries. A hit also overwrites the remembered position so the
            ' restore step below keeps this selection; a miss leaves the old position.
            Dim i9 As Integer = 0

            For Each cItem As Object In uicboCustomTables.Items

               If TypeOf cItem Is CustomEntityDescriptor AndAlso CType(cItem, CustomEntityDescriptor).Name.ToUpper = EntityDescriptor.Name.ToUpper Then
                  uicboCustomTables.SelectedIndex = i9

                  iLastCustomViewPosition = i9
                  Exit For
               End If

               i9 += 1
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

         ' Reached when nothing was selected at entry. If no descriptor was set, index 0 was
         ' already chosen above while the handler was detached, so setting it again raises no
         ' change event, and the descriptor and schema are taken directly from the first item.
         If iLastCustomViewPosition < 0 And uicboCustomTables.Items.Count > 0 Then
            AddHandler uicboCustomTables.SelectedIndexChanged, AddressOf uicboCustomTables_SelectedIndexChanged

            uicboCustomTables.SelectedIndex = 0

            EntityDescriptor = uicboCustomTables.SelectedItem
            Dim FieldMgr As New FieldDescriptorManager(HostFramework)
            dsStructure = DataSchema.PopulateSchemaFromCustomEntity(HostFramework, FieldMgr, EntityDescriptor, Not chkShowSystemFields.Checked)
         Else
            ' The remembered index is restored while the handler is still detached, then the
            ' handler is reattached, so this path never recurses.
            uicboCustomTables.SelectedIndex = iLastCustomViewPosition
            AddHandler uicboCustomTables.SelectedIndexChanged, AddressOf uicboCustomTables_SelectedIndexChanged

         End If

         If Not dsStructure Is Nothing Then
            ' Rebinding the data source followed by Refetch and Refresh makes the grid show the
            ' rebuilt schema rows.
            GridEX1.SetDataBinding(dsStructure.Tables("Schema"), "")
            GridEX1.Refetch()
            GridEX1.Refresh()

            ' The old row is restored only if it still exists: row 7 is kept when 8 or more rows
            ' remain, but with 5 rows the grid keeps its default row.
            If vLastSelectedItem < GridEX1.RowCount Then
               GridEX1.Row = vLastSelectedItem
            End If

         End If

         ''Set the Parent Entities

         If Not _EntityDescriptor Is Nothing Then
            ' Repeated after the selection logic because the branch above may have replaced
            ' EntityDescriptor with the first combo item.
            setParentEntities(EntityDescriptor.ParentEntity)
         Else
            setParentEntities(0)
         End If

      Catch ex As Exception
         LogError.Write(ex, "RefreshGUI")
      End Try

   End Sub

   ''' <summary>
   ''' Asks for a table name, builds a schema from the template file (or a blank one), creates the
   ''' sub-entity and enables its view switches. It then refreshes, selects the new table and
   ''' returns True; cancel or an error returns False.
   ''' </summary>
   Private Function CreateNewTable(ByVal tempTableName As String, ByVal TemplateFileName As String) As Boolean
      Try
         Dim frmName As New frmNewTableName(HostFramework, tempTableName)
         frmName.ShowDialog(HostApplication)

         Dim tempname As String
         Dim tempDispname As String
         Dim tempcategory As String

         If frmName.DialogResult = Windows.Forms.DialogResult.OK Then
            ' The internal name is trimmed and passed through StripInvalidCharacters, then has its
            ' spaces removed; the display name keeps the trimmed text, so "My Orders" yields the
            ' name "MyOrders" with the display name "My Orders".
            tempname = frmName.NewTableName.Trim

            'Strip out all spaces and invalid characters in case the accessor forgot to do it themselves.
            tempname = Strings.StripInvalidCharacters(tempname)
            tempname = tempname.Replace(" ", "")

            tempDispname = frmName.NewTableName.Trim

            tempcategory = String.Empty

            Dim CurrCursor As Cursor = Cursor.Current
            Cursor.Current = Cursors.WaitCursor

            ' An existing template file supplies the structure; otherwise the "_BLANK" template
            ' name is used with no file path.
            If File.Exists(TemplateFileName) Then
               dsStructure = DataSchema.PopulateDataSetfromTemplate(HostFramework, tempTableName, TemplateFileName)
            Else
               dsStructure = DataSchema.PopulateDataSetfromTemplate(HostFramework, "_BLANK", String.Empty)
            End If

            ' The parent entities come from the name dialog, and the schema table passed in is the
            ' one built just above.
            EntityDescriptor = CustomSubEntity.NewSubEntity(HostFramework, tempname, tempDispname, frmName.getParentEntities, True, tempcategory, dsStructure.Tables("Schema"))
            Cursor.Current = CurrCursor


            ''Add Preference setting for view switch
            Preferences.SetValue(Preferences.CurrentDatabaseName & ".MasterSwitch.Gallanex.UI.iCustomView_" & tempname, "TRUE")
            ' Both preference keys are built from the database name and the internal table name;
            ' TableDelete writes "FALSE" to the same two keys.
            Preferences.SetValue(Preferences.CurrentDatabaseName & ".NavBarSwitch." & "act-ui://com.act/application/menu/view/" & tempname, "TRUE")

            ' RefreshGUI rebuilds the combo first, so the new entity is in the list before the
            ' loop below looks for it.
            RefreshGUI()

            For Each cItem As Object In uicboCustomTables.Items
               ''Change to the new table
               If cItem.displayname.ToString.ToUpper = tempname.ToUpper Then
                  uicboCustomTables.SelectedItem = cItem
                  Exit For
               End If

            Next

            MessageBox.Show("Table created! Your database has been updated.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Return True

         End If

      Catch ex As Exception
         LogError.Write(ex, "SaveView")
      End Try

      ' Reached when the name dialog is cancelled or an exception was logged.
      Return False
   End Function

   ''' <summary>
   ''' Opens the field editor for the single selected grid row, unless the row lacks a descriptor or
   ''' holds a protected system field.
   ''' </summary>
   Private Sub FieldEdit()
      Try

         If GridEX1.SelectedItems.Count = 1 Then

            Dim FieldDescriptor As CustomEntityFieldDescriptor = Nothing
            ' A DBNull descriptor in the row means the user has no field-level access; the user is
            ' offered the security dialog instead, and the edit stops either way.
            If GridEX1.GetRow.DataRow.Item("FieldDescriptor") Is DBNull.Value Then
               If MessageBox.Show("You do not have field level security to modify this field. Do you want to change field level security now?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                  FieldSecurity()
               End If
               Exit Sub
            Else
               FieldDescriptor = GridEX1.GetRow.DataRow.Item("FieldDescriptor")

            End If

            If FieldDescriptor Is Nothing Then
               MessageBox.Show("Make sure you have field level security to access this field.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
               Exit Sub
            End If

            ' Fields with these aliases are refused, and each of the two groups gets its own
            ' warning text.
            Select Case FieldDescriptor.Alias
               Case "PositionInList", "ColorInList", "Completed", _
                     "ParentEntityID", "ParentEntityName", "ChildEntityID", "ChildEntityName"
                  MessageBox.Show("You can not edit a system field.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
               Case "PRIVATE", "CREATE_DATE", "EDIT_DATE"
                  MessageBox.Show("You can not edit an ACT! system field.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
               Case Else
                  ' The custom descriptor is converted to a framework FieldDescriptor for the
                  ' editor, and the grid is refreshed only when the editor returns OK.
                  If CustomSubEntity.SubEntityFieldEdit(HostFramework, CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor(HostFramework, EntityDescriptor, FieldDescriptor), EntityDescriptor) = DialogResult.OK Then
                     RefreshGUI()
                  End If
            End Select

         Else
            MessageBox.Show("Please select a field from the list to edit", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
         End If
      Catch ex As Exception
         LogError.Write(ex, "FieldEdit")
      End Try


   End Sub

   ''' <summary>
   ''' Deletes the selected field and its data after a confirmation whose default button is No.
   ''' </summary>
   Private Sub FieldDelete()
      Try

         If GridEX1.SelectedItems.Count = 1 Then
            Dim ubuf As String = String.Empty

            ubuf = "Are you sure you want to delete this field and all the data in it?"

            If MessageBox.Show(ubuf, "Impact Suite".ToUpper, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
               Dim FieldDescriptor As CustomEntityFieldDescriptor = Nothing
               ' The descriptor stays Nothing when the row holds DBNull, which leads to the
               ' security prompt below.
               If Not GridEX1.GetRow.DataRow.Item("FieldDescriptor") Is DBNull.Value Then
                  FieldDescriptor = GridEX1.GetRow.DataRow.Item("FieldDescriptor")
               End If
               If FieldDescriptor Is Nothing Then

                  If MessageBox.Show("You do not have field level security to modify this field. Do you want to change field level security now?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                     FieldSecurity()
                  End If
                  Exit Sub
               End If

               Dim CurrCursor As Cursor = Cursor.Current
               Cursor.Current = Cursors.WaitCursor

               ' Descriptor notifications stay suspended for the delete, and the Finally resumes
               ' them even when the delete throws.
               DescriptorBaseManager.SuspendNotification()
               Try
                  If CustomSubEntity.SubEntityFieldDelete(HostFramework, EntityDescriptor, FieldDescriptor) Then
                     ' RefreshGUI rebuilds dsStructure again from the re-read descriptor using the
                     ' system-fields checkbox, so that result is what the grid finally shows.
                     dsStructure = DataSchema.PopulateSchemaFromCustomEntity(HostFramework, EntityManager, EntityDescriptor)
                     RefreshGUI()
                  End If
               Finally
                  DescriptorBaseManager.ResumeNotification()
               End Try
               Cursor.Current = CurrCursor
            End If
         Else
            Dim ubuf As String = String.Empty
            ubuf = "Please select a field from the list to delete"
            MessageBox.Show(ubuf, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
         End If
      Catch ex As Exception
         LogError.Write(ex, "FieldDelete")
      End Try


   End Sub

   Private Sub FieldNew()
      Try

         ' A non-Nothing result from the add dialog means a field was created; the schema and grid
         ' are rebuilt only then.
         If Not CustomSubEntity.SubEntityFieldAdd(HostFramework, EntityDescriptor) Is Nothing Then
            dsStructure = DataSchema.PopulateSchemaFromCustomEntity(HostFramework, EntityManager, EntityDescriptor)
            RefreshGUI()
         End If
      Catch ex As Exception
         LogError.Write(ex, "FieldNew")
      End Try


   End Sub

   ''' <summary>
   ''' Opens field-level security for the selected row using its SecurityFieldDescriptor column and
   ''' refreshes on OK.
   ''' </summary>
   Private Sub FieldSecurity()

      Try

         If GridEX1.SelectedItems.Count = 1 Then
            ' DBNull in this column means the table has not been saved yet, so no security
            ' descriptor exists.
            If Not GridEX1.GetRow.DataRow.Item("SecurityFieldDescriptor") Is DBNull.Value Then
               If CustomSubEntity.SubEntityFieldSecurity(HostFramework, CType(GridEX1.GetRow.DataRow.Item("SecurityFieldDescriptor"), FieldDescriptor)) = DialogResult.OK Then
                  RefreshGUI()
               End If
            Else
               MessageBox.Show("You need to save this table before you can change the field security.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            End If
         Else
            Dim ubuf As String = String.Empty
            ubuf = "Please select a field from the list to change security"
            MessageBox.Show(ubuf, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
         End If
      Catch ex As Exception
         LogError.Write(ex, "FieldSecurity")
      End Try

   End Sub

#End Region

#Region "Control Methods"

   Private Sub GridEX1_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles GridEX1.SelectionChanged

      ' With no selection only field creation stays available; any selection enables edit, delete
      ' and security.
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

#Region "Table"

   ''''''''''''''''''''''''
   ''   TABLE
   ''''''''''''''''''''''''

   Private Sub GridEX1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridEX1.DoubleClick
      FieldEdit()
   End Sub

   ''' <summary>
   ''' Deleting a table needs a second login: a separate framework instance logs on to the same
   ''' database file with the entered credentials and must itself be allowed to modify the database.
   ''' It is logged off before the delete, which then runs on HostFramework.
   ''' </summary>
   Private Sub TableDelete()
      Try


         If ACTData.CanUserModifyDatabase(HostFramework) = True Then


            Dim LoginDlg As New frmLoginDeleteEntity
            LoginDlg.Label1.Text = ("You are about to delete the custom view: ") & EntityDescriptor.Name.ToString.ToUpper

            If LoginDlg.ShowDialog = DialogResult.OK Then

               Dim NewHostFramework As New ActFramework

               Try
                  ' A failed logon only shows its message; IsLoggedOn then stays False and nothing
                  ' is deleted.
                  NewHostFramework.LogOn(HostApplication.PADFileToOpen, LoginDlg.txtUsername.Text, LoginDlg.txtPassword.Text)
               Catch ex As Exception
                  MessageBox.Show(ex.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
               End Try


               If NewHostFramework.IsLoggedOn Then

                  ''Is the new user an administrator?
                  If ACTData.CanUserModifyDatabase(NewHostFramework) Then

                     NewHostFramework.LogOff()
                     NewHostFramework = Nothing

                     Dim cRes As DialogResult = MessageBox.Show("This action deletes the custom table and all the data from the custom table." & ControlChars.Cr & ControlChars.Cr & _
                           "Do you want to delete this table?", _
                           "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)
                     If cRes = DialogResult.Yes Then

                        Dim CurrCursor As Cursor = Cursor.Current
                        Cursor.Current = Cursors.WaitCursor

                        ' Deletion is by entity name, and the two view-switch preferences for that
                        ' name are then set to "FALSE".
                        CustomSubEntity.SubEntityDelete(HostFramework, EntityDescriptor.Name)

                        ''Add Preference setting for view switch
                        Preferences.SetValue(Preferences.CurrentDatabaseName & ".MasterSwitch.Gallanex.UI.iCustomView_" & EntityDescriptor.Name, "FALSE")
                        Preferences.SetValue(Preferences.CurrentDatabaseName & ".NavBarSwitch." & "act-ui://com.act/application/menu/view/" & EntityDescriptor.Name, "FALSE")

                        ' Emptying the combo makes its count differ from the framework's, so the
                        ' following RefreshGUI rebuilds the list without the deleted table.
                        uicboCustomTables.Items.Clear()
                        Cursor.Current = CurrCursor

                        MessageBox.Show("Delete completed. Your database has been updated.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)

                     End If
                  Else
                     NewHostFramework.LogOff()
                     NewHostFramework = Nothing
                  End If
               End If

            End If

            ' The selection is cleared on every outcome of the login and confirmation, including
            ' cancel, so RefreshGUI falls back to the first available table.
            EntityDescriptor = Nothing

            RefreshGUI()

         Else

            If HostFramework.ActDatabase.IsSubscriber = True Then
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
   ''' Opens interface options for the first AvailViews row whose table name matches the selection,
   ''' and saves the module data set and refreshes only when that dialog returns Yes.
   ''' </summary>
   Private Sub uiBtnCustomViewEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
      Try
         For Each Row As ModuleOptions.AvailViewsRow In AvailViews.Rows
            If EntityDescriptor.Name.ToString.ToUpper = Row.ViewCustomTableName.ToUpper Then
               Dim frmView As New frmEntityDefineInterfaceOptions(HostFramework, EntityDescriptor, Row, Preferences)
               If frmView.ShowDialog() = Windows.Forms.DialogResult.Yes Then
                  Preferences.SaveModulesDataSet(HostFramework, AvailViews)

                  RefreshGUI()
               End If

               Exit For
            End If

         Next

      Catch ex As Exception
         LogError.Write(ex, "uiBtnCustomViewNew_Click")
      End Try

   End Sub

   Private Sub uiBtnCustomViewNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnFirstBlank.Click
      Try
         CreateNewTable(String.Empty, String.Empty)
      Catch ex As Exception
         LogError.Write(ex, "uiBtnCustomViewNew_Click")
      End Try
   End Sub

   Private Sub uicboCustomTables_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

      Try
         ' Late-bound access to the sender's selected item. An ObjectNamed pseudo entry clears the
         ' descriptor and sets the parent entity from its value; any other item is taken as the
         ' table descriptor.
         If TypeOf sender.selecteditem Is ObjectNamed Then
            EntityDescriptor = Nothing
            ParentEntity = sender.selecteditem.value
         Else
            EntityDescriptor = sender.selecteditem
            ParentEntity = ParentEntity.None
         End If

         RefreshGUI()

      Catch ex As Exception
         Throw ex
      End Try


   End Sub

   Private Sub uiBtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnClose.Click
      Try

         ' Close runs first, which fires the Closing handler and its settings backup, and the
         ' event is raised afterwards.
         Me.Close()
         RaiseEvent EntityDefineSaved()

      Catch ex As Exception
         Throw ex
      End Try

   End Sub

   ''' <summary>
   ''' Writes the current table's schema to a .DTB XML template chosen by the user.
   ''' </summary>
   Private Sub TableExport()
      Try
         Dim filename As String
         Dim ext As String
         Dim initialpath As String

         initialpath = Application.StartupPath & "\Plugins\Gallanex Computing\CustomViewTemplates\"

         ext = ("dtb").ToUpper

         Dim sfd As New SaveFileDialog
         sfd.Filter = "ACT DataSchema Template (*." + ext + ")|*." + ext
         sfd.InitialDirectory = initialpath
         sfd.CreatePrompt = False
         sfd.Title = "Impact Suite"

         If sfd.ShowDialog = DialogResult.OK Then

            filename = sfd.FileName
            Dim data As New DataSet
            ' Rebuilt from the framework rather than taken from dsStructure, so the export does
            ' not depend on the grid's system-field filter.
            data = DataSchema.PopulateSchemaFromCustomEntity(HostFramework, EntityManager, EntityDescriptor)
            ''Strip the Fielddescriptor


            For Each Row As DataRow In data.Tables(0).Rows
               ' Descriptor objects are cleared from each row so that live framework objects are
               ' not written into the template.
               Row("FieldDescriptor") = Nothing
            Next
            ' WriteSchema puts the DataSet's XML schema inline with the rows, so column types
            ' travel with the template.
            data.WriteXml(filename, XmlWriteMode.WriteSchema)
            data = Nothing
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

   Private Sub TableImport()

      Try

         Dim filename As String
         Dim ext As String
         Dim initialpath As String

         initialpath = Application.StartupPath & "\Plugins\Gallanex Computing\CustomViewTemplates\Tables"

         ext = ("dtb").ToUpper

         Dim sfd As New OpenFileDialog
         sfd.Filter = "ACT! Data Schema Template (*." + ext + ")|*." + ext
         sfd.InitialDirectory = initialpath
         sfd.Title = "Impact Suite"

         If sfd.ShowDialog = DialogResult.OK Then

            filename = sfd.FileName
            ' The file name without extension becomes the proposed table name, and the file itself
            ' becomes the template for CreateNewTable.
            CreateNewTable(JustFileNameNoExt(sfd.FileName), sfd.FileName)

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

#End Region

#Region "Layout"

   ''''''''''''''''''
   '' Layout
   ''''''''''''''''''

   Private Sub ViewImport()

      ' Opens the layout settings import dialog for the current table and refreshes afterwards.
      Try
         Dim tableName As String = String.Empty

         Try
            ' With no selected table the exception is swallowed and the name stays empty, so the
            ' lookup below runs with an empty name.
            tableName = EntityDescriptor.Name
         Catch ex As Exception
         End Try

         Dim newDescriptor As Object = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, tableName)

         Dim frmViewSettings As New frmEntitySettingsImport(HostFramework, Preferences, newDescriptor)
         frmViewSettings.ShowDialog()

         RefreshGUI()

      Catch ex As Exception
         LogError.Write(ex, "ViewImport")
      End Try

   End Sub

   Private Sub llExportLayout_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llExportLayout.LinkClicked
      ' This export link runs ViewCreate, which opens the layout settings export dialog.
      ViewCreate()
   End Sub

   Private Sub uiBtnExportLayout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
      ViewCreate()
   End Sub

   ''' <summary>
   ''' Resolves the current table's descriptor by name in the same way as ViewImport and opens the
   ''' export settings dialog; nothing is refreshed afterwards.
   ''' </summary>
   Private Sub ViewCreate()

      Try
         Dim tableName As String = String.Empty

         Try
            tableName = EntityDescriptor.Name
         Catch ex As Exception
         End Try

         Dim newDescriptor As Object = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, tableName)

         Dim frmViewSettings As New frmEntitySettingsExport(HostFramework, Preferences, newDescriptor)
         frmViewSettings.ShowDialog()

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

#End Region

#Region "Field"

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

#End Region

#Region "Link label"

   Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llCreateNewTable.LinkClicked
      Try
         CreateNewTable(String.Empty, String.Empty)
      Catch ex As Exception
         LogError.Write(ex, "uiBtnCustomViewNew_Click")
      End Try
   End Sub

   Private Sub llInterfaceOptions_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llInterfaceOptions.LinkClicked
      Try
         For Each Row As ModuleOptions.AvailViewsRow In AvailViews.Rows

            If EntityDescriptor.Name.ToString.ToUpper = Row.ViewCustomTableName.ToUpper Then
               Dim frmView As New frmEntityDefineInterfaceOptions(HostFramework, EntityDescriptor, Row, Preferences)
               If frmView.ShowDialog() = Windows.Forms.DialogResult.Yes Then
                  Preferences.SaveModulesDataSet(HostFramework, AvailViews)

                  RefreshGUI()
               End If
               Exit For
            End If
         Next
      Catch ex As Exception
         LogError.Write(ex, "uiBtnCustomViewNew_Click")
      End Try
   End Sub

   Private Sub llDeleteTable_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llDeleteTable.LinkClicked
      TableDelete()
   End Sub

   Private Sub uiBtnTemlateWizard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnFirstTemplate.Click
      Try
         Dim filename As String
         Dim ext As String
         Dim initialpath As String

         initialpath = Application.StartupPath & "\Plugins\Gallanex Computing\CustomViewTemplates\Projects"

         ext = ("dtb").ToUpper

         Dim ofd As New OpenFileDialog
         ofd.Filter = "ACT! Data Schema Template (*." + ext + ")|*." + ext
         ofd.InitialDirectory = initialpath
         ofd.Title = "Impact Suite"

         If ofd.ShowDialog = DialogResult.OK Then

            filename = ofd.FileName
            ' Same flow as TableImport but starting in the Projects template folder.
            CreateNewTable(JustFileNameNoExt(ofd.FileName), ofd.FileName)

         End If


         ' Runs even when the dialog is cancelled.
         RefreshGUI()

      Catch ex As Exception
         LogError.Write(ex, "llTableWizard_LinkClicked")
      End Try
   End Sub

   Private Sub llWhatIs_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llWhatIs.LinkClicked
      ' Opens a help page through the system shell's default handler.
      System.Diagnostics.Process.Start("https://www.vendor.example/support/custom_tables2.htm")

   End Sub

   Private Sub llWhatIsCustomView_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llWhatIsCustomView.LinkClicked
      System.Diagnostics.Process.Start("https://www.vendor.example/support/custom_tables1.htm")
   End Sub

#End Region
#Region "Menu"

   Private Sub uiBtnLayoutDesign_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
      OpenEditForm()
   End Sub

   Private Sub LinkLabel4_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
      OpenEditForm()
   End Sub

   Private Sub LinkLabel5_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
      OpenCreateForm()
   End Sub

   ''' <summary>
   ''' Lets the user pick an existing .dly layout from the shared preferences folder and opens it in
   ''' the designer for this custom table; the designer is disposed when its modal dialog closes.
   ''' </summary>
   Private Sub OpenEditForm()
      Try

         Dim vViewName As String = EntityDescriptor.Name
         Dim ofd As New OpenFileDialog
         ofd.Filter = "Custom Layout (*.dly)|*.dly"

         ofd.InitialDirectory = Preferences.PreferenceFolderShared
         ofd.Title = "Impact Suite"

         If ofd.ShowDialog = DialogResult.OK Then


            Dim cTempList As Object = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, vViewName)

            Dim cDesigner As New DesignerShell(ofd.FileName, Nothing, ACTData.ACTTableName.TBL_CUSTOM, vViewName, HostApplication, HostFramework, cTempList, False, False)
            cDesigner.ShowDialog()
            cDesigner.Dispose()

         End If
      Catch ex As Exception
         LogError.Write(ex, "EditForm")
      End Try

   End Sub

   ''' <summary>
   ''' Lets the user choose a new .dly path, gives the name the table's prefix when needed, builds
   ''' the layout through the item edit form, and opens the designer only if a file then exists at
   ''' that path.
   ''' </summary>
   Private Sub OpenCreateForm()
      Try
         Dim vViewName As String = EntityDescriptor.Name
         Dim sfd As New SaveFileDialog
         sfd.Filter = "Custom Layout (*.dly)|*.dly"

         sfd.InitialDirectory = Preferences.PreferenceFolderShared
         sfd.Title = "Impact Suite"

         If sfd.ShowDialog = DialogResult.OK Then

            Dim ov As String = sfd.FileName
            Dim NewName As String = JustFileName(sfd.FileName)
            Dim newPath As String = JustPath(sfd.FileName) & "\"


            ' The table name and a dot are prepended when the name does not already start with
            ' them, or when it starts with the table name followed by ".DLY". For a table named
            ' Orders, "Main.dly" gets the prefix, "Orders.Main.dly" is kept as is, and
            ' "Orders.dly" also gets the prefix.
            If Not NewName.ToUpper.StartsWith(EntityDescriptor.Name.ToString.ToUpper & ".") Or NewName.ToUpper.StartsWith(EntityDescriptor.Name.ToString.ToUpper & ".DLY") Then
               '' If the begining of the file does not have the TABLENAME. then put it in
               ov = newPath & ProperCase(EntityDescriptor.Name) & "." & NewName
            Else
               ov = newPath & NewName
            End If

            If Not EntityDescriptor Is Nothing Then
               ' Per-view preferences come from the toolkit folder under the preference path
               ' together with the workgroup's supplemental file path.
               Dim ViewPath As String = GallanexEnumorators.GetPreferencePath & "\" & GallanexEnumorators.GallanexSupportFolder & "Gallanex.UI.Toolkit\"
               Dim ClientPath As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString()

               Dim ViewPref As New Preferences_View(ViewPath, ClientPath, HostFramework.CurrentDatabase, EntityDescriptor.Name, True, String.Empty)

               ' The item edit form receives the target path and is disposed without being shown;
               ' the designer step below depends on a file existing at that path afterwards.
               Dim aForm As New frmSubEntityItemEditGallanex(HostApplication, HostFramework, ACTData.ACTTableName.TBL_CUSTOM, EntityViewMode.Item, EntityTabMode.All, EntityManager, Nothing, Nothing, Nothing, Nothing, Nothing, ViewPref, Preferences, ov)
               aForm.Dispose()
               aForm = Nothing

            End If


            If File.Exists(ov) Then
               Dim cTempList As Object = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, vViewName)
               Dim cDesigner As New DesignerShell(ov, Nothing, ACTData.ACTTableName.TBL_CUSTOM, vViewName, HostApplication, HostFramework, cTempList, False, False)
               cDesigner.ShowDialog()
               cDesigner.Dispose()
            End If

         End If
      Catch ex As Exception
         LogError.Write(ex, "EditForm")
      End Try
   End Sub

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

   ''SavePreferences:BackupImpactSettings
   Friend Sub FormClosing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.Closing
      Try
         ' Runs on every close; a failed backup is only logged, so closing goes ahead.
         Backup.BackupImpactSettings(HostFramework)
      Catch ex As Exception
         LogError.Write(ex, "SavePreferences:BackupImpactSettings")
      End Try
   End Sub

   ''' <summary>
   ''' Converts relationships from the workgroup's Metadata.dna.xml once. The presence of the
   ''' .Converted file next to it blocks the conversion, and that case shows the same "not found"
   ''' message as a missing XML file.
   ''' </summary>
   Private Sub UpgradeCompetitor_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles UpgradeCompetitor.LinkClicked
      Dim sFileName As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString() & "\Layouts\Metadata.dna.xml"
      Dim sFileName1 As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString() & "\Layouts\Metadata.dna.Converted"

      If File.Exists(sFileName) And Not File.Exists(sFileName1) Then
         If File.Exists(sFileName) Then
            Dim ds As New DataSet
            ds.ReadXml(sFileName)

            ' The converter dialog opens only when the XML contains a "Relationship" table.
            If Not ds.Tables("Relationship") Is Nothing Then
               Dim Frmconvert As New Gallanex.Common.ImportEngine.frmConvert(HostFramework, Preferences, ds.Tables("Relationship"))
               Frmconvert.ShowDialog()
            End If
         End If
      Else
         MessageBox.Show("File was not found :" & sFileName, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
      End If
   End Sub

   Private Sub UpgradeParentChild_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles UpgradeParentChild.LinkClicked
      ' Opens the parent-child dialog owned by the host application window.
      Dim frm As New frmParentChild(HostApplication, HostFramework)
      frm.ShowDialog(HostApplication)
   End Sub
   Private Sub lnkCopyTable_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkCopyTable.LinkClicked
      ' Opens the table duplication dialog owned by the host application window.
      Dim frm As New Gallanex.Common.Views.frmDuplicateChildv10(HostApplication, HostFramework, Preferences)
      frm.ShowDialog(HostApplication)
   End Sub
#End Region

#End Region

   Private Sub chkShowSystemFields_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowSystemFields.CheckedChanged
      ' RefreshGUI passes the inverted checkbox state as its hide-system-fields argument, so
      ' checking the box shows system fields.
      RefreshGUI()
   End Sub
End Class
