' Keeps the task list's option and available-user settings in XML-backed DataSets and drives the
' selection, filter and refresh behaviour of the activities grid. Both XML loaders clear the
' "Rules" table, read or build it, write it back with its schema and read it again, so the DataSet
' ends up matching the file on disk. BindTaskOptions loads the options file, copies each rule's
' flag into PreferencesTLP and binds one sorted wrapper list to both option grids. The checkbox
' handlers write changes back into the rules, save, rebind and refresh. Query helpers change the
' grid's filter state and then call SavePreferences, and a timer refreshes the list.
Imports Act.Framework.ActivityAccessors
Imports Act.Framework.ActivityAvailUsers
Imports Act.UI
Imports Act.UI.Core
Imports DevExpress
Imports DevExpress.XtraCharts
Imports DevExpress.XtraPivotGrid
Imports Gallanex.Common.Classes
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.UI
Imports Gallanex.Common.Utilities
Imports Act.Framework
Imports Act.Shared.Collections
Imports Janus.Windows.GridEX
Imports Janus.Windows.Schedule.Design
Imports Gallanex.Common.Data
Imports Gallanex.Common.WebService
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Views.GextAppointment
Imports ActivityFilter = Act.Framework.ActivityList.Filter

Partial Public Class UsrViewTaskList
    Inherits System.Windows.Forms.UserControl

#Region "Vars"

#End Region

