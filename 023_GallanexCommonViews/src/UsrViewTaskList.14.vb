' Loads the task option rules from an XML file, writing a default set when the file is missing,
' and binds them to two option grids. It also gives commands for the activities grid: select all,
' clear the selection, invert the selection, and keep only the selected rows. Further commands
' control the lookup row, the filter panel and saved named queries, and a timer refreshes the
' list. Each option's enabled flag goes into PreferencesTLP as an upper-cased "TRUE"/"FALSE"
' string, keyed by the option's text. Query commands end with SavePreferences so filter state is
' persisted after every change. Attach commands check the selection, show a picker with an added
' Replace/Append combo, update each selected activity and then refresh the list.
Imports System.ComponentModel
Imports Gallanex.Common.GridEx.GridExFunctions
Imports Gallanex.Common.Utilities.LogError
Imports Act.Shared
Imports Act.Shared.Collections
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Products
Imports Act.Framework.Projects
Imports Act.Framework.Actions
Imports Act.Framework.Toolkit
Imports Act.Framework.Toolkit.Types
Imports Act.Framework.Specialized
Imports Act.Framework.Activities
Imports Act.Framework.CustomEntities
Imports Act.UI
Imports Act.UI.Contacts
Imports Act.UI.Companies
Imports Act.UI.Activities
Imports Act.UI.Projects
Imports Act.Framework.Notes
Imports Act.Framework.Opportunities
Imports Act.Framework.LocationManagement
Imports Act.UI.Actions
Imports Gallanex.Common.Classes
Imports Act.Framework.UserManagement
Imports Gallanex.Common.Utilities
Imports DevExpress.XtraBars
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI.Dock

