' Manages the side panels of the task list: a color-rules grid, an activity-priorities grid and
' two activity-types grids. Each grid is backed by a DataSet table named "Rules" that is saved as
' XML with its schema. On each bind, priorities and types are reconciled with the host framework's
' lists: rows are matched by name, their Key is refreshed, new entries are added and entries the
' host no longer reports are removed. The table is then rewritten and reloaded. Checking a row
' sets isEnabled, saves the file, and either refreshes the task list or defers the refresh while
' Ctrl or Shift is held. Enabled color rules become format conditions on the activities grid, and
' one condition for cleared activities is added after them.
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Toolkit.TaskList
Imports Gallanex.Common.GridEx

Imports Gallanex.Common.GridEx.GridExFunctions
Imports Gallanex.Common.GridEx.Sorting

Partial Public Class UsrViewTaskList
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Runs when a color-rules cell changes, but acts only on the selector (check box) column. It
    ''' copies the current row's checked state into every "Rules" row whose Key equals the bound
    ''' item's Key. It then saves the whole DataSet with its schema so the column types survive the
    ''' next load. Unlike BindPriorities and BindTypes, nothing is rebound here, so the activities
    ''' grid's format conditions keep their old state until the next BindColorsGridEx.
    ''' </summary>
    Private Sub GridEX_FilesColorRules_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEXColorRules.CellValueChanged
        Dim b_IsEnabled As Boolean
        Dim SearchKey As String
        Dim r1 As DataRow
        Try
            If e.Column.ActAsSelector = False Then Return
            b_IsEnabled = False

            Dim oRow As Janus.Windows.GridEX.GridEXRow = GridEXColorRules.GetRow()

            b_IsEnabled = oRow.IsChecked
            SearchKey = oRow.DataRow.Key
            For Each r1 In Me.oDSTasksColorsRules.Tables("Rules").Rows
                If r1("Key") = SearchKey Then
                    r1("isEnabled") = b_IsEnabled
                End If
            Next
            oDSTasksColorsRules.WriteXml(PreferencesTLP.xmlFileNameColorRules, System.Data.XmlWriteMode.WriteSchema)
            ' The comparisons group left to right: (ModifierKeys = Control) = False. The refresh
            ' therefore runs unless exactly Ctrl or exactly Shift is held; Ctrl+Shift together
            ' still refreshes. Deferring lets several rows be checked with one later refresh
            ' instead of one refresh per click.
            If Control.ModifierKeys = Keys.Control = False And Control.ModifierKeys = Keys.Shift = False Then
                'if there is no key (Ctrl or Shift) down, then go ahead and refresh, otherwise, set flag to do a refresh later
                RefreshTaskListPlus()
            Else
                NeedToRefreshAfterSelectingMultiples = True
            End If
        Catch exp As Exception
            LogError.Write(exp, "GridEX_FilesColorRules_CellValueChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Gives each record row the look of the rule it represents, so the list previews every color
    ''' rule. The row gets a new GridEXFormatStyle built from the condition's FormatStyle rather
    ''' than the condition's own style object.
    ''' </summary>
    Private Sub GridEX_FilesColorRules_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEXColorRules.FormattingRow
        Try
            ' Group headers and other non-record rows carry no myGridEXFormatCondition, so the
            ' cast below would fail on them.
            If e.Row.RowType <> Janus.Windows.GridEX.RowType.Record Then Return
            Dim oMyGridExFormatCondition As myGridEXFormatCondition = DirectCast(e.Row.DataRow(), myGridEXFormatCondition)
            e.Row.RowStyle = New GridEXFormatStyle(oMyGridExFormatCondition.FormatStyle)
        Catch exp As Exception
            LogError.Write(exp, "GridEXFilesColorRules_FormattingRow")
        End Try
    End Sub

    ''' <summary>
    ''' Sets each record row's check box from the bound condition's Enabled flag when the row is
    ''' loaded. This is the reverse of what CellValueChanged writes back.
    ''' </summary>
    Private Sub GridEX_FilesColorRules_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEXColorRules.LoadingRow
        Try
            If e.Row.RowType <> Janus.Windows.GridEX.RowType.Record Then Return
            Dim oMyGridExFormatCondition As myGridEXFormatCondition = DirectCast(e.Row.DataRow, myGridEXFormatCondition)
            e.Row.IsChecked = oMyGridExFormatCondition.Enabled
        Catch exp As Exception
            LogError.Write(exp, "GridEXFilesColorRules_LoadingRow")
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the color rules from XML and converts each "Rules" row into a format condition for
    ''' the activities grid. The conditions are sorted and bound to the rules grid, and the enabled
    ''' ones are attached to the activities grid. Only the conditions are given to the rules grid,
    ''' so its LoadingRow and FormattingRow handlers can cast every record row to
    ''' myGridEXFormatCondition.
    ''' </summary>
    Private Sub BindColorsGridEx(ByVal ColorFilename As String, ByVal lUpdateSchedule As Boolean)
        Dim r1 As DataRow
        Try
            oDSTasksColorsRules = Activities.LoadColorRulesFromXML(PreferencesTLP.xmlFileNameColorRules, "Impact - Task List Plus")

            Dim g As ArrayList = New ArrayList()
            For Each r1 In oDSTasksColorsRules.Tables("Rules").Rows
                g.Add(GridExBaseCon(Me.usrGridEXActivities.GridExActivities, r1, 0))
            Next
            ' The invariant culture keeps the order the same on every machine. StringSort places
            ' hyphens and apostrophes before alphanumeric characters instead of ignoring them.
            Dim col As System.Globalization.CompareInfo = System.Globalization.CultureInfo.InvariantCulture.CompareInfo
            Dim cp As ColumnKeySort = New ColumnKeySort(col, System.Globalization.CompareOptions.StringSort)
            g.Sort(cp)
            Me.GridEXColorRules.SetDataBinding(g, "")

            ' Clearing first keeps repeated calls from stacking duplicates. The enabled conditions
            ' are then added in sorted order.
            Me.usrGridEXActivities.GridExActivities.RootTable.FormatConditions.Clear()
            Dim myGridEXFormatCondition As myGridEXFormatCondition
            For Each myGridEXFormatCondition In g
                Try
                    ' The check is made per item, so a failure on one condition does not stop the
                    ' rest from being attached.
                    If myGridEXFormatCondition.Enabled = True Then
                        Me.usrGridEXActivities.GridExActivities.RootTable.FormatConditions.Add(myGridEXFormatCondition)
                    End If
                Catch ex1 As Exception
                    Dim xx As String = ex1.Message
                    ' An exception with exactly this message is dropped silently; any other
                    ' message is logged with the tag shown.
                    If xx = "Value does not fall within the expected range." Then
                    Else
                        LogError.Write(ex1, "GridExBindArray:oDSFilesColors")
                    End If
                End Try
            Next
        Catch exp As Exception
            LogError.Write(exp, "BindColors : " + ColorFilename)
        End Try

        ' This code sits outside the Try, so the cleared-activities condition is added even when
        ' loading the rules failed. When the rules load, it always ends up after the color rules
        ' in the collection.
        Dim IsClearedColumnEx As Janus.Windows.GridEX.GridEXColumn = Me.usrGridEXActivities.GridExActivities.RootTable.Columns("ACTIVITY IsCleared")
        ' The cleared color is read from the host's user preferences, not from the color-rules
        ' file, so it cannot be switched off in the rules grid.
        Dim ClearedColor As String = HostFramework.Preferences.UserPreferences.GetStringValue("Scheduling/ClearingActivities")
        Me.usrGridEXActivities.GridExActivities.RootTable.FormatConditions.Add(GridExBaseConCleared(Me.usrGridEXActivities.GridExActivities, ClearedColor, IsClearedColumnEx))

    End Sub

    ''' <summary>
    ''' Builds a comma-separated list of the Column2 values of enabled rules that have a non-empty
    ''' Column2. Each value is followed by a comma. For example, enabled rows "Priority" and
    ''' "Regarding" give "Priority,Regarding,". If nothing qualifies, the result is String.Empty.
    ''' </summary>
    Public Function GetDataMembersColorRule() As String
        Dim r1 As DataRow
        Dim s As String = String.Empty
        For Each r1 In Me.oDSTasksColorsRules.Tables("Rules").Rows
            If r1("isEnabled") = "TRUE" And r1("Column2") <> String.Empty Then
                s = s + r1("Column2") + ","
            End If
        Next
        Return s
    End Function

    ''' <summary>
    ''' Runs on mouse down despite the name. A right-click anywhere except the column header or
    ''' group-by box enables the three selector menu items. They are tagged "GridEXPriorities" so
    ''' the shared menu's handlers know which grid to act on, and then ContextMenuDates is shown.
    ''' </summary>
    Private Sub GridEXPriorities_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEXPriorities.MouseDown
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            Dim ga As GridArea = GridEXPriorities.HitTest(e.X, e.Y)

            If ga = GridArea.ColumnHeader Then Return
            If ga = GridArea.GroupByBox Then Return
            Me.mnuSelectAll.Enabled = Janus.Windows.UI.InheritableBoolean.True
            Me.mnuSelectNone.Enabled = Janus.Windows.UI.InheritableBoolean.True
            Me.mnuSelectorRefresh.Enabled = Janus.Windows.UI.InheritableBoolean.True
            Me.mnuSelectAll.Tag = "GridEXPriorities"
            Me.mnuSelectNone.Tag = "GridEXPriorities"
            Me.mnuSelectorRefresh.Tag = "GridEXPriorities"
            Me.ContextMenuDates.Show(Me)
        End If
    End Sub

    Private Sub GridEXPriorities_dblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEXPriorities.DoubleClick
    End Sub

    ''' <summary>
    ''' Same flow as the color-rules handler, except that the bound item's Key is matched against
    ''' Column2, the priority name. BindPriorities builds the items with "Column2" as that key
    ''' column.
    ''' </summary>
    Private Sub GridEXPriorities_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEXPriorities.CellValueChanged
        Dim b_IsEnabled As Boolean
        Dim SearchKey As String
        Dim r1 As DataRow
        Try
            If e.Column.ActAsSelector = False Then Return
            b_IsEnabled = False

            Dim oRow As Janus.Windows.GridEX.GridEXRow = GridEXPriorities.GetRow()

            b_IsEnabled = oRow.IsChecked
            SearchKey = oRow.DataRow.Key
            For Each r1 In Me.oDSTasksPriorities.Tables("Rules").Rows
                If r1("Column2") = SearchKey Then
                    r1("isEnabled") = b_IsEnabled
                End If
            Next
            oDSTasksPriorities.WriteXml(PreferencesTLP.xmlFileNameTaskPriorities, System.Data.XmlWriteMode.WriteSchema)
            ' Rebinding reruns LoadXMLFile_TaskPriorities, so the saved change is reconciled with
            ' the host's priorities and the grid shows the reloaded rows.
            BindPriorities(PreferencesTLP.xmlFileNameTaskPriorities)

            If Control.ModifierKeys = Keys.Control = False And Control.ModifierKeys = Keys.Shift = False Then
                'if there is no key (Ctrl or Shift) down, then go ahead and refresh, otherwise, set flag to do a refresh later
                RefreshTaskListPlus()
            Else
                NeedToRefreshAfterSelectingMultiples = True
            End If
        Catch exp As Exception
            LogError.Write(exp, "GridEXPriorities_CellValueChanged  ")
        End Try
    End Sub

    Private Sub GridEXPriorities_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEXPriorities.FormattingRow

    End Sub

    Private Sub GridEXPriorities_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEXPriorities.LoadingRow
        Try
            If e.Row.RowType <> Janus.Windows.GridEX.RowType.Record Then Return
            Dim oMyGridExFormatCondition As myGridEXFormatCondition = DirectCast(e.Row.DataRow, myGridEXFormatCondition)
            e.Row.IsChecked = oMyGridExFormatCondition.Enabled
        Catch exp As Exception
            LogError.Write(exp, "GridEXPriorities_LoadingRow")
        End Try
    End Sub

    ''' <summary>
    ''' Reconciles and loads the priorities table, wraps each row for GridEXPriorities with Column2
    ''' as its key, sorts the items by SortID and binds them. AryTaskPriorities is replaced on each
    ''' call rather than modified in place.
    ''' </summary>
    Friend Sub BindPriorities(ByVal PrioritiesFilename As String)
        Dim r1 As DataRow
        Try
            LoadXMLFile_TaskPriorities(PreferencesTLP.xmlFileNameTaskPriorities)

            AryTaskPriorities = New ArrayList()
            For Each r1 In oDSTasksPriorities.Tables("Rules").Rows
                AryTaskPriorities.Add(GridExBase(Me.GridEXPriorities, r1, 0, "Column2", Guid.Empty))
            Next
            Utilities.Arrays.SortObjectCol(AryTaskPriorities, 0, AryTaskPriorities.Count - 1, "SortID")
            Me.GridEXPriorities.SetDataBinding(AryTaskPriorities, "")
        Catch exp As Exception
            LogError.Write(exp, "BindPriorities : " + PrioritiesFilename)
        End Try

    End Sub

    ''' <summary>
    ''' The argument is a file path despite its name. The table is cleared and then filled from the
    ''' file if one exists, so rows never pile up across calls.
    ''' </summary>
    Private Sub LoadXMLFile_TaskPriorities(ByVal TableName As String)
        Dim r1 As DataRow
        Dim blnNameMatchInTypeDS As Boolean
        Dim i As Integer
        Try
            oDSTasksPriorities.Tables("Rules").Rows.Clear()
            If IO.File.Exists(TableName) Then oDSTasksPriorities.ReadXml(TableName)
            blnNameMatchInTypeDS = False

            Dim ActivityPriorityX As Act.Framework.Activities.ActivityPriority
            Dim ActivityPriorities As Act.Framework.Activities.ActivityPriority() = HostFramework.Activities.GetActivityPriorities(False)
            ' For each host priority, the first row with the same name gets its Key refreshed to
            ' the priority's Id. AcceptChanges marks that row unchanged. When no row has the name,
            ' a row is added with the name, Id and SortId, and its enabled state is taken from
            ' IsActive. SortID is set only on rows created here.
            For Each ActivityPriorityX In ActivityPriorities
                blnNameMatchInTypeDS = False
                For Each r1 In oDSTasksPriorities.Tables(0).Rows
                    If r1("Column2") = ActivityPriorityX.Name Then
                        r1("Key") = ActivityPriorityX.Id
                        r1.AcceptChanges()
                        blnNameMatchInTypeDS = True 'FOUND IT
                        Exit For
                    End If
                Next
                If blnNameMatchInTypeDS = False Then
                    Dim NewRow As System.Data.DataRow = oDSTasksPriorities.Tables("Rules").NewRow
                    NewRow("Column2") = ActivityPriorityX.Name
                    NewRow("isEnabled") = ActivityPriorityX.IsActive
                    NewRow("Key") = ActivityPriorityX.Id
                    NewRow("SortID") = ActivityPriorityX.SortId
                    oDSTasksPriorities.Tables("Rules").Rows.Add(NewRow)
                End If
            Next

            ' Removes rows whose name matches no host priority. The rows are collected first and
            ' removed afterwards, because removing while walking the table by index would shift
            ' the rows and skip the next one. For example, if rows "High", "Old" and "Low" exist
            ' and the host has only High and Low, then only "Old" is removed.
            Dim ListToDelete As New ArrayList
            For i = 0 To oDSTasksPriorities.Tables(0).Rows.Count - 1
                blnNameMatchInTypeDS = False
                Dim curRow As DataRow = oDSTasksPriorities.Tables(0).Rows(i)
                For Each ActivityPriorityX In ActivityPriorities
                    If curRow("Column2") = ActivityPriorityX.Name Then
                        blnNameMatchInTypeDS = True 'FOUND IT
                        Exit For
                    End If
                Next
                If blnNameMatchInTypeDS = False Then ListToDelete.Add(oDSTasksPriorities.Tables(0).Rows(i))
            Next
            For i = 0 To ListToDelete.Count - 1
                Dim RowX As DataRow = DirectCast(ListToDelete(i), DataRow)
                oDSTasksPriorities.Tables(0).Rows.Remove(RowX)
            Next
            oDSTasksPriorities.Tables(0).AcceptChanges()

            'ACT records are up to date, now save the ListTable to the file...
            If oDSTasksPriorities.Tables("Rules").Rows.Count <> 0 Then

                oDSTasksPriorities.WriteXml(TableName, System.Data.XmlWriteMode.WriteSchema)

            End If

            ' Reloading from the file leaves the in-memory table exactly as saved, including the
            ' schema that was written with it.
            oDSTasksPriorities.Tables("Rules").Rows.Clear()
            oDSTasksPriorities.ReadXml(TableName)
        Catch exp As Exception
            LogError.Write(exp, "LoadXMLFile_TaskPriorities : " + TableName)
        End Try
    End Sub

    Private Sub GridEXEvents_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
        End If
    End Sub

    Private Sub GridEXEvents_dblClick(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub GridEXEvents_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)
        Try
        Catch exp As Exception
            LogError.Write(exp, "GridEXTypes_CellValueChanged : ")
        End Try
    End Sub

    Private Sub GridEXEvents_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs)
    End Sub

    Private Sub GridEXEvents_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs)
        Try
            If e.Row.RowType <> Janus.Windows.GridEX.RowType.Record Then Return
            Dim oMyGridExFormatCondition As myGridEXFormatCondition = DirectCast(e.Row.DataRow, myGridEXFormatCondition)
            e.Row.IsChecked = oMyGridExFormatCondition.Enabled
        Catch exp As Exception
            LogError.Write(exp, "GridEXEvents_LoadingRow : ")
        End Try
    End Sub

    Private Sub BindEvents(ByVal TypesFilename As String)
        Try
        Catch exp As Exception
            LogError.Write(exp, "BindEvents : " + TypesFilename)
        End Try
    End Sub


    Private Sub LoadXMLFile_TaskEvents(ByVal TableName As String)
        Try
        Catch exp As Exception
            LogError.Write(exp, "LoadXMLFile_TaskEvents")
        End Try
    End Sub


    ''' <summary>
    ''' Runs on mouse down despite the name. It shows the same shared context menu as the priorities
    ''' grid, tagged "GridEX_Tasks" so the menu's handlers target the types grid.
    ''' </summary>
    Private Sub GridEXTypes_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEXTypes.MouseDown
        If e.Button = System.Windows.Forms.MouseButtons.Right Then

            Dim ga As GridArea = GridEXTypes.HitTest(e.X, e.Y)
            If ga = GridArea.ColumnHeader Then Return
            If ga = GridArea.GroupByBox Then Return
            Me.mnuSelectAll.Enabled = Janus.Windows.UI.InheritableBoolean.True
            Me.mnuSelectNone.Enabled = Janus.Windows.UI.InheritableBoolean.True
            Me.mnuSelectorRefresh.Enabled = Janus.Windows.UI.InheritableBoolean.True
            Me.mnuSelectAll.Tag = "GridEX_Tasks"
            Me.mnuSelectNone.Tag = "GridEX_Tasks"
            Me.mnuSelectorRefresh.Tag = "GridEX_Tasks"
            Me.ContextMenuDates.Show(Me)
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the priorities handler: the name in Column2 is matched against the bound item's
    ''' Key. The change is saved to the task-types file, and the types grids are rebound.
    ''' </summary>
    Private Sub GridEXTypes_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEXTypes.CellValueChanged
        Dim b_IsEnabled As Boolean
        Dim SearchKey As String
        Dim r1 As DataRow
        Try
            If e.Column.ActAsSelector = False Then Return
            b_IsEnabled = False

            Dim oRow As Janus.Windows.GridEX.GridEXRow = GridEXTypes.GetRow()

            b_IsEnabled = oRow.IsChecked
            SearchKey = oRow.DataRow.Key
            For Each r1 In Me.oDSTasksTypes.Tables("Rules").Rows
                If r1("Column2") = SearchKey Then
                    r1("isEnabled") = b_IsEnabled
                End If
            Next
            oDSTasksTypes.WriteXml(PreferencesTLP.xmlFileNameTaskTypes, System.Data.XmlWriteMode.WriteSchema)
            BindTypes(PreferencesTLP.xmlFileNameTaskTypes)

            If Control.ModifierKeys = Keys.Control = False And Control.ModifierKeys = Keys.Shift = False Then
                'if there is no key (Ctrl or Shift) down, then go ahead and refresh, otherwise, set flag to do a refresh later
                RefreshTaskListPlus()
            Else
                NeedToRefreshAfterSelectingMultiples = True
            End If
        Catch exp As Exception
            LogError.Write(exp, "GridEXTypes_CellValueChanged : ")
        End Try
    End Sub

    ''' <summary>
    ''' Same logic as GridEXTypes_CellValueChanged, but triggered from the details grid. Both grids
    ''' share oDSTasksTypes and the same file, so a check in either one is persisted in the same
    ''' place.
    ''' </summary>
    Private Sub GridEXTypesDetails_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEXTypesDetails.CellValueChanged
        Dim b_IsEnabled As Boolean
        Dim SearchKey As String
        Dim r1 As DataRow
        Try
            If e.Column.ActAsSelector = False Then Return
            b_IsEnabled = False

            Dim oRow As Janus.Windows.GridEX.GridEXRow = GridEXTypesDetails.GetRow()

            b_IsEnabled = oRow.IsChecked
            SearchKey = oRow.DataRow.Key
            For Each r1 In Me.oDSTasksTypes.Tables("Rules").Rows
                If r1("Column2") = SearchKey Then
                    r1("isEnabled") = b_IsEnabled
                End If
            Next
            oDSTasksTypes.WriteXml(PreferencesTLP.xmlFileNameTaskTypes, System.Data.XmlWriteMode.WriteSchema)
            BindTypes(PreferencesTLP.xmlFileNameTaskTypes)

            If Control.ModifierKeys = Keys.Control = False And Control.ModifierKeys = Keys.Shift = False Then
                'if there is no key (Ctrl or Shift) down, then go ahead and refresh, otherwise, set flag to do a refresh later
                RefreshTaskListPlus()
            Else
                NeedToRefreshAfterSelectingMultiples = True
            End If
        Catch exp As Exception
            LogError.Write(exp, "GridEXTypes_CellValueChanged : ")
        End Try
    End Sub



    ''' <summary>
    ''' One handler serves both types grids because they are bound to the same item list.
    ''' </summary>
    Private Sub GridEXTypes_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEXTypes.LoadingRow, GridEXTypesDetails.LoadingRow
        Try
            If e.Row.RowType <> Janus.Windows.GridEX.RowType.Record Then Return
            Dim oMyGridExFormatCondition As myGridEXFormatCondition = DirectCast(e.Row.DataRow, myGridEXFormatCondition)
            e.Row.IsChecked = oMyGridExFormatCondition.Enabled
        Catch exp As Exception
            LogError.Write(exp, "GridEXTypes_LoadingRow : ")
        End Try
    End Sub

    ''' <summary>
    ''' Both types grids receive the same AryTaskTypes list, so after each rebind they show the same
    ''' rows and check states.
    ''' </summary>
    Friend Sub BindTypes(ByVal TypesFilename As String)
        Dim r1 As DataRow
        Try
            LoadXMLFile_TaskTypes(PreferencesTLP.xmlFileNameTaskTypes)

            AryTaskTypes = New ArrayList()
            For Each r1 In oDSTasksTypes.Tables("Rules").Rows
                AryTaskTypes.Add(GridExBase(Me.GridEXTypes, r1, 0, "Column2", Guid.Empty))
            Next
            Utilities.Arrays.SortObjectCol(AryTaskTypes, 0, AryTaskTypes.Count - 1, "SortID")
            Me.GridEXTypes.SetDataBinding(AryTaskTypes, "")
            Me.GridEXTypesDetails.SetDataBinding(AryTaskTypes, "")

        Catch exp As Exception
            LogError.Write(exp, "BindTypes : " + TypesFilename)
        End Try

    End Sub

    ''' <summary>
    ''' Follows the same pattern as LoadXMLFile_TaskPriorities, with three differences. It has no
    ''' Try block, so errors reach the caller, where BindTypes logs them. Only active host types get
    ''' new rows, and no SortID is set on them. The reload happens only after a successful write.
    ''' </summary>
    Private Sub LoadXMLFile_TaskTypes(ByVal TableName As String)
        Dim blnNameMatchInTypeDS As Boolean
        oDSTasksTypes.Tables("Rules").Rows.Clear()
        If IO.File.Exists(TableName) Then oDSTasksTypes.ReadXml(TableName)
        blnNameMatchInTypeDS = False

        Dim ActivityTypeX As Act.Framework.Activities.ActivityType
        Dim ActivityTypes As Act.Framework.Activities.ActivityType() = HostFramework.Activities.GetActivityTypes(False)
        For Each ActivityTypeX In ActivityTypes
            blnNameMatchInTypeDS = False
            Dim X As DataRow
            For Each X In oDSTasksTypes.Tables(0).Rows
                If X("Column2") = ActivityTypeX.Name Then
                    X("Key") = ActivityTypeX.ActivityTypeId
                    X.AcceptChanges()
                    blnNameMatchInTypeDS = True 'FOUND IT
                    Exit For
                End If
            Next
            oDSTasksTypes.Tables(0).AcceptChanges()
            ' An inactive type that is already in the file keeps its row, because the delete pass
            ' below keeps any name the host reports, active or not.
            If blnNameMatchInTypeDS = False And ActivityTypeX.IsActive = True Then
                Dim NewRow As System.Data.DataRow = oDSTasksTypes.Tables("Rules").NewRow
                NewRow("Column2") = ActivityTypeX.Name
                NewRow("isEnabled") = ActivityTypeX.IsActive
                NewRow("Key") = ActivityTypeX.ActivityTypeId
                oDSTasksTypes.Tables("Rules").Rows.Add(NewRow)
            End If
        Next

        Dim ListToDelete As New ArrayList
        Dim i1 As Integer
        For i1 = 0 To oDSTasksTypes.Tables(0).Rows.Count - 1
            blnNameMatchInTypeDS = False
            Dim curRow As DataRow = oDSTasksTypes.Tables(0).Rows(i1)
            For Each ActivityTypeX In ActivityTypes
                If curRow("Column2") = ActivityTypeX.Name Then
                    blnNameMatchInTypeDS = True 'FOUND IT
                    Exit For
                End If
            Next
            If blnNameMatchInTypeDS = False Then ListToDelete.Add(oDSTasksTypes.Tables(0).Rows(i1))
        Next

        For i1 = 0 To ListToDelete.Count - 1
            Dim RowX As DataRow = DirectCast(ListToDelete(i1), DataRow)
            oDSTasksTypes.Tables(0).Rows.Remove(RowX)
        Next
        oDSTasksTypes.Tables(0).AcceptChanges()

        'ACT records are up to date, now save the ListTable to the file...
        If oDSTasksTypes.Tables("Rules").Rows.Count <> 0 Then
            oDSTasksTypes.WriteXml(TableName, System.Data.XmlWriteMode.WriteSchema)

            oDSTasksTypes.Tables("Rules").Rows.Clear()
            oDSTasksTypes.ReadXml(TableName)
        End If

    End Sub


    ''' <summary>
    ''' While SkipRefresh is set, showing the grid restores the saved date-range row. An empty
    ''' preference selects row 0, and otherwise the saved text is converted to the row index; for
    ''' example, "3" selects row 3.
    ''' </summary>
    Private Sub GridEXDateRange_VisibleChanged(sender As System.Object, e As System.EventArgs) Handles GridEXDateRange.VisibleChanged
        If SkipRefresh = True Then
            Dim sCurrentDateRange As String = PreferencesTLP.GetValue("CurrentDateRange")
            Me.GridEXDateRange.Row = IIf(sCurrentDateRange = String.Empty, 0, sCurrentDateRange)
        End If
        Return

    End Sub

    ''' <summary>
    ''' Casts the sender to the grid and checks whether it is visible; no action is taken either
    ''' way.
    ''' </summary>
    Private Sub GridEXDateRange_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles GridEXDateRange.Paint

        Dim f As Janus.Windows.GridEX.GridEX = CType(sender, Janus.Windows.GridEX.GridEX)
        If f.Visible = True Then
        End If
    End Sub

End Class
