' Part of the task list user control: it loads and binds the task option rules, drives selection
' and lookup on the activities grid, manages its filter row, filter panel and stored queries,
' refreshes on a timer, and links selected activities to contacts or companies. Option rules come
' from an XML file into the Rules table of oDSTasksOptions. They are copied into PreferencesTLP as
' TRUE/FALSE strings keyed by their text, and bound to two option grids through one shared list.
' The query and filter-row menu actions call SavePreferences after changing the grid, and a
' confirmed attach ends with RefreshTaskListPlus so the grid shows the changed activities.
Option Explicit On
Option Strict On

Imports System.IO
Imports System.Security.Cryptography
Imports System.Runtime.InteropServices
Imports Gallanex.Common.Classes
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Data
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.Arrays
Imports Gallanex.Common.Utilities.Files

Imports Act.Shared
Imports Act.Shared.Utilities
Imports Act.UI
Imports Act.UI.Controls
Imports Act.UI.Popups
Imports Act.UI.Forms

Imports Act.Framework.Base.Object
Imports Act.Framework.ServiceFacade
Imports Act.Framework.Base
Imports Act.Framework
Imports Act.Framework.Security
Imports Act.Framework.Packages
Imports Act.Framework.Activities
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Documents
Imports Act.Framework.ObjectSearch
Imports Act.Framework.Interfaces


Imports Janus.Data
Imports Janus.Windows
Imports Janus.Windows.ButtonBar
Imports Janus.Windows.EditControls
Imports Janus.Windows.FilterEditor
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI
Imports Janus.Windows.UI.CommandBars
Imports Janus.Windows.UI.Dock

Partial Public Class UsrViewTaskList

    Inherits System.Windows.Forms.UserControl