Partial Public Class UsrViewTaskList
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' AttachToCompanies reads ManagedEntity.Name from this manager to build its selection dialog,
    ''' so it must be assigned first. If it is not, the resulting exception is caught and logged
    ''' there and no dialog appears.
    ''' </summary>
    Friend Property EntityManagerProject As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)

#Region "Options"


    ''' <summary>
    ''' Shared by both option grids. Only record rows are handled, so group and header rows keep
    ''' their default check state. Each record's check box mirrors the Enabled flag of the format
    ''' condition its bound object is cast to.
    ''' </summary>
    Private Sub GridEXOptions_LoadingRow(ByVal sender As Object, _
        ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) _
        Handles GridEXOptionsDetails.LoadingRow, GridEXOptions.LoadingRow

        If e.Row.RowType = RowType.Record Then
            e.Row.IsChecked = CType(CType(e.Row.DataRow, myGridEXFormatCondition), 
                GridEXFormatCondition).Enabled
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the option list from the Rules table. It pushes each rule's enabled flag into
    ''' preferences, then sorts by SortID and binds the same list to both grids, so the two grids
    ''' show the same objects.
    ''' </summary>
    Friend Sub BindTaskOptions(ByVal TypesFilename As String)
        Try

            LoadXMLFile_TaskOptions(PreferencesTLP.xmlFileNameTaskOptions)
            AryTaskOptions = New ArrayList
            Dim aryTemp As ArrayList
            For Each row As DataRow In oDSTasksOptions.Tables("Rules").Rows
                ' Boolean True becomes "TRUE" here. This matches the upper-case string comparisons
                ' that other code does against preference values.
                PreferencesTLP.SetValue(CStr(row("Column2")), 
                    row("isEnabled").ToString.ToUpper)

                aryTemp = GridEx.GridExFunctions.GridExBase(GridEXOptions, row, 0, "KEY", Nothing)
                AryTaskOptions.Add(aryTemp)
            Next

            ' Sorts the whole range, from index 0 to Count - 1, by SortID, so rows follow the
            ' order numbers rather than their order in the file. Default rows come out 1 to 6.
            Utilities.Arrays.SortObjectCol(AryTaskOptions, 
                0, AryTaskOptions.Count - 1, "SortID")
            GridEXOptions.SetDataBinding(AryTaskOptions, String.Empty)
            GridEXOptionsDetails.SetDataBinding(AryTaskOptions, String.Empty)
        Catch ex As Exception
            LogError.Write(ex, "BindTaskOptions")
        End Try
    End Sub

    ''' <summary>
    ''' The argument is used as a file path. After this call, the Rules table holds exactly what is
    ''' stored in that file. A missing file is first created with six default rules.
    ''' </summary>
    Private Sub LoadXMLFile_TaskOptions(ByVal TableName As String)
        Try
            ' Clearing first keeps rows from an earlier load from mixing with the rows read from
            ' the file.
            oDSTasksOptions.Tables("Rules").Rows.Clear()

            If IO.File.Exists(TableName) Then
                oDSTasksOptions.ReadXml(TableName)
            Else
                ' add the default rows

                Dim NewBlankRow As DataRow = oDSTasksOptions.Tables("Rules").NewRow
                ' Default rules when no file exists. Only "Show Private" starts enabled, and
                ' SortID values 1 to 6 fix their display order. Column2 and Key carry the same
                ' text, and that text becomes the preference key in BindTaskOptions.
                With NewBlankRow
                    .Item("Column2") = "Show Private"
                    .Item("isEnabled") = True
                    .Item("Key") = "Show Private"
                    .Item("SortID") = 1
                    oDSTasksOptions.Tables("Rules").Rows.Add(NewBlankRow)
                End With

                NewBlankRow = oDSTasksOptions.Tables("Rules").NewRow
                With NewBlankRow
                    .Item("Column2") = "Only Show Timeless"
                    .Item("isEnabled") = False
                    .Item("Key") = "Only Show Timeless"
                    .Item("SortID") = 2
                    oDSTasksOptions.Tables("Rules").Rows.Add(NewBlankRow)
                End With

                NewBlankRow = oDSTasksOptions.Tables("Rules").NewRow
                With NewBlankRow
                    .Item("Column2") = "Show Cleared Tasks"
                    .Item("isEnabled") = False
                    .Item("Key") = "Show Cleared Tasks"
                    .Item("SortID") = 3
                    oDSTasksOptions.Tables("Rules").Rows.Add(NewBlankRow)
                End With

                NewBlankRow = oDSTasksOptions.Tables("Rules").NewRow
                With NewBlankRow
                    .Item("Column2") = "Show Invitations"
                    .Item("isEnabled") = False
                    .Item("Key") = "Show Invitations"
                    .Item("SortID") = 4
                    oDSTasksOptions.Tables("Rules").Rows.Add(NewBlankRow)
                End With

                NewBlankRow = oDSTasksOptions.Tables("Rules").NewRow
                With NewBlankRow
                    .Item("Column2") = "Show Outlook Tasks"
                    .Item("isEnabled") = False
                    .Item("Key") = "Show Outlook Tasks"
                    .Item("SortID") = 5
                    oDSTasksOptions.Tables("Rules").Rows.Add(NewBlankRow)
                End With


                NewBlankRow = oDSTasksOptions.Tables("Rules").NewRow
                With NewBlankRow
                    .Item("Column2") = "Use ACT's Internal Color Rules"
                    .Item("isEnabled") = False
                    .Item("Key") = "Use ACT's Internal Color Rules"
                    .Item("SortID") = 6
                    oDSTasksOptions.Tables("Rules").Rows.Add(NewBlankRow)
                End With


            End If

            ' The file is written back with its schema whenever there is at least one row. This
            ' creates the file on first run and rewrites an existing one in the same format.
            If oDSTasksOptions.Tables("Rules").Rows.Count <> 0 Then
                oDSTasksOptions.WriteXml(
                    TableName, XmlWriteMode.WriteSchema)
            End If

            ' The table is cleared and re-read from the file just written, so the in-memory rows
            ' match the saved file.
            oDSTasksOptions.Tables("Rules").Rows.Clear()
            oDSTasksOptions.ReadXml(TableName)
        Catch ex As Exception
            LogError.Write(ex, "LoadXMLFile_TaskOptions")
        End Try
    End Sub

#End Region

#Region "Attach To"


    ''' <summary>
    ''' Adds every row index from 0 to RowCount - 1 to the selection, which tags all rows.
    ''' </summary>
    Private Sub uiButtonTagAll_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles uiButtonTagAll.Click

        For i As Integer = 0 To usrGridEXActivities.GridExActivities.RowCount - 1
            usrGridEXActivities.GridExActivities.SelectedItems.Add(i)
        Next
    End Sub


    Private Sub uibtnUntagAll_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles uibtnUntagAll.Click

        usrGridEXActivities.GridExActivities.SelectedItems.Clear()
    End Sub

    ''' <summary>
    ''' Keeps only the tagged rows. It records which positions were selected, selects every other
    ''' row instead, then deletes that new selection through the Remove handler. Example: with rows
    ''' 0, 1 and 2 and row 1 tagged, rows 0 and 2 are selected and deleted, and only row 1 remains.
    ''' </summary>
    Private Sub uibuttonLookupSelected_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles uibuttonLookupSelected.Click

        Try
            ' One flag per grid row, indexed by position. This assumes selected positions fall
            ' within 0 to RowCount - 1.
            Dim myarrayTag(usrGridEXActivities.GridExActivities.RowCount - 1) As Boolean

            For Each row As GridEXSelectedItem In _
            usrGridEXActivities.GridExActivities.SelectedItems

                myarrayTag(row.Position) = True
            Next

            usrGridEXActivities.GridExActivities.SelectedItems.Clear()
            ' The value -3 set here is tested in the loop below, so only the first re-selected row
            ' becomes the current row.
            usrGridEXActivities.GridExActivities.Row = -3

            For i As Integer = 0 To usrGridEXActivities.GridExActivities.RowCount - 1
                If myarrayTag(i) = False Then
                    If usrGridEXActivities.GridExActivities.Row = -3 Then _
                        usrGridEXActivities.GridExActivities.Row = i
                    usrGridEXActivities.GridExActivities.SelectedItems.Add(i)
                End If
            Next

            ' Calls the Remove handler directly, so deletion and its error logging follow the same
            ' path as the button.
            uiBtnRemoveSelected_Click(sender, e)
        Catch ex As Exception
            LogError.Write(ex, "uibuttonLookupSelected_Click")
        End Try

    End Sub

    Private Sub uiBtnRemoveSelected_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles uiBtnRemoveSelected.Click

        Try
            usrGridEXActivities.GridExActivities.Delete()
        Catch ex As Exception
            LogError.Write(ex, "uiBtnRemoveSelected_Click:GridEX_Files.Delete")
        End Try
    End Sub

    ''' <summary>
    ''' Same inversion as the keep-selected command, but for any grid and without deleting. Example:
    ''' with 4 rows and rows 0 and 3 selected, the flags are [T,F,F,T]. Rows 1 and 2 end up
    ''' selected, and row 1 becomes current.
    ''' </summary>
    Private Sub InvertSelection(ByVal grid As Janus.Windows.GridEX.GridEX)
        Dim myArray(grid.RowCount - 1) As Boolean
        For Each row As GridEXSelectedItem In grid.SelectedItems
            myArray(row.Position) = True
        Next

        grid.SelectedItems.Clear()
        grid.Row = -3

        For I As Integer = 0 To grid.RowCount - 1
            If Not myArray(I) Then
                If grid.Row = -3 Then grid.Row = I
                grid.SelectedItems.Add(I)
            End If
        Next
    End Sub