#Region "AvailUsers"

    ''' <summary>
    ''' Merges the saved user rules with the users returned by GetAvailUsers, matching on the name
    ''' in "Column2". Matched rows get their Key set to the ContactId, unmatched users are added,
    ''' and rows whose name no longer matches any user are dropped. For example, if the file holds A
    ''' and B and the host returns B and C, then B's key is refreshed, C is added and A is removed,
    ''' and the file is rewritten with B and C.
    ''' </summary>
    Private Sub LoadXMLFile_TaskAvailUsers(ByVal TableName As String)
        Try

            'Original is old schema
            oDSTasksAvailUsers.Tables("Rules").Rows.Clear()
            ' With no file the table stays empty here, so the merge below builds every row from
            ' the host's users.
            If IO.File.Exists(TableName) Then
                oDSTasksAvailUsers.ReadXml(TableName)
            End If

            ' One flag serves both passes; it is reset for each user and for each row before that
            ' item is searched.
            Dim bFound As Boolean = False

            '----------------------------------------------------------
            'Get the Users from ACT DB
            '----------------------------------------------------------
            For Each oAvail As AvailUser In HostFramework.Activities.GetAvailUsers()

                bFound = False

                'Try to match the XML file to the ACT DB
                For Each oDataRow As DataRow In oDSTasksAvailUsers.Tables(0).Rows
                    ' The name is the only link between a file row and a host user, so Key is
                    ' overwritten on every load and tracks the current ContactId for that name.
                    If oDataRow("Column2") = oAvail.Name Then
                        'Update key and save
                        oDataRow("Key") = oAvail.ContactId
                        oDataRow.AcceptChanges()
                        bFound = True
                        Exit For
                    End If
                Next

                If bFound = False Then
                    Dim oDataRow As DataRow = oDSTasksAvailUsers.Tables("Rules").NewRow
                    oDataRow("Column2") = oAvail.Name
                    ' A new user starts checked only when its name equals the current user's
                    ' display name, so on a first run only the logged-in user's row is enabled.
                    oDataRow("isEnabled") = (HostFramework.CurrentUser.DisplayName = oAvail.Name)
                    oDataRow("Key") = oAvail.ContactId
                    oDSTasksAvailUsers.Tables("Rules").Rows.Add(oDataRow)
                End If

            Next

            'Renove out of syc ACT + XML
            Dim AryToRemove As New ArrayList
            ' Stale rows are collected first and removed in a second loop, because removing from
            ' Rows while indexing through it would shift later rows down and skip some of them.
            For i As Integer = 0 To oDSTasksAvailUsers.Tables(0).Rows.Count - 1
                bFound = False
                Dim oDataRow As DataRow = oDSTasksAvailUsers.Tables(0).Rows(i)

                ' GetAvailUsers is called again for every saved row, so this pass asks the host
                ' once per row.
                For Each oAvail As AvailUser In HostFramework.Activities.GetAvailUsers()
                    If oDataRow("Column2") = oAvail.Name Then
                        bFound = True
                        Exit For
                    End If
                Next

                If bFound = False Then
                    AryToRemove.Add(oDSTasksAvailUsers.Tables(0).Rows(i))
                End If
            Next

            For i As Integer = 0 To AryToRemove.Count - 1
                oDSTasksAvailUsers.Tables(0).Rows.Remove(AryToRemove(i))
            Next
            oDSTasksAvailUsers.Tables(0).AcceptChanges()
            ' The write is skipped when no rows remain, so an empty merge leaves the existing file
            ' as it was.
            If oDSTasksAvailUsers.Tables("Rules").Rows.Count <> 0 Then
                oDSTasksAvailUsers.WriteXml(TableName, XmlWriteMode.WriteSchema)
            End If


            'Reload new schema
            oDSTasksAvailUsers.Tables("Rules").Rows.Clear()
            ' The table is reloaded from the file just written. If no file exists and no rows were
            ' built, this read throws and the Catch logs it, leaving the table empty.
            oDSTasksAvailUsers.ReadXml(TableName)

        Catch ex As Exception
            LogError.Write(ex, "LoadXMLFile_TaskAvailUsers")
        End Try

    End Sub

    ''' <summary>
    ''' A right-click outside the column header and the filter row enables Select All, Select None
    ''' and Refresh, and opens ContextMenuDates. Each item's Tag is set to "GridEXOptions" to record
    ''' which grid opened the shared menu.
    ''' </summary>
    Private Sub GridEXOptions_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEXOptions.MouseDown
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            Dim oGridArea As GridArea = GridEXOptions.HitTest(e.X, e.Y)
            If oGridArea = GridArea.ColumnHeader Then
            ElseIf oGridArea = GridArea.FilterRow Then
            Else


                Me.mnuSelectAll.Enabled = Janus.Windows.UI.InheritableBoolean.True
                Me.mnuSelectNone.Enabled = Janus.Windows.UI.InheritableBoolean.True
                Me.mnuSelectorRefresh.Enabled = Janus.Windows.UI.InheritableBoolean.True
                Me.mnuSelectAll.Tag = "GridEXOptions"
                Me.mnuSelectNone.Tag = "GridEXOptions"
                Me.mnuSelectorRefresh.Tag = "GridEXOptions"
                Me.ContextMenuDates.Show(Me)

            End If
        Else
            'Standard left mouse event
        End If

    End Sub

#End Region