#Region "Local Objects"


    ''' <summary>
    ''' Reloads the option rules from the file named in PreferencesTLP.xmlFileNameTaskOptions,
    ''' mirrors each rule's enabled flag into PreferencesTLP, and rebuilds AryTaskOptions as the
    ''' data source for GridEXOptions and GridEXOptionsDetails. Binding is the last step, so an
    ''' exception earlier on is logged and leaves the grids bound to what they had before.
    ''' </summary>
    Friend Sub BindTaskOptions(ByVal TypesFilename As String)
        Try
            LoadXMLFile_TaskOptions(Me.PreferencesTLP.xmlFileNameTaskOptions)

            ' A fresh list on each call, so items from an earlier bind are not carried over.
            AryTaskOptions = New ArrayList()

            Dim r As DataRow
            For Each r In oDSTasksOptions.Tables("Rules").Rows
                Dim IRowKey As System.Guid
                ' The preference key is the rule's display text in Column2, and the value is the
                ' flag's text upper-cased, so an enabled rule such as Show Private is stored as
                ' "TRUE" and a disabled one as "FALSE".
                PreferencesTLP.SetValue(CStr(r("Column2")), r("isEnabled").ToString().ToUpper())
                ' One item is added per Rules row, so the list holds as many items as the table
                ' has rows.
                AryTaskOptions.Add(GridExFunctions.GridExBase(GridEXOptions, r, 0, "KEY", IRowKey))
            Next

            ' Sorts the whole list, index 0 to Count - 1, by SortID, so the defaults appear in the
            ' order 1 to 6 given to them when they were created.
            Arrays.SortObjectCol(AryTaskOptions, 0, AryTaskOptions.Count - 1, "SortID")

            ' Both grids bind to the same list instance, so they show the same items in the same
            ' order.
            GridEXOptions.SetDataBinding(AryTaskOptions, "")
            GridEXOptionsDetails.SetDataBinding(AryTaskOptions, "")

        Catch ex As Exception
            LogError.Write(ex, "BindTaskOptions")
        End Try
    End Sub

    ''' <summary>
    ''' Makes sure the options XML file exists, then loads the Rules table from it; TableName is a
    ''' file path here. When the file is missing, six default rules are written to it, so the first
    ''' run creates the file and later runs read what was saved there.
    ''' </summary>
    Private Sub LoadXMLFile_TaskOptions(ByVal TableName As String)
        Try
            ' Clearing first keeps ReadXml from adding a second copy of rows already in the table.
            oDSTasksOptions.Tables("Rules").Rows.Clear()
            ' Missing file: seed the defaults. Column2 and Key carry the same text, SortID numbers
            ' the rules 1 to 6 in display order, and only Show Private starts enabled.
            If File.Exists(TableName) = False Then
                Dim drnew As DataRow = oDSTasksOptions.Tables("Rules").NewRow
                drnew.Item("Column2") = "Show Private"
                drnew.Item("isEnabled") = True
                drnew.Item("Key") = "Show Private"
                drnew.Item("SortID") = 1
                oDSTasksOptions.Tables("Rules").Rows.Add(drnew)

                drnew = oDSTasksOptions.Tables("Rules").NewRow
                drnew.Item("Column2") = "Only Show Timeless"
                drnew.Item("isEnabled") = False
                drnew.Item("Key") = "Only Show Timeless"
                drnew.Item("SortID") = 2
                oDSTasksOptions.Tables("Rules").Rows.Add(drnew)

                drnew = oDSTasksOptions.Tables("Rules").NewRow
                drnew.Item("Column2") = "Show Cleared Tasks"
                drnew.Item("isEnabled") = False
                drnew.Item("Key") = "Show Cleared Tasks"
                drnew.Item("SortID") = 3
                oDSTasksOptions.Tables("Rules").Rows.Add(drnew)

                drnew = oDSTasksOptions.Tables("Rules").NewRow
                drnew.Item("Column2") = "Show Invitations"
                drnew.Item("isEnabled") = False
                drnew.Item("Key") = "Show Invitations"
                drnew.Item("SortID") = 4
                oDSTasksOptions.Tables("Rules").Rows.Add(drnew)

                drnew = oDSTasksOptions.Tables("Rules").NewRow
                drnew.Item("Column2") = "Show Outlook Tasks"
                drnew.Item("isEnabled") = False
                drnew.Item("Key") = "Show Outlook Tasks"
                drnew.Item("SortID") = 5
                oDSTasksOptions.Tables("Rules").Rows.Add(drnew)

                drnew = oDSTasksOptions.Tables("Rules").NewRow
                drnew.Item("Column2") = "Use ACT's Internal Color Rules"
                drnew.Item("isEnabled") = False
                drnew.Item("Key") = "Use ACT's Internal Color Rules"
                drnew.Item("SortID") = 6
                oDSTasksOptions.Tables("Rules").Rows.Add(drnew)
            Else
                ' An existing file is read as it is; its rows are then written back below along
                ' with the schema.
                oDSTasksOptions.ReadXml(TableName)
            End If

            ' Writes the table out with its schema so the later ReadXml restores the column types;
            ' an empty table is not written, which leaves an existing file untouched.
            If oDSTasksOptions.Tables("Rules").Rows.Count <> 0 Then
                oDSTasksOptions.WriteXml(TableName, XmlWriteMode.WriteSchema)
            End If

            ' Clears and re-reads so the table ends up holding exactly what is on disk. If any
            ' step throws, the error is logged and the table may be left empty, because its rows
            ' were cleared first.
            oDSTasksOptions.Tables("Rules").Rows.Clear()
            oDSTasksOptions.ReadXml(TableName)
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "LoadXMLFile_TaskOptions")
        End Try
    End Sub


#End Region

#Region "GridEX Functions"
    ''' <summary>
    ''' Selects every row by adding each position from 0 to RowCount - 1 to SelectedItems; an empty
    ''' grid adds nothing.
    ''' </summary>
    Private Sub uiButtonTagAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiButtonTagAll.Click
        Dim i As Integer
        For i = 0 To Me.usrGridEXActivities.GridExActivities.RowCount - 1
            Me.usrGridEXActivities.GridExActivities.SelectedItems.Add(i)
        Next i

    End Sub

    Private Sub uibtnUntagAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uibtnUntagAll.Click
        Me.usrGridEXActivities.GridExActivities.SelectedItems.Clear()
    End Sub

    ''' <summary>
    ''' Narrows the grid to the rows the user had selected: it inverts the selection as
    ''' InvertSelection does, then deletes the now-selected rows through uiBtnRemoveSelected_Click.
    ''' Example: with five rows and rows 1 and 3 selected, rows 0, 2 and 4 become selected and row 0
    ''' becomes current; after the delete only the original rows 1 and 3 remain.
    ''' </summary>
    Private Sub uibuttonLookupSelected_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uibuttonLookupSelected.Click

        Dim i As Integer
        Try
            ' The mask is sized from the row count before the selection is cleared; with zero rows
            ' the upper bound is -1 and the array is empty.
            Dim selectedMask(Me.usrGridEXActivities.GridExActivities.RowCount - 1) As Boolean ' Initialized to False 
            For Each selectedItem As GridEXSelectedItem In usrGridEXActivities.GridExActivities.SelectedItems
                selectedMask(selectedItem.Position) = True
            Next
            usrGridEXActivities.GridExActivities.SelectedItems.Clear()
            ' -3 marks that no row has been made current yet, so only the first unselected row
            ' found becomes the current row.
            usrGridEXActivities.GridExActivities.Row = -3
            For i = 0 To usrGridEXActivities.GridExActivities.RowCount - 1
                If selectedMask(i) = False Then
                    If usrGridEXActivities.GridExActivities.Row = -3 Then
                        usrGridEXActivities.GridExActivities.Row = i
                    End If
                    usrGridEXActivities.GridExActivities.SelectedItems.Add(i)
                End If
            Next
            ' The delete acts on the selection just built, so this call must come after the loop.
            uiBtnRemoveSelected_Click(sender, e)
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "uibuttonLookupSelected_Click")
        End Try

    End Sub


    ''' <summary>
    ''' Deletes the grid's selected rows. It is also called by the lookup button after that button
    ''' has reversed the selection. Errors are logged rather than shown.
    ''' </summary>
    Private Sub uiBtnRemoveSelected_Click( _
        ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnRemoveSelected.Click

        Try
            usrGridEXActivities.GridExActivities.Delete()
        Catch ex As Exception
            LogError.Write(ex, _
                              "uiBtnRemoveSelected_Click:GridEX_Files.Delete")
        End Try

    End Sub

    ''' <summary>
    ''' Flips the selection of any grid: selected rows become unselected, the rest become selected,
    ''' and the first newly selected row is made current. Example: four rows with row 0 selected end
    ''' with rows 1, 2 and 3 selected and row 1 current.
    ''' </summary>
    Private Sub InvertSelection(ByVal grid As Janus.Windows.GridEX.GridEX)
        Dim selectedMask(grid.RowCount - 1) As Boolean ' Initialized to False 
        For Each selectedItem As GridEXSelectedItem In grid.SelectedItems
            selectedMask(selectedItem.Position) = True
        Next
        ' The positions are recorded in the mask before this clear, because clearing empties
        ' SelectedItems.
        grid.SelectedItems.Clear()
        grid.Row = -3
        For i As Integer = 0 To grid.RowCount - 1
            If selectedMask(i) = False Then
                If grid.Row = -3 Then
                    grid.Row = i
                End If
                grid.SelectedItems.Add(i)
            End If
        Next

    End Sub