#End Region

#Region "Toolbar Query"


    ''' <summary>
    ''' Runs as the Query menu opens. The lookup-row caption reflects whether the filter row is on.
    ''' Save and Clear are enabled only when a root filter condition exists, which matches the early
    ''' exit in QuerySave.
    ''' </summary>
    Private Sub mnuQuery_Popup(ByVal sender As System.Object, _
        ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuQuery.Popup

        If usrGridEXActivities.GridExActivities.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic Then
            mnuQueryFilterRow.Text = "Hide Lookup Row"
        Else
            mnuQueryFilterRow.Text = "Show Lookup Row"
        End If

        If usrGridEXActivities.GridExActivities.RootTable.FilterCondition Is Nothing Then
            mnuQuerySave.Enabled = Janus.Windows.UI.InheritableBoolean.False
            mnuQueryClear.Enabled = Janus.Windows.UI.InheritableBoolean.False
        Else
            mnuQuerySave.Enabled = Janus.Windows.UI.InheritableBoolean.True
            mnuQueryClear.Enabled = Janus.Windows.UI.InheritableBoolean.True
        End If
    End Sub


    ''' <summary>
    ''' Opens the filter management dialog on the activities grid, then persists whatever the user
    ''' changed there.
    ''' </summary>
    Private Sub QueryList()
        Dim myViewManageFilter As New GridEx.frmFilterManage(usrGridEXActivities.GridExActivities)
        myViewManageFilter.ShowDialog()
        SavePreferences()
    End Sub

    Private Sub QueryManage()
        Dim myViewManageFilter As New GridEx.frmFilterManage(usrGridEXActivities.GridExActivities)
        myViewManageFilter.ShowDialog()
        SavePreferences()
    End Sub

    ''' <summary>
    ''' Stores the active filter as a named query. With no filter, or if the dialog is not confirmed
    ''' with OK, nothing is stored or saved.
    ''' </summary>
    Private Sub QuerySave()
        Try
            If usrGridEXActivities.GridExActivities.RootTable.FilterCondition Is Nothing Then Exit Sub

            Dim QueryName As New Utilities.frmDataEntryTextBox

            QueryName.label1.Text = "Enter the query name"

            If QueryName.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                Dim sf As New Janus.Windows.GridEX.GridEXStoredFilter
                ' Description holds the condition's text and Tag holds the name the user typed. A
                ' new GUID key keeps each stored filter distinct even when two share a name.
                sf.Description = usrGridEXActivities.GridExActivities.RootTable.FilterCondition.FilterCondition.ToString
                sf.Tag = QueryName.TextBox1.Text.ToString
                sf.Key = System.Guid.NewGuid().ToString

                'Clones the filter condition and stores it as a named filter for this user
                sf.FilterCondition = usrGridEXActivities.GridExActivities.RootTable.FilterCondition.FilterCondition.Clone()


                usrGridEXActivities.GridExActivities.RootTable.StoredFilters.Add(sf)
                SavePreferences()
            End If
        Catch ex As Exception
            LogError.Write(ex, "mnuFilterSave_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Removing the root filter also disables Save and Clear the next time the Query menu opens.
    ''' </summary>
    Private Sub QueryClear()
        usrGridEXActivities.GridExActivities.RootTable.FilterCondition = Nothing
        SavePreferences()
    End Sub

    Private Sub QueryPanel()
        ' Passes the opposite of the panel's current Closed state, so each call toggles the filter
        ' panel.
        UpdateQueryPanelUI(Not usrGridEXActivities.uiPanelFilter.Closed)
        SavePreferences()
    End Sub

    Private Sub FilterRow()
        UpdateFilterRowUI()
        SavePreferences()
    End Sub

    ''' <summary>
    ''' Opens or closes the filter panel and sizes it to the filter editor's preferred size. Hidden
    ''' columns get no filter editing and visible ones get all fields, so the editor offers only
    ''' columns the user can see. Reload makes the editor pick up these settings.
    ''' </summary>
    Friend Sub UpdateQueryPanelUI(ByVal Closed As Boolean)
        Try

            usrGridEXActivities.uiPanelFilter.Closed = Closed
            usrGridEXActivities.uiPanelFilter.ClientSize = usrGridEXActivities.FilterEditor1.PreferredSize
            For Each Column As GridEXColumn In usrGridEXActivities.GridExActivities.RootTable.Columns
                If Not Column.Visible Then
                    Column.FilterEditType = Janus.Windows.GridEX.FilterEditType.None
                Else
                    Column.FilterEditType = Janus.Windows.GridEX.FilterEditType.AllFields
                End If
            Next
            usrGridEXActivities.FilterEditor1.Reload()
        Catch ex As Exception
            LogError.Write(ex, "UpdateFilterPanelUI")
        End Try
    End Sub

    ''' <summary>
    ''' Toggles the lookup row between Automatic and None. Only when turning it on does it set the
    ''' pale yellow background and the prompt text.
    ''' </summary>
    Private Sub UpdateFilterRowUI()
        If usrGridEXActivities.GridExActivities.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic Then
            usrGridEXActivities.GridExActivities.FilterMode = Janus.Windows.GridEX.FilterMode.None
        Else
            usrGridEXActivities.GridExActivities.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic
            usrGridEXActivities.GridExActivities.FilterRowFormatStyle.BackColor = Color.FromArgb(&HFF, &HFF, &HC0)
            usrGridEXActivities.GridExActivities.BuiltInTexts(Janus.Windows.GridEX.GridEXBuiltInText.FilterRowEnterText) = _
                    "Enter lookup text on this line, then hit the 'Enter' key"
        End If
    End Sub

    ''' <summary>
    ''' Chooses the filter UI from the "FilterModeStyle" preference. "PANEL" toggles the filter
    ''' panel, and any other value toggles the lookup row.
    ''' </summary>
    Private Sub UpdateFilterUI()
        Try

            If PreferencesTLP.GetValue("FilterModeStyle") = "PANEL" Then  'Generate events to toggle the panel
                ' The switch is kept as a "TRUE"/"FALSE" string. Any value other than "TRUE",
                ' including an unset one, counts as closed, so the first call opens the panel and
                ' stores "TRUE".
                If PreferencesTLP.GetValue("FilterModeSwitch") = "TRUE" Then
                    PreferencesTLP.SetValue("FilterModeSwitch", "FALSE")
                    UiPanelManager1.FindPanel(usrGridEXActivities.uiPanelFilter.Name).Closed = True
                Else
                    PreferencesTLP.SetValue("FilterModeSwitch", "TRUE")
                    UiPanelManager1.FindPanel(usrGridEXActivities.uiPanelFilter.Name).Closed = False
                End If

            Else 'Show a filter row
                ' Same toggle as UpdateFilterRowUI, repeated here for the row style.
                If usrGridEXActivities.GridExActivities.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic Then
                    usrGridEXActivities.GridExActivities.FilterMode = Janus.Windows.GridEX.FilterMode.None
                Else
                    usrGridEXActivities.GridExActivities.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic
                    usrGridEXActivities.GridExActivities.FilterRowFormatStyle.BackColor = Color.FromArgb(&HFF, &HFF, &HC0)
                    usrGridEXActivities.GridExActivities.BuiltInTexts(Janus.Windows.GridEX.GridEXBuiltInText.FilterRowEnterText) = _
                                            "Enter lookup text on this line, then hit the 'Enter' key"
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "UsrTasksGridEx:UpdateFilterUI")
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Refreshes on each tick only while the host's current view is the task view. When no host
    ''' application is set, it refreshes on every tick.
    ''' </summary>
    Private Sub TimerRefresh_Tick(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles TimerRefresh.Tick

        If Not HostApplication Is Nothing Then
            If HostApplication.CurrentViewName = "Act.UI.ITaskView" Then
                RefreshTaskListPlus()
            End If
        Else
            RefreshTaskListPlus()
        End If
    End Sub

    ''' <summary>
    ''' Links contacts chosen in a picker to the activities behind the selected grid rows. Combo
    ''' index 0 replaces their contacts and index 1 appends to them.
    ''' </summary>
    Private Sub AttachToContacts()
        Try
            ' Nothing can be attached without selected rows, so the user is told and the method
            ' returns before any dialog is built.
            If usrGridEXActivities.GridExActivities.SelectedItems.Count = 0 Then
                MessageBox.Show("Please select one or more rows from the list.",
                "I-Tasks/Activities", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            'Will hold the contacts selected from the selection form.
            Dim mySelectedContacts As ContactList = Nothing

            'Display new ACT! contact selection dialog 
            Dim ContactLastNameField As ContactFieldDescriptor = _
                HostFramework.Contacts.GetContactFieldDescriptor(
                    "TBL_CONTACT.LASTNAME", True)

            Dim contactFirstNameField As ContactFieldDescriptor = _
                HostFramework.Contacts.GetContactFieldDescriptor(
                    "TBL_CONTACT.FIRSTNAME", True)

            ' The picker list is sorted by last name and then by first name, both ascending.
            Dim mySorts As SortCriteria() = New SortCriteria() { _
                New SortCriteria(ContactLastNameField, ListSortDirection.Ascending), _
                New SortCriteria(contactFirstNameField, ListSortDirection.Ascending) _
            }

            Dim frmSelect As ContactPickerDialog = New ContactPickerDialog(HostApplication,
                HostFramework.Contacts.GetContacts(mySorts), mySelectedContacts)
            frmSelect.SelectedContactRequired = True
            frmSelect.Text = "Select " & PreferencesTLP.GetValue(
                "ACT.Entity.Contact.Text")


            'Create, customize and Add a Combobox with options to 
            'Replace or Append contact to the end of the selected row(s).
            Dim cb As New ComboBox()
            cb.DropDownStyle = ComboBoxStyle.DropDownList

            ' With "RenameViewsSwitch" set to "TRUE", the combo uses the renamed contact label
            ' from preferences. Either way, item 0 means Replace and item 1 means Append.
            If Preferences.GetValue("RenameViewsSwitch") = "TRUE" Then
                cb.Items.Add("Replace " & _
                    PreferencesTLP.GetValue("ACT.Entity.Contact.Text") & _
                    " in selected rows")
                cb.Items.Add("Append " & _
                    PreferencesTLP.GetValue("ACT.Entity.Contact.Text") & _
                    " to selected rows")
            Else
                cb.Items.Add("Replace contact in selected rows")
                cb.Items.Add("Append contacts to selected rows")
            End If

            ' The combo is added to the picker's controls at a fixed position. Defaulting to index
            ' 0 makes Replace the choice unless the user changes it.
            frmSelect.Controls.Add(cb)
            cb.Location = New System.Drawing.Point(341, 92)
            cb.Size = New System.Drawing.Size(271, 21)
            cb.SelectedIndex = 0

            If frmSelect.ShowDialog() = DialogResult.OK Then
                ' An OK with no contacts chosen changes nothing. The dialog is disposed here
                ' because this path returns before the shared Dispose call below.
                If frmSelect.SelectedContacts.Count = 0 Then
                    MessageBox.Show("You must select at least one " &
                        PreferencesTLP.GetValue("ACT.Entity.Contact.Text") & ".",
                        "Gallanex.UI.Impact.TaskList.v12", MessageBoxButtons.OK,
                        MessageBoxIcon.Information)
                    frmSelect.Dispose()
                    Exit Sub
                End If

                ' The progress bar is shown only above 5 selected rows. For example, 6 selected
                ' rows give a maximum of 6, with one step per record row.
                If usrGridEXActivities.GridExActivities.SelectedItems.Count > 5 Then
                    oProgressBar = New Utilities.frmProgressBar
                    oProgressBar.Text = "Gallanex.UI.Impact.TaskList.v12: Attaching"
                    oProgressBar.Visible = True
                    oProgressBar.ProgressBar1.Value = 0
                    oProgressBar.ProgressBar1.Maximum = _
                            usrGridEXActivities.GridExActivities.SelectedItems.Count
                    oProgressBar.Show()
                    oProgressBar.Refresh()
                End If

                Dim myOldCursor As Cursor = Cursor.Current
                Cursor.Current = Cursors.WaitCursor


                For Each row As GridEXSelectedItem In usrGridEXActivities.GridExActivities.SelectedItems
                    ' Only record rows are processed. Each one's activity comes from its
                    ' "ACTActivity" column, and rows without an activity are skipped.
                    If row.RowType = RowType.Record Then
                        If Not oProgressBar Is Nothing Then _
                            If oProgressBar.Visible Then oProgressBar.ProgressBar1.PerformStep()

                        Dim myActivity As Activity = row.GetRow.DataRow.Item("ACTActivity")
                        If Not myActivity Is Nothing Then
                            If cb.SelectedIndex = 0 Then
                                ' Replace takes the activity's contacts off, then links the chosen ones.
                                myActivity.ActivityContacts.Clear()
                                For Each _contact As Contact In frmSelect.SelectedContacts
                                    Classes.Activities.AddContactToActivity(myActivity, _contact)
                                Next
                            Else
                                For Each _contact As Contact In frmSelect.SelectedContacts
                                    Classes.Activities.AddContactToActivity(myActivity, _contact)
                                Next
                            End If

                            ' Saves the activity after its contacts change, whether they were
                            ' replaced or appended.
                            myActivity.Update()
                        End If
                    End If
                Next

                If Not oProgressBar Is Nothing Then _
                    oProgressBar.Close()

                ' The cursor is restored before the refresh, so the list reloads with the user's
                ' normal cursor.
                Cursor.Current = myOldCursor

                RefreshTaskListPlus()
            End If
            frmSelect.Dispose()
        Catch ex As Exception
            LogError.Write(ex, "AttachToContacts")
        End Try
    End Sub

    ''' <summary>
    ''' Works like AttachToContacts but for companies, using the selection dialog built from the
    ''' project entity manager's name.
    ''' </summary>
    Private Sub AttachToCompanies()
        Try
            If usrGridEXActivities.GridExActivities.SelectedItems.Count = 0 Then
                MessageBox.Show("Please select one or more rows from the list.",
                "Gallanex.UI.Impact.TaskList.v12", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            Dim mySelectedCompanies As CompanyList = Nothing

            'Display the company selection dialog
            Dim myNewGroupSelect As frmSelectGroupCompany
            myNewGroupSelect = New frmSelectGroupCompany(
                HostFramework, Me.EntityManagerProject.ManagedEntity.Name)

            ' The dialog starts with no pre-selected companies, and its entity type is set to
            ' Companies before it is shown.
            myNewGroupSelect.SelectedCompanies = mySelectedCompanies
            myNewGroupSelect.SelectedEntityType = _
                            frmSelectGroupCompany.EntityType.Companies

            Dim cb As New ComboBox()
            cb.DropDownStyle = ComboBoxStyle.DropDownList
            ' Item 0 is Replace and item 1 is Append. Both use the company label from preferences.
            cb.Items.Add("Replace " & _
                PreferencesTLP.GetValue("ACT.Entity.Company.Text") & _
                " in selected rows")
            cb.Items.Add("Append " & _
                PreferencesTLP.GetValue("ACT.Entity.Company.Text") & _
                " to selected rows")

            myNewGroupSelect.Controls.Add(cb)
            cb.Location = New System.Drawing.Point(95, 2)
            cb.Size = New System.Drawing.Size(271, 21)
            cb.SelectedIndex = 0

            If myNewGroupSelect.ShowDialog() = DialogResult.OK Then

                ' OK with no companies chosen is rejected, and the dialog is disposed before
                ' returning.
                If myNewGroupSelect.SelectedCompanies.Count = 0 Then
                    MessageBox.Show("You must select at least one " &
                        PreferencesTLP.GetValue("ACT.Entity.Company.Text") & ".",
                        "Gallanex.UI.Impact.TaskList.v12", MessageBoxButtons.OK,
                        MessageBoxIcon.Information)
                    myNewGroupSelect.Dispose()
                    Exit Sub
                End If

                If usrGridEXActivities.GridExActivities.SelectedItems.Count > 5 Then
                    oProgressBar = New Utilities.frmProgressBar
                    oProgressBar.Text = "Gallanex.UI.Impact.TaskList.v12: Attaching"
                    oProgressBar.Visible = True
                    oProgressBar.ProgressBar1.Value = 0
                    oProgressBar.ProgressBar1.Maximum = _
                        usrGridEXActivities.GridExActivities.SelectedItems.Count
                    oProgressBar.Show()
                    oProgressBar.Refresh()
                End If

                Dim myOldCursor As Cursor = Cursor.Current
                Cursor.Current = Cursors.WaitCursor

                For Each row As GridEXSelectedItem In _
                    usrGridEXActivities.GridExActivities.SelectedItems

                    If row.RowType = RowType.Record Then
                        If Not oProgressBar Is Nothing Then _
                            If oProgressBar.Visible Then oProgressBar.ProgressBar1.PerformStep()

                        Dim myActivity As Activity = row.GetRow.DataRow.Item("ACTActivity")

                        If Not myActivity Is Nothing Then
                            'Replace
                            If cb.SelectedIndex = 0 Then
                                myActivity.SetCompanies(myNewGroupSelect.SelectedCompanies)
                                'Append
                            Else
                                For Each _Company As Company In myNewGroupSelect.SelectedCompanies
                                    Classes.Activities.AddCompanyToActivity(HostFramework, myActivity, _Company)
                                Next
                            End If

                            ' Persists each activity's company change before moving to the next
                            ' selected row.
                            myActivity.Update()
                        End If
                    End If
                Next

                If Not oProgressBar Is Nothing Then _
                    oProgressBar.Close()

                Cursor.Current = myOldCursor

                RefreshTaskListPlus()
            End If
            ' Disposed after both the OK and cancel paths. The empty-selection path disposes
            ' earlier and returns.
            myNewGroupSelect.Dispose()
        Catch ex As Exception
            LogError.Write(ex, "AttachToCompanies")
        End Try
    End Sub

End Class