#Region "TaskOptions"

    ''' <summary>
    ''' Reacts only to selector-column edits. It reads the current row's checked state, sets
    ''' isEnabled on every rule whose Key matches, saves the file, and then rebinds through
    ''' BindTaskOptions, which also pushes the new flags into PreferencesTLP.
    ''' </summary>
    Private Sub GridEXOptions_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEXOptions.CellValueChanged
        Try
            'only fire if it comes from a selector colum
            If e.Column.ActAsSelector = True Then

                Dim bEnabled As Boolean = False
                bEnabled = GridEXOptions.GetRow.IsChecked

                Dim sKey As String

                ' DataRow here is the wrapper object built by GridExBase, and its Key is compared
                ' with each rule's "Key" column.
                sKey = (GridEXOptions.GetRow.DataRow).Key

                'Get the right rule
                For Each sRule As DataRow In oDSTasksOptions.Tables("Rules").Rows
                    ' The loop does not exit on a match, so duplicate keys are all updated.
                    If sRule.Item("Key") = sKey Then
                        sRule.Item("isEnabled") = bEnabled
                    End If
                Next

                'Save the new file
                oDSTasksOptions.WriteXml(PreferencesTLP.xmlFileNameTaskOptions, System.Data.XmlWriteMode.WriteSchema)

                'Reload the file
                BindTaskOptions(PreferencesTLP.xmlFileNameTaskOptions)

                'Refresh the views
                If (System.Windows.Forms.Control.ModifierKeys <> System.Windows.Forms.Keys.Control) And (System.Windows.Forms.Control.ModifierKeys <> System.Windows.Forms.Keys.Shift) Then
                    ' The refresh is deferred only when exactly Ctrl or exactly Shift is held.
                    ' With Ctrl+Shift together, ModifierKeys equals neither value alone, so the
                    ' refresh runs at once.
                    RefreshTaskListPlus()
                Else
                    NeedToRefreshAfterSelectingMultiples = True
                End If

            End If

        Catch ex As Exception
            LogError.Write(ex, "GridEXOptions_CellValueChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the GridEXOptions handler, for the details grid. Both grids are bound to the
    ''' same AryTaskOptions list, so after the rebind a change made in either grid shows in both.
    ''' </summary>
    Private Sub GridEXOptionsDetails_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEXOptionsDetails.CellValueChanged
        Try

            'only fire if it comes from a selector colum
            If e.Column.ActAsSelector = True Then

                Dim bEnabled As Boolean = False
                bEnabled = GridEXOptionsDetails.GetRow.IsChecked

                Dim sKey As String
                sKey = (GridEXOptionsDetails.GetRow.DataRow).Key

                'Get the right rule
                For Each sRule As DataRow In oDSTasksOptions.Tables("Rules").Rows
                    If sRule.Item("Key") = sKey Then
                        sRule.Item("isEnabled") = bEnabled
                    End If
                Next

                'Save the new file
                oDSTasksOptions.WriteXml(PreferencesTLP.xmlFileNameTaskOptions, System.Data.XmlWriteMode.WriteSchema)

                'Reload the file
                BindTaskOptions(PreferencesTLP.xmlFileNameTaskOptions)

                'Refresh the views
                If (System.Windows.Forms.Control.ModifierKeys <> System.Windows.Forms.Keys.Control) And (System.Windows.Forms.Control.ModifierKeys <> System.Windows.Forms.Keys.Shift) Then
                    RefreshTaskListPlus()
                Else
                    NeedToRefreshAfterSelectingMultiples = True
                End If

            End If

        Catch ex As Exception
            LogError.Write(ex, "GridEXOptions_CellValueChanged")
        End Try
    End Sub

    'If Need to Refresh Rules, will Refreh TL@ after each rule Change

    Private Sub GridEXOptions_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEXOptions.LoadingRow, GridEXOptionsDetails.LoadingRow
        ' Only record rows are touched. Their checkbox is taken from the wrapper's Enabled value,
        ' so after each rebind the checks match the saved rules.
        If e.Row.RowType = RowType.Record Then
            e.Row.IsChecked = CType(e.Row.DataRow, GridExFunctions.myGridEXFormatCondition).Enabled
        End If
    End Sub

    ''' <summary>
    ''' Reloads the options file, then stores each rule in PreferencesTLP under its "Column2" text
    ''' with the upper-cased flag. An enabled "Show Private" rule, for instance, becomes
    ''' SetValue("Show Private", "TRUE"). The rows are wrapped, sorted and bound to both grids.
    ''' </summary>
    Friend Sub BindTaskOptions(ByVal TypesFilename As String)
        Try

            'Loads filename from the right path
            LoadXMLFile_TaskOptions(PreferencesTLP.xmlFileNameTaskOptions)

            ' A fresh list is built on every call, so both grids rebind to new wrappers rather
            ' than to stale ones.
            AryTaskOptions = New ArrayList

            For Each oDataRow As DataRow In oDSTasksOptions.Tables("Rules").Rows
                PreferencesTLP.SetValue(oDataRow.Item("Column2"), oDataRow.Item("isEnabled").ToString.ToUpper)
                AryTaskOptions.Add(GridExFunctions.GridExBase(GridEXOptions, oDataRow, 0, "KEY", Nothing))
            Next

            ' The sort spans the whole list by SortID, so the grid order follows SortID rather
            ' than the row order in the file.
            Arrays.SortObjectCol(AryTaskOptions, 0, AryTaskOptions.Count - 1, "SortID")
            GridEXOptions.SetDataBinding(AryTaskOptions, "")
            GridEXOptionsDetails.SetDataBinding(AryTaskOptions, "")

        Catch ex As Exception
            LogError.Write(ex, "BindTaskOptions")
        End Try
    End Sub

    ''' <summary>
    ''' Loads the task options. When the file is missing, six default rules are created with SortID
    ''' 1 to 6, each using its display text as its Key, and only "Show Private" is enabled. The
    ''' table is written back with its schema and then reread from disk.
    ''' </summary>
    Private Sub LoadXMLFile_TaskOptions(ByVal TableName As String)

        Try
            oDSTasksOptions.Tables("Rules").Rows.Clear()
            If IO.File.Exists(TableName) Then
                oDSTasksOptions.ReadXml(TableName)
            Else
                Dim oDataRow As DataRow

                oDataRow = oDSTasksOptions.Tables("Rules").NewRow
                oDataRow("Column2") = "Show Private"
                oDataRow("isEnabled") = True
                oDataRow("Key") = "Show Private"
                oDataRow("SortID") = 1
                oDSTasksOptions.Tables("Rules").Rows.Add(oDataRow)

                oDataRow = oDSTasksOptions.Tables("Rules").NewRow
                oDataRow("Column2") = "Only Show Timeless"
                oDataRow("isEnabled") = False
                oDataRow("Key") = "Only Show Timeless"
                oDataRow("SortID") = 2
                oDSTasksOptions.Tables("Rules").Rows.Add(oDataRow)

                oDataRow = oDSTasksOptions.Tables("Rules").NewRow
                oDataRow("Column2") = "Show Cleared Tasks"
                oDataRow("isEnabled") = False
                oDataRow("Key") = "Show Cleared Tasks"
                oDataRow("SortID") = 3
                oDSTasksOptions.Tables("Rules").Rows.Add(oDataRow)

                oDataRow = oDSTasksOptions.Tables("Rules").NewRow
                oDataRow("Column2") = "Show Invitations"
                oDataRow("isEnabled") = False
                oDataRow("Key") = "Show Invitations"
                oDataRow("SortID") = 4
                oDSTasksOptions.Tables("Rules").Rows.Add(oDataRow)

                oDataRow = oDSTasksOptions.Tables("Rules").NewRow
                oDataRow("Column2") = "Show Outlook Tasks"
                oDataRow("isEnabled") = False
                oDataRow("Key") = "Show Outlook Tasks"
                oDataRow("SortID") = 5
                oDSTasksOptions.Tables("Rules").Rows.Add(oDataRow)

                oDataRow = oDSTasksOptions.Tables("Rules").NewRow
                oDataRow("Column2") = "Use ACT's Internal Color Rules"
                oDataRow("isEnabled") = False
                oDataRow("Key") = "Use ACT's Internal Color Rules"
                oDataRow("SortID") = 6
                oDSTasksOptions.Tables("Rules").Rows.Add(oDataRow)

            End If

            If oDSTasksOptions.Tables("Rules").Rows.Count <> 0 Then
                oDSTasksOptions.WriteXml(TableName, System.Data.XmlWriteMode.WriteSchema)
            End If
            ' The table is cleared before rereading because ReadXml adds rows to those already
            ' present; without this, the rows would be loaded on top of the ones just written.
            oDSTasksOptions.Tables("Rules").Rows.Clear()

            oDSTasksOptions.ReadXml(TableName)

        Catch ex As Exception
            LogError.Write(ex, "LoadXMLFile_TaskOptions")
        End Try

    End Sub



#End Region

#Region "Filtering/Sorting"

    ''' <summary>
    ''' Selects every row by adding each index from 0 to RowCount - 1 to the selection.
    ''' </summary>
    Private Sub uiButtonTagAll_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles uiButtonTagAll.Click
        For i As Integer = 0 To Me.usrGridEXActivities.GridExActivities.RowCount - 1
            Me.usrGridEXActivities.GridExActivities.SelectedItems.Add(i)
        Next
    End Sub

    Private Sub uibtnUntagAll_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles uibtnUntagAll.Click
        Me.usrGridEXActivities.GridExActivities.SelectedItems.Clear()
    End Sub


    ''' <summary>
    ''' Keeps only the selected rows. It inverts the selection and then deletes the new selection.
    ''' For example, with rows 0 to 4 and rows 1 and 3 selected, the selection becomes 0, 2 and 4,
    ''' the current row becomes 0, and the delete leaves rows 1 and 3.
    ''' </summary>
    Private Sub uibuttonLookupSelected_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uibuttonLookupSelected.Click

        Try

            Dim selectedRows As Boolean() = New Boolean(Me.usrGridEXActivities.GridExActivities.RowCount - 1) {}

            ' Store selected rows in a Boolean array.
            For Each selectedRow As GridEXSelectedItem In Me.usrGridEXActivities.GridExActivities.SelectedItems
                selectedRows(selectedRow.Position) = True
            Next selectedRow

            ' Unselect previously selected rows.
            Me.usrGridEXActivities.GridExActivities.SelectedItems.Clear()

            ' Invert the selection.
            Me.usrGridEXActivities.GridExActivities.Row = -3
            ' -3 was set just before this loop as a marker meaning no current row has been chosen
            ' yet, so the first unselected row becomes the current row.
            For i As Integer = 0 To Me.usrGridEXActivities.GridExActivities.RowCount - 1
                If selectedRows(i) = False Then
                    If Me.usrGridEXActivities.GridExActivities.Row = -3 Then
                        Me.usrGridEXActivities.GridExActivities.Row = i
                    End If
                    Me.usrGridEXActivities.GridExActivities.SelectedItems.Add(i)
                End If
            Next

            ' The remove handler is called directly, so its delete and its error logging also
            ' apply here.
            uiBtnRemoveSelected_Click(sender, e)

        Catch ex As Exception
            LogError.Write(ex, "uibuttonLookupSelected_Click")
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the grid's selected rows. Any exception is logged and the grid is left as it stands.
    ''' </summary>
    Private Sub uiBtnRemoveSelected_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnRemoveSelected.Click

        Try
            Me.usrGridEXActivities.GridExActivities.Delete()
        Catch ex As Exception
            LogError.Write(ex, "uiBtnRemoveSelected_Click:GridEX_Files.Delete")
        End Try


    End Sub

    ''' <summary>
    ''' Uses the same inversion as the lookup handler but deletes nothing. If every row was
    ''' selected, the selection ends up empty and Row stays at -3.
    ''' </summary>
    Private Sub InvertSelection(ByVal grid As GridEX)
        Dim selectedRows As Boolean() = New Boolean(grid.RowCount - 1) {}

        ' Store selected rows in a Boolean array.
        For Each selectedRow As GridEXSelectedItem In grid.SelectedItems
            selectedRows(selectedRow.Position) = True
        Next selectedRow

        ' Unselect previously selected rows.
        grid.SelectedItems.Clear()

        ' Invert the selection.
        grid.Row = -3
        For i As Integer = 0 To grid.RowCount - 1
            If selectedRows(i) = False Then
                If grid.Row = -3 Then
                    grid.Row = i
                End If
                grid.SelectedItems.Add(i)
            End If
        Next
    End Sub


    ''' <summary>
    ''' Before the menu opens, the filter-row item's text is set to match the current FilterMode,
    ''' and Save and Clear are enabled only while the root table has a filter condition.
    ''' </summary>
    Private Sub mnuQuery_Popup(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuQuery.Popup
        If Me.usrGridEXActivities.GridExActivities.FilterMode = FilterMode.Automatic Then
            Me.mnuQueryFilterRow.Text = "Hide Filter Row"
        Else
            Me.mnuQueryFilterRow.Text = "Show Filter Row"
        End If

        'No filter, cant save
        If Me.usrGridEXActivities.GridExActivities.RootTable.FilterCondition Is Nothing Then
            'Cant save what has not been made
            Me.mnuQuerySave.Enabled = Janus.Windows.UI.InheritableBoolean.False
            Me.mnuQueryClear.Enabled = Janus.Windows.UI.InheritableBoolean.False
        Else
            Me.mnuQuerySave.Enabled = Janus.Windows.UI.InheritableBoolean.True
            Me.mnuQueryClear.Enabled = Janus.Windows.UI.InheritableBoolean.True
        End If
    End Sub


    ''' <summary>
    ''' Opens the filter manager for the grid and its filter panel, and saves preferences once the
    ''' dialog closes, whatever result it returned.
    ''' </summary>
    Private Sub QueryList()
        Dim frmFilterManage1 As New Gallanex.Common.GridEx.frmFilterManage(Me.usrGridEXActivities.uiPanelFilter, Me.usrGridEXActivities.GridExActivities)
        frmFilterManage1.ShowDialog()
        SavePreferences()
    End Sub

    ''' <summary>
    ''' Same dialog and save as QueryList.
    ''' </summary>
    Private Sub QueryManage()
        Dim frmFilterManage1 As New Gallanex.Common.GridEx.frmFilterManage(Me.usrGridEXActivities.uiPanelFilter, Me.usrGridEXActivities.GridExActivities)
        frmFilterManage1.ShowDialog()
        SavePreferences()
    End Sub

    ''' <summary>
    ''' Stores the current filter under the name the user types. The text of the condition becomes
    ''' the Description, a new GUID becomes the Key so saving under the same name twice still adds
    ''' two entries, and the condition is cloned so that later edits to the live filter leave the
    ''' stored copy unchanged.
    ''' </summary>
    Private Sub QuerySave()
        Try

            If Me.usrGridEXActivities.GridExActivities.RootTable.FilterCondition Is Nothing Then
            Else
                Dim frmDataEntryTextBox1 As New Gallanex.Common.Utilities.frmDataEntryTextBox

                'Show textbox
                frmDataEntryTextBox1.label1.Text = "Enter the query name"
                If frmDataEntryTextBox1.ShowDialog = Windows.Forms.DialogResult.OK Then
                    Dim myFilter As New Janus.Windows.GridEX.GridEXStoredFilter
                    myFilter.Description = Me.usrGridEXActivities.GridExActivities.RootTable.FilterCondition.FilterCondition.ToString
                    myFilter.Tag = frmDataEntryTextBox1.TextBox1.Text.ToString
                    myFilter.Key = Guid.NewGuid.ToString 'create a new key
                    myFilter.FilterCondition = Me.usrGridEXActivities.GridExActivities.RootTable.FilterCondition.FilterCondition.Clone
                    Me.usrGridEXActivities.GridExActivities.RootTable.StoredFilters.Add(myFilter)
                    SavePreferences()
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "mnuFilterSave_Click")
        End Try

    End Sub


    ''' <summary>
    ''' Removes the active filter and saves preferences.
    ''' </summary>
    Private Sub QueryClear()
        Me.usrGridEXActivities.GridExActivities.RootTable.FilterCondition = Nothing
        SavePreferences()
    End Sub

    ''' <summary>
    ''' Passes the inverse of the panel's current closed state, so each call flips the panel between
    ''' open and closed.
    ''' </summary>
    Private Sub QueryPanel()
        UpdateQueryPanelUI(Not Me.usrGridEXActivities.uiPanelFilter.Closed)
        SavePreferences()
    End Sub

    Private Sub FilterRow()
        UpdateFilterRowUI()
        SavePreferences()
    End Sub

    ''' <summary>
    ''' Sets the panel's closed state and sizes it to the editor's preferred size. Hidden columns
    ''' are given NoEdit and visible ones Default, and the editor is then reloaded so it picks up
    ''' the new column settings.
    ''' </summary>
    Friend Sub UpdateQueryPanelUI(ByVal Closed As Boolean)
        Try
            Me.usrGridEXActivities.uiPanelFilter.Closed = Closed
            Me.usrGridEXActivities.uiPanelFilter.ClientSize = Me.usrGridEXActivities.FilterEditor1.PreferredSize

            For Each oGridColumn As GridEXColumn In Me.usrGridEXActivities.GridExActivities.RootTable.Columns
                If oGridColumn.Visible = False Then
                    oGridColumn.FilterEditType = FilterEditType.NoEdit
                Else
                    oGridColumn.FilterEditType = FilterEditType.Default
                End If
            Next

            Me.usrGridEXActivities.FilterEditor1.Reload()
        Catch ex As Exception
            LogError.Write(ex, "UpdateFilterPanelUI")
        End Try

    End Sub

    ''' <summary>
    ''' Flips the filter row on or off. Turning it on also sets the pale yellow back color and the
    ''' hint text.
    ''' </summary>
    Private Sub UpdateFilterRowUI()
        If Me.usrGridEXActivities.GridExActivities.FilterMode = FilterMode.Automatic Then
            Me.usrGridEXActivities.GridExActivities.FilterMode = FilterMode.None
        Else
            Me.usrGridEXActivities.GridExActivities.FilterMode = FilterMode.Automatic
            Me.usrGridEXActivities.GridExActivities.FilterRowFormatStyle.BackColor = Color.FromArgb(255, 255, 192)
            Me.usrGridEXActivities.GridExActivities.BuiltInTexts(Janus.Windows.GridEX.GridEXBuiltInText.FilterRowInfoText) = "Enter lookup text on this line, then hit the 'Enter' key"
        End If
    End Sub

    ''' <summary>
    ''' In PANEL style, this flips the "FilterModeSwitch" preference string and closes the panel
    ''' when the flag goes from TRUE to FALSE, opening it otherwise. In any other style it flips the
    ''' filter row exactly as UpdateFilterRowUI does.
    ''' </summary>
    Private Sub UpdateFilterUI()
        Try
            If PreferencesTLP.GetValue("FilterModeStyle") = "PANEL" Then
                If PreferencesTLP.GetValue("FilterModeSwitch") = "TRUE" Then
                    PreferencesTLP.SetValue("FilterModeSwitch", "FALSE")
                    Me.UiPanelManager1.FindPanel(Me.usrGridEXActivities.uiPanelFilter.Name).Closed = True
                Else
                    PreferencesTLP.SetValue("FilterModeSwitch", "TRUE")
                    Me.UiPanelManager1.FindPanel(Me.usrGridEXActivities.uiPanelFilter.Name).Closed = False
                End If
            Else
                If Me.usrGridEXActivities.GridExActivities.FilterMode = FilterMode.Automatic Then
                    Me.usrGridEXActivities.GridExActivities.FilterMode = FilterMode.None
                Else
                    Me.usrGridEXActivities.GridExActivities.FilterMode = FilterMode.Automatic
                    Me.usrGridEXActivities.GridExActivities.FilterRowFormatStyle.BackColor = Color.FromArgb(255, 255, 192)
                    Me.usrGridEXActivities.GridExActivities.BuiltInTexts(Janus.Windows.GridEX.GridEXBuiltInText.FilterRowInfoText) = "Enter lookup text on this line, then hit the 'Enter' key"
                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "UsrTasksGridEx:UpdateFilterUI")
        End Try

    End Sub
#End Region

#Region "Timer"

    ''' <summary>
    ''' With a host present, each tick refreshes only while the current view name is
    ''' "Act.UI.ITaskView" and skips any other view. Without a host, every tick refreshes.
    ''' </summary>
    Private Sub TimerRefresh_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerRefresh.Tick
        If HostApplication IsNot Nothing Then
            Select Case HostApplication.CurrentViewName

                Case "Act.UI.ITaskView"
                    RefreshTaskListPlus()

            End Select
        Else
            RefreshTaskListPlus()
        End If

    End Sub



#End Region

#Region "Designer Code"
#End Region

End Class