#End Region

#Region "FilterRow/Filters"

    ''' <summary>
    ''' Updates the Query menu each time it opens. The filter row item reads Hide or Show to match
    ''' the current FilterMode, and Save and Clear are enabled only while the root table has a
    ''' filter condition.
    ''' </summary>
    Private Sub mnuQuery_Popup(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuQuery.Popup
        If Me.usrGridEXActivities.GridExActivities.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic Then
            Me.mnuQueryFilterRow.Text = "Hide Filter Row"
        Else
            Me.mnuQueryFilterRow.Text = "Show Filter Row"
        End If

        If IsNothing(Me.usrGridEXActivities.GridExActivities.RootTable.FilterCondition) = True Then
            Me.mnuQuerySave.Enabled = Janus.Windows.UI.InheritableBoolean.False
            Me.mnuQueryClear.Enabled = Janus.Windows.UI.InheritableBoolean.False
        Else
            Me.mnuQuerySave.Enabled = Janus.Windows.UI.InheritableBoolean.True
            Me.mnuQueryClear.Enabled = Janus.Windows.UI.InheritableBoolean.True
        End If
    End Sub

    ''' <summary>
    ''' Opens the filter manager dialog on the activities grid modally, then saves preferences so
    ''' any change made there is kept.
    ''' </summary>
    Private Sub QueryList()
        Dim frmQueryManage As New Gallanex.Common.GridEx.frmFilterManage(Me.usrGridEXActivities.GridExActivities)
        frmQueryManage.ShowDialog()
        SavePreferences()
    End Sub

    ''' <summary>
    ''' Same steps as QueryList: a modal filter manager, then preferences saved.
    ''' </summary>
    Private Sub QueryManage()
        Dim frmQueryManage As New Gallanex.Common.GridEx.frmFilterManage(Me.usrGridEXActivities.GridExActivities)
        frmQueryManage.ShowDialog()
        SavePreferences()
    End Sub


    ''' <summary>
    ''' Stores the current filter as a named query. Nothing happens when no filter is set or when
    ''' the name dialog is closed without OK.
    ''' </summary>
    Private Sub QuerySave()
        Try
            If IsNothing(Me.usrGridEXActivities.GridExActivities.RootTable.FilterCondition) = True Then
                Exit Sub
            End If

            Dim frmEnterText As New Gallanex.Common.Utilities.frmDataEntryTextBox
            frmEnterText.label1.Text = "Enter the query name"
            If frmEnterText.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Dim StoredFilter As New GridEXStoredFilter
                ' Description holds the condition's text and Tag holds the name the user typed.
                ' Key gets a new GUID, so two queries saved under the same name stay separate
                ' entries.
                StoredFilter.Description = Me.usrGridEXActivities.GridExActivities.RootTable.FilterCondition.FilterCondition.ToString()
                StoredFilter.Tag = frmEnterText.TextBox1.Text.ToString()
                StoredFilter.Key = System.Guid.NewGuid.ToString
                ' The condition is cloned so that later edits to the live filter, or clearing it,
                ' leave the stored query unchanged.
                StoredFilter.FilterCondition = Me.usrGridEXActivities.GridExActivities.RootTable.FilterCondition.FilterCondition.Clone()
                Me.usrGridEXActivities.GridExActivities.RootTable.StoredFilters.Add(StoredFilter)
                SavePreferences()
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "mnuFilterSave_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Removes the active filter from the root table and saves; the next time the Query menu opens,
    ''' Save and Clear are therefore disabled.
    ''' </summary>
    Private Sub QueryClear()
        Me.usrGridEXActivities.GridExActivities.RootTable.FilterCondition = Nothing
        SavePreferences()
    End Sub

    ''' <summary>
    ''' Toggles the filter panel by negating its current Closed value, so an open panel closes and a
    ''' closed one opens; the state is then saved.
    ''' </summary>
    Private Sub QueryPanel()
        UpdateQueryPanelUI(Not Me.usrGridEXActivities.uiPanelFilter.Closed)
        SavePreferences()
    End Sub


    ''' <summary>
    ''' Toggles the filter row through UpdateFilterRowUI and saves the new mode.
    ''' </summary>
    Private Sub FilterRow()
        UpdateFilterRowUI()
        SavePreferences()
    End Sub

    ''' <summary>
    ''' Opens or closes the filter panel and prepares its filter editor. The panel is sized to the
    ''' editor's preferred size, hidden columns are set to NoEdit and visible ones to Default, and
    ''' the editor is then reloaded so it picks up these settings; the reload must come after the
    ''' column loop.
    ''' </summary>
    Friend Sub UpdateQueryPanelUI(ByVal Closed As Boolean)
        Try
            Me.usrGridEXActivities.uiPanelFilter.Closed = Closed
            Me.usrGridEXActivities.uiPanelFilter.ClientSize = Me.usrGridEXActivities.FilterEditor1.PreferredSize
            Dim Column As Janus.Windows.GridEX.GridEXColumn
            For Each Column In Me.usrGridEXActivities.GridExActivities.RootTable.Columns
                If Column.Visible = False Then
                    Column.FilterEditType = Janus.Windows.GridEX.FilterEditType.NoEdit
                Else
                    Column.FilterEditType = Janus.Windows.GridEX.FilterEditType.Default
                End If
            Next
            usrGridEXActivities.FilterEditor1.Reload()
        Catch ex As Exception
            LogError.Write(ex, _
                              "UpdateFilterPanelUI")
        End Try


    End Sub


    ''' <summary>
    ''' Switches FilterMode between Automatic and None. Turning it on also colors the filter row
    ''' pale yellow (RGB 255, 255, 192) and sets its hint text; turning it off leaves those settings
    ''' in place.
    ''' </summary>
    Private Sub UpdateFilterRowUI()
        If Me.usrGridEXActivities.GridExActivities.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic Then
            Me.usrGridEXActivities.GridExActivities.FilterMode = Janus.Windows.GridEX.FilterMode.None
        Else
            Me.usrGridEXActivities.GridExActivities.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic
            Me.usrGridEXActivities.GridExActivities.FilterRowFormatStyle.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
            Me.usrGridEXActivities.GridExActivities.BuiltInTexts(Janus.Windows.GridEX.GridEXBuiltInText.FilterRowInfoText) = "Enter lookup text on this line, then hit the 'Enter' key"
        End If

    End Sub


    ''' <summary>
    ''' Toggles filtering according to the FilterModeStyle preference. With PANEL, the
    ''' FilterModeSwitch preference is flipped and the filter panel, found by name in
    ''' UiPanelManager1, is opened or closed to match. With any other style the filter row is
    ''' toggled the same way UpdateFilterRowUI does it. Preferences are changed here but not saved.
    ''' </summary>
    Private Sub UpdateFilterUI()
        Try

            If Me.PreferencesTLP.GetValue("FilterModeStyle") = "PANEL" Then
                ' Only the exact text TRUE counts as on, so any other value switches the
                ' preference to TRUE and opens the panel.
                If Me.PreferencesTLP.GetValue("FilterModeSwitch") = "TRUE" Then
                    Me.PreferencesTLP.SetValue("FilterModeSwitch", "FALSE")
                    Me.UiPanelManager1.FindPanel(Me.usrGridEXActivities.uiPanelFilter.Name).Closed = True
                Else
                    Me.PreferencesTLP.SetValue("FilterModeSwitch", "TRUE")
                    Me.UiPanelManager1.FindPanel(Me.usrGridEXActivities.uiPanelFilter.Name).Closed = False
                End If
            Else
                If Me.usrGridEXActivities.GridExActivities.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic Then
                    Me.usrGridEXActivities.GridExActivities.FilterMode = Janus.Windows.GridEX.FilterMode.None
                Else
                    Me.usrGridEXActivities.GridExActivities.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic
                    Me.usrGridEXActivities.GridExActivities.FilterRowFormatStyle.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
                    Me.usrGridEXActivities.GridExActivities.BuiltInTexts(Janus.Windows.GridEX.GridEXBuiltInText.FilterRowInfoText) = "Enter lookup text on this line, then hit the 'Enter' key"
                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, _
                              "UsrTasksGridEx:UpdateFilterUI")
        End Try


    End Sub
#End Region

#Region "Refresh"

    ''' <summary>
    ''' When hosted, the list refreshes only while the host's current view is Act.UI.ITaskView, so
    ''' it is not reloaded while another view is showing; without a host, every tick refreshes.
    ''' </summary>
    Private Sub TimerRefresh_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerRefresh.Tick
        If Me.HostApplication Is Nothing = False Then
            If Me.HostApplication.CurrentViewName = "Act.UI.ITaskView" Then
                Me.RefreshTaskListPlus()
            End If
        Else
            Me.RefreshTaskListPlus()
        End If

    End Sub

#End Region

#Region "Attach"
    ''' <summary>
    ''' Links the selected activities to contacts picked in a dialog, either replacing their
    ''' contacts or adding to them. It needs at least one selected row and at least one picked
    ''' contact; each changed activity is saved with Update and the list is refreshed afterwards.
    ''' </summary>
    Private Sub AttachToContacts()
        Try

            If Me.usrGridEXActivities.GridExActivities.SelectedItems.Count = 0 Then
                MessageBox.Show("Please select one or more rows from the list.", "Impact - Task List Plus", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If


            Dim ExistingContacts As Act.Framework.Contacts.ContactList = Nothing
            Dim LastNameDescriptor As Act.Framework.Contacts.ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.LASTNAME", True)
            Dim FirstNameDescriptor As Act.Framework.Contacts.ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.FIRSTNAME", True)
            ' The picker lists all contacts sorted by last name, then first name, both ascending.
            Dim SortCriteria() As Act.Shared.Collections.SortCriteria = _
                New Act.Shared.Collections.SortCriteria() _
                { _
                    New Act.Shared.Collections.SortCriteria( _
                    LastNameDescriptor, System.ComponentModel.ListSortDirection.Ascending), _
                     New Act.Shared.Collections.SortCriteria( _
                    FirstNameDescriptor, System.ComponentModel.ListSortDirection.Ascending) _
                }

            Dim frmSelectContacts As Act.UI.Contacts.ContactPickerDialog = New Act.UI.Contacts.ContactPickerDialog(Me.HostApplication, Me.HostFramework.Contacts.GetContacts(SortCriteria), ExistingContacts)
            frmSelectContacts.SelectedContactRequired = True
            ' The contact entity's display text comes from the preferences, so the title and combo
            ' items follow the label configured for contacts.
            frmSelectContacts.Text = "Select " & Me.PreferencesTLP.GetValue("ACT.Entity.Contact.Text")
            ' The combo is added to the picker at a fixed position; index 0 means Replace and
            ' index 1 means Append, and Replace is the default.
            Dim cb As New System.Windows.Forms.ComboBox
            cb.DropDownStyle = ComboBoxStyle.DropDownList
            cb.Items.Add("Replace " & Me.PreferencesTLP.GetValue("ACT.Entity.Contact.Text") & " in selected rows")
            cb.Items.Add("Append " & Me.PreferencesTLP.GetValue("ACT.Entity.Contact.Text") & " to selected rows")
            frmSelectContacts.Controls.Add(cb)
            cb.Location = New System.Drawing.Point(341, 92)
            cb.Size = New System.Drawing.Size(271, 21)
            cb.SelectedIndex = 0


            If frmSelectContacts.ShowDialog() = DialogResult.OK Then
                If frmSelectContacts.SelectedContacts.Count = 0 Then
                    MessageBox.Show("You must select at least one " & Me.PreferencesTLP.GetValue("ACT.Entity.Contact.Text") & ".", "Gallanex.UI.Impact.TaskList.v5", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
                    frmSelectContacts.Dispose()
                    Exit Sub
                End If

                ' A progress window is shown only when more than five rows are selected; its
                ' maximum is the number of selected items.
                If Me.usrGridEXActivities.GridExActivities.SelectedItems.Count > 5 Then
                    oProgressBar = New frmProgressBar
                    oProgressBar.Text = "Gallanex.UI.Impact.TaskList.v5: Attaching"
                    oProgressBar.Visible = True
                    oProgressBar.ProgressBar1.Value = 0
                    oProgressBar.ProgressBar1.Maximum = Me.usrGridEXActivities.GridExActivities.SelectedItems.Count
                    oProgressBar.Show()
                    oProgressBar.Refresh()
                End If

                Dim oldCursor As Cursor = Cursor.Current
                Cursor.Current = Cursors.WaitCursor

                ' Only record rows are changed; other row types in the selection are skipped.
                For Each selectedItem As GridEXSelectedItem In Me.usrGridEXActivities.GridExActivities.SelectedItems
                    If selectedItem.RowType = Janus.Windows.GridEX.RowType.Record Then

                        ' oProgressBar is a field, so a step is taken only when a bar exists and
                        ' is visible.
                        If Not oProgressBar Is Nothing Then
                            If oProgressBar.Visible Then
                                oProgressBar.ProgressBar1.PerformStep()
                            End If
                        End If

                        ' The activity object is read from the ACTActivity column of the row's
                        ' DataRowView. TryCast gives Nothing for any other value, and such rows
                        ' are skipped.
                        Dim currentActivity As Act.Framework.Activities.Activity = TryCast(CType(selectedItem.GetRow.DataRow, System.Data.DataRowView)("ACTActivity"), Act.Framework.Activities.Activity)


                        If Not currentActivity Is Nothing Then
                            If cb.SelectedIndex = 0 Then
                                ' Replace takes the activity's contacts off, then links the chosen ones.
                                currentActivity.ActivityContacts.Clear()
                                For Each selectedContact As Act.Framework.Contacts.Contact In frmSelectContacts.SelectedContacts
                                    Gallanex.Common.Classes.Activities.AddContactToActivity(currentActivity, selectedContact)
                                Next
                            Else
                                ' Append keeps the activity's existing contacts and adds each
                                ' picked one through the shared helper.
                                For Each selectedContact As Act.Framework.Contacts.Contact In frmSelectContacts.SelectedContacts
                                    Gallanex.Common.Classes.Activities.AddContactToActivity(currentActivity, selectedContact)
                                Next
                            End If
                            ' Each activity is saved as soon as it is changed, so an error
                            ' part-way through leaves the earlier activities already saved.
                            currentActivity.Update()
                        End If
                    End If
                Next selectedItem

                ' Closes the progress window once every selected row has been processed.
                If Not oProgressBar Is Nothing Then
                    oProgressBar.Close()
                End If

                Cursor.Current = oldCursor
                ' Reloads the list so the new links show.
                RefreshTaskListPlus()
            End If
            ' The picker is disposed on both the OK path and the cancel path.
            frmSelectContacts.Dispose()

        Catch ex As Exception
            LogError.Write(ex, "AttachToContacts")
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as AttachToContacts, but for companies: a company selection dialog with a
    ''' Replace/Append combo, a progress window above five rows, and Update on each changed
    ''' activity.
    ''' </summary>
    Private Sub AttachToCompanies()
        Try

            If Me.usrGridEXActivities.GridExActivities.SelectedItems.Count = 0 Then
                MessageBox.Show("Please select one or more rows from the list.", "Gallanex.UI.Impact.TaskList.v5", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If


            Dim ExistingCompanies As Act.Framework.Companies.CompanyList = Nothing

            ' The constructor gets the host framework and the name of EntityManagerProject's
            ' managed entity. The dialog then starts with no companies set and is limited to the
            ' Companies entity type.
            Dim frmSelectCompanies As New frmSelectGroupCompany(Me.HostFramework, Me.EntityManagerProject.ManagedEntity.Name)

            frmSelectCompanies.SelectedCompanies = ExistingCompanies
            frmSelectCompanies.SelectedEntityType = frmSelectGroupCompany.EntityType.Companies

            Dim cb As New System.Windows.Forms.ComboBox
            cb.DropDownStyle = ComboBoxStyle.DropDownList
            cb.Items.Add("Replace " & Me.PreferencesTLP.GetValue("ACT.Entity.Company.Text") & " in selected rows")
            cb.Items.Add("Append " & Me.PreferencesTLP.GetValue("ACT.Entity.Company.Text") & " to selected rows")
            frmSelectCompanies.Controls.Add(cb)
            ' The combo sits at a fixed place in the dialog; index 0 is Replace, index 1 is
            ' Append, and Replace is the default.
            cb.Location = New System.Drawing.Point(95, 2)
            cb.Size = New System.Drawing.Size(271, 21)
            cb.SelectedIndex = 0

            If frmSelectCompanies.ShowDialog() = DialogResult.OK Then
                If frmSelectCompanies.SelectedCompanies.Count = 0 Then
                    MessageBox.Show("You must select at least one " & Me.PreferencesTLP.GetValue("ACT.Entity.Company.Text") & ".", "Gallanex.UI.Impact.TaskList.v5", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
                    frmSelectCompanies.Dispose()
                    Exit Sub
                End If

                If Me.usrGridEXActivities.GridExActivities.SelectedItems.Count > 5 Then
                    oProgressBar = New frmProgressBar
                    oProgressBar.Text = "Gallanex.UI.Impact.TaskList.v5: Attaching"
                    oProgressBar.Visible = True
                    oProgressBar.ProgressBar1.Value = 0
                    oProgressBar.ProgressBar1.Maximum = Me.usrGridEXActivities.GridExActivities.SelectedItems.Count
                    oProgressBar.Show()
                    oProgressBar.Refresh()
                End If

                Dim oldCursor As Cursor = Cursor.Current
                Cursor.Current = Cursors.WaitCursor

                For Each selectedItem As GridEXSelectedItem In Me.usrGridEXActivities.GridExActivities.SelectedItems
                    If selectedItem.RowType = Janus.Windows.GridEX.RowType.Record Then

                        If Not oProgressBar Is Nothing Then
                            If oProgressBar.Visible Then
                                oProgressBar.ProgressBar1.PerformStep()
                            End If
                        End If

                        Dim currentActivity As Act.Framework.Activities.Activity = TryCast(CType(selectedItem.GetRow.DataRow, System.Data.DataRowView)("ACTActivity"), Act.Framework.Activities.Activity)

                        If Not currentActivity Is Nothing Then
                            If cb.SelectedIndex = 0 Then
                                ' Replace hands the whole picked list to SetCompanies in one call,
                                ' whereas the contact version clears first and then adds contacts
                                ' one by one.
                                currentActivity.SetCompanies(frmSelectCompanies.SelectedCompanies)
                            Else
                                ' Append adds each picked company through the helper, which also
                                ' takes HostFramework.
                                For Each selectedCompany As Act.Framework.Companies.Company In frmSelectCompanies.SelectedCompanies
                                    Gallanex.Common.Classes.Activities.AddCompanyToActivity(HostFramework, currentActivity, selectedCompany)
                                Next
                            End If
                            currentActivity.Update()
                        End If
                    End If
                Next selectedItem

                If Not oProgressBar Is Nothing Then
                    oProgressBar.Close()
                End If

                Cursor.Current = oldCursor
                ' The list refreshes only after a confirmed attach; cancelling leaves it as it
                ' was.
                RefreshTaskListPlus()
            End If
            frmSelectCompanies.Dispose()

        Catch ex As Exception
            LogError.Write(ex, "AttachToCompanies")
        End Try
    End Sub

#End Region

End Class
