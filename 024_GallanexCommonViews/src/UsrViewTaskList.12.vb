' Lets the user switch task color rules, priorities and types on or off from grids on the Extras
' tab, each grid backed by a DataSet that is saved to its own XML file with schema. A check in a
' grid's selector column updates isEnabled on the matching DataTable row and writes the file. The
' task list then refreshes at once, unless Ctrl or Shift alone is held; in that case
' NeedToRefreshAfterSelectingMultiples is set, and the shared KeyUp handler does one refresh when
' the key is released. A right-button press on a grid enables the three selector menu items, tags
' them, and shows ContextMenuDates. BindColorsGridEx loads, sorts and binds the color rules and
' rebuilds the activities grid's format conditions. BindPriorities first reconciles the priorities
' XML with the host framework's priority list through LoadXMLFile_TaskPriorities.
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities
Imports System.Globalization

Partial Public Class UsrViewTaskList
    Inherits System.Windows.Forms.UserControl

#Region " Task Colors Extras"
    '======================================================================================================================================================
    ''' Functions for colors extras. the forth tab called "Extras"
    '======================================================================================================================================================

#Region "GridEXFilesColorRules"

    ''' <summary>
    ''' Shared by eight grids, this handler finishes a refresh that was put off while Ctrl or Shift
    ''' was held during check changes. It calls RefreshTaskList, while the immediate path in the
    ''' CellValueChanged handlers calls RefreshTaskListPlus.
    ''' </summary>
    Private Sub GridEX_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEXColorRules.KeyUp, GridEXAvailUsers.KeyUp, GridEXPriorities.KeyUp, GridEXTypes.KeyUp, _
     GridEXOptionsDetails.KeyUp, GridEXOptions.KeyUp, GridEXTypesDetails.KeyUp, GridEX_FilesDataRules.KeyUp

        Try
            If NeedToRefreshAfterSelectingMultiples Then
                ' The flag is cleared before refreshing, so if RefreshTaskList throws, later key
                ' releases do not retry the refresh.
                NeedToRefreshAfterSelectingMultiples = False
                RefreshTaskList()
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_KeyUp")
        End Try

    End Sub


    ''' <summary>
    ''' Although named MouseUp, this handler is wired to MouseDown and acts only on the right
    ''' button.
    ''' </summary>
    Private Sub GridEX_FilesColorRules_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEXColorRules.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim ga As Janus.Windows.GridEX.GridArea = GridEXColorRules.HitTest(e.X, e.Y)


            ' A right press over the filter row or the group-by box returns without showing the
            ' menu.
            If ga = Janus.Windows.GridEX.GridArea.Filter Then Return
            If ga = Janus.Windows.GridEX.GridArea.GroupByBox Then Return

            mnuSelectAll.Enabled = Janus.Windows.UI.InheritableBoolean.True
            mnuSelectNone.Enabled = Janus.Windows.UI.InheritableBoolean.True
            mnuSelectorRefresh.Enabled = Janus.Windows.UI.InheritableBoolean.True

            ' All three items get the same tag, which records which grid the menu was opened from.
            mnuSelectAll.Tag = "GridEXColorRules"
            mnuSelectNone.Tag = "GridEXColorRules"
            mnuSelectorRefresh.Tag = "GridEXColorRules"

            ContextMenuDates.Show(Me)

        End If
    End Sub

    Private Sub GridEX_FilesColorRules_dblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEXColorRules.DoubleClick
        ' sender is typed Object, so its Row and FirstRow properties are resolved late-bound on
        ' the grid and passed to ShowColorRules.
        ShowColorRules(sender.Row, sender.FirstRow)
    End Sub

    Private Sub GridEX_FilesColorRules_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEXColorRules.CellValueChanged
        Try
            With _
                 e
                ' Only edits in the selector (check box) column are persisted; edits to other
                ' columns are ignored here.
                If .Column.ActAsSelector() Then
                    Dim lChecked As Boolean = False
                    lChecked = GridEXColorRules.GetRow.IsChecked
                    ' The bound item's Key is matched against the Rules table's Key column, and
                    ' every row with that key is updated, not just the first.
                    Dim sKey As String = GridEXColorRules.GetRow.DataRow.Key
                    Dim drR As DataRow
                    For Each drR In oDSTasksColorsRules.Tables("Rules").Rows
                        If drR("Key") = sKey Then
                            drR("isEnabled") = lChecked
                        End If
                    Next
                    ' The whole DataSet, schema included, is rewritten on each check change. The
                    ' colors grid is not rebound here, because the row's check box already shows
                    ' the new state.
                    oDSTasksColorsRules.WriteXml(PreferencesTLP.xmlFileNameColorRules, System.Data.XmlWriteMode.WriteSchema)
                    ' The comparisons are exact, so the refresh is put off only when Ctrl alone or
                    ' Shift alone is held. With Ctrl+Shift together, ModifierKeys equals neither
                    ' value, both Not terms are true, and the refresh runs at once.
                    If Not (Control.ModifierKeys = Keys.Control) And Not (Control.ModifierKeys = Keys.Shift) Then
                        RefreshTaskListPlus()
                    Else
                        NeedToRefreshAfterSelectingMultiples = True
                    End If
                End If
            End With
        Catch ex As Exception
            LogError.Write(ex, "GridEX_FilesColorRules_CellValueChanged")
        End Try
    End Sub

    Private Sub GridEX_FilesColorRules_FormattingRow(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEXColorRules.FormattingRow
        Try
            ' Only rows whose RowType is 0 get the rule's style; other row types keep the grid's
            ' default look.
            If e.Row.RowType = 0 Then
                Dim myR As GridExFunctions.myGridEXFormatCondition
                myR = e.Row.DataRow
                ' The row style is built from the condition's own FormatStyle, so each rule row
                ' previews the formatting it applies to tasks.
                e.Row.RowStyle = New Janus.Windows.GridEX.GridEXFormatStyle(CType(myR, Janus.Windows.GridEX.GridEXFormatCondition).FormatStyle)
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEXFilesColorRules_FormattingRow")
        End Try
    End Sub

    Private Sub GridEX_FilesColorRules_LoadingRow(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEXColorRules.LoadingRow
        Try
            If e.Row.RowType = 0 Then
                Dim myRA As GridExFunctions.myGridEXFormatCondition = e.Row.DataRow
                ' The initial check state comes from the condition's Enabled flag; the
                ' CellValueChanged handler only writes changes back to the DataSet.
                e.Row.IsChecked = CType(myRA, Janus.Windows.GridEX.GridEXFormatCondition).Enabled
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEXFilesColorRules_LoadingRow")
        End Try
    End Sub


    ''' <summary>
    ''' ColorFilename is used only in the error message; the rules are always loaded from
    ''' PreferencesTLP.xmlFileNameColorRules. The sorted list is bound to GridEXColorRules before
    ''' the activities grid's conditions are rebuilt from it.
    ''' </summary>
    Private Sub BindColorsGridEx(ByVal ColorFilename As String, ByVal lUpdateSchedule As Boolean)
        Try
            oDSTasksColorsRules = Gallanex.Common.Classes.Activities.LoadColorRulesFromXML(PreferencesTLP.xmlFileNameColorRules, "Impact - Task List Plus")
            Dim AryColors As New ArrayList
            For Each drR As DataRow In oDSTasksColorsRules.Tables("Rules").Rows
                ' Each rule row is turned into a format condition against the activities grid, so
                ' the same objects can be added to that grid's FormatConditions below.
                AryColors.Add(GridExFunctions.GridExBaseCon(Me.usrGridEXActivities.GridExActivities, drR, 0))
            Next
            Dim myCo As System.Globalization.CompareInfo = CultureInfo.InvariantCulture.CompareInfo
            ' The invariant culture's CompareInfo with StringSort is used, so the order of the
            ' rules does not change with the user's culture settings.
            Dim mycsks As Gallanex.Common.GridEx.Sorting.ColumnKeySort = New Gallanex.Common.GridEx.Sorting.ColumnKeySort(myCo, System.Globalization.CompareOptions.StringSort)
            AryColors.Sort(mycsks)
            GridEXColorRules.SetDataBinding(AryColors, "")
            ' Clearing first stops conditions from piling up on repeated calls and removes rules
            ' that have since been disabled.
            Me.usrGridEXActivities.GridExActivities.RootTable.FormatConditions.Clear()
            For Each myF As GridExFunctions.myGridEXFormatCondition In AryColors
                Try
                    ' Only enabled rules are applied to the activities grid. The colors grid still
                    ' lists every rule.
                    If CType(myF, Janus.Windows.GridEX.GridEXFormatCondition).Enabled = True Then Me.usrGridEXActivities.GridExActivities.RootTable.FormatConditions.Add(myF)
                Catch ex As Exception
                    Dim strMsg As String = ex.Message
                    ' An Add failure with exactly this message text is ignored without logging;
                    ' any other failure is logged. In both cases the loop goes on with the next
                    ' rule.
                    If strMsg = "Value does not fall within the expected range." Then
                    Else
                        LogError.Write(ex, "GridExBindArray:oDSFilesColors")
                    End If
                End Try
            Next
        Catch ex As Exception
            LogError.Write(ex, "BindColors : " & ColorFilename)
        End Try

        ' These lines sit outside the Try, so they run even when loading the rules failed, and any
        ' exception here reaches the caller. The cleared-activity condition is always added after
        ' the color rules.
        Dim jColumnIsCleared As Janus.Windows.GridEX.GridEXColumn = Me.usrGridEXActivities.GridExActivities.RootTable.Columns("ACTIVITY IsCleared")
        Dim ColorHexClearing As String = Me.HostFramework.Preferences.UserPreferences.GetStringValue("Scheduling/ClearingActivities")
        Me.usrGridEXActivities.GridExActivities.RootTable.FormatConditions.Add(GridExFunctions.GridExBaseConCleared(Me.usrGridEXActivities.GridExActivities, ColorHexClearing, jColumnIsCleared))
    End Sub
    ''' <summary>
    ''' Returns the Column2 values of enabled rules that have a non-empty Column2, each followed by
    ''' a comma. For example, enabled rules on columns A and B give "A,B,"; with no such rules the
    ''' result is an empty string.
    ''' </summary>
    Public Function GetDataMembersColorRule() As String
        Dim stsColumns As String = String.Empty
        Dim drR As DataRow
        For Each drR In oDSTasksColorsRules.Tables("Rules").Rows
            If drR("isEnabled") = "TRUE" And drR("Column2") <> String.Empty Then stsColumns = stsColumns + drR("Column2") + ","
        Next
        Return stsColumns
    End Function
#End Region

#End Region

#Region "GridEXTypes"
    ''' <summary>
    ''' This repeats the color-rules right-press logic for the priorities grid, with its own tag
    ''' value.
    ''' </summary>
    Private Sub GridEXPriorities_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEXPriorities.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim ga As Janus.Windows.GridEX.GridArea = GridEXPriorities.HitTest(e.X, e.Y)

            If ga = Janus.Windows.GridEX.GridArea.Filter Then Return
            If ga = Janus.Windows.GridEX.GridArea.GroupByBox Then Return

            mnuSelectAll.Enabled = Janus.Windows.UI.InheritableBoolean.True
            mnuSelectNone.Enabled = Janus.Windows.UI.InheritableBoolean.True
            mnuSelectorRefresh.Enabled = Janus.Windows.UI.InheritableBoolean.True

            mnuSelectAll.Tag = "GridEXPriorities"
            mnuSelectNone.Tag = "GridEXPriorities"
            mnuSelectorRefresh.Tag = "GridEXPriorities"

            ContextMenuDates.Show(Me)
        End If
    End Sub

    Private Sub GridEXPriorities_dblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEXPriorities.DoubleClick

    End Sub

    ''' <summary>
    ''' Unlike the color rules, the bound item's Key is compared with the Column2 column here.
    ''' </summary>
    Private Sub GridEXPriorities_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEXPriorities.CellValueChanged
        Try
            With _
                e
                If .Column.ActAsSelector() Then
                    Dim lChecked As Boolean = False
                    lChecked = GridEXPriorities.GetRow.IsChecked
                    Dim sKey As String = GridEXPriorities.GetRow.DataRow.Key
                    Dim drR As DataRow
                    For Each drR In oDSTasksPriorities.Tables("Rules").Rows
                        If drR("Column2") = sKey Then
                            drR("isEnabled") = lChecked
                        End If
                    Next
                    oDSTasksPriorities.WriteXml(PreferencesTLP.xmlFileNameTaskPriorities, System.Data.XmlWriteMode.WriteSchema)
                    ' Rebinding reloads the file and reconciles it with the framework again, so
                    ' the grid shows the saved state.
                    BindPriorities(PreferencesTLP.xmlFileNameTaskPriorities)

                    If Not (Control.ModifierKeys = Keys.Control) And Not (Control.ModifierKeys = Keys.Shift) Then
                        RefreshTaskListPlus()
                    Else
                        NeedToRefreshAfterSelectingMultiples = True
                    End If
                End If
            End With
        Catch ex As Exception
            LogError.Write(ex, "GridEXPriorities_CellValueChanged  ")
        End Try
    End Sub

    Private Sub GridEXPriorities_FormattingRow(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEXPriorities.FormattingRow

    End Sub

    Private Sub GridEXPriorities_LoadingRow(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEXPriorities.LoadingRow
        Try
            If e.Row.RowType = 0 Then
                Dim myRA As GridExFunctions.myGridEXFormatCondition = e.Row.DataRow
                e.Row.IsChecked = CType(myRA, Janus.Windows.GridEX.GridEXFormatCondition).Enabled
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEXPriorities_LoadingRow")
        End Try
    End Sub

    ''' <summary>
    ''' PrioritiesFilename is used only in the error message; the data always comes from
    ''' PreferencesTLP.xmlFileNameTaskPriorities. The items are sorted by SortID over the whole list
    ''' before binding.
    ''' </summary>
    Friend Sub BindPriorities(ByVal PrioritiesFilename As String)
        Try
            LoadXMLFile_TaskPriorities(PreferencesTLP.xmlFileNameTaskPriorities)
            AryTaskPriorities = New ArrayList
            For Each drR As DataRow In oDSTasksPriorities.Tables("Rules").Rows
                AryTaskPriorities.Add(GridExFunctions.GridExBase(Me.GridEXPriorities, drR, 0, "Column2", Nothing))
            Next
            Gallanex.Common.Utilities.Arrays.SortObjectCol(AryTaskPriorities, 0, AryTaskPriorities.Count - 1, "SortID")
            GridEXPriorities.SetDataBinding(AryTaskPriorities, "")
        Catch ex As Exception
            LogError.Write(ex, "BindPriorities : " & PrioritiesFilename)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' TableName is a file path. Rows are matched by name (Column2). Existing rows keep their
    ''' isEnabled and SortID and only get a fresh Key, so the user's choices survive. Framework
    ''' priorities not in the file are added, and file rows with no matching priority are removed.
    ''' </summary>
    Private Sub LoadXMLFile_TaskPriorities(ByVal TableName As String)
        Try
            oDSTasksPriorities.Tables("Rules").Rows.Clear()
            ' If the file does not exist, the table stays empty, so every priority is added with
            ' IsActive as its initial enabled state.
            If System.IO.File.Exists(TableName) Then oDSTasksPriorities.ReadXml(TableName)
            Dim foundInXml As Boolean = False
            Dim priorities As Act.Framework.Activities.ActivityPriority() = HostFramework.Activities.GetActivityPriorities(False)

            For Each priority As Act.Framework.Activities.ActivityPriority In priorities
                foundInXml = False
                ' Tables(0) is used here and below, while other lines use Tables("Rules"); the
                ' reconciliation relies on Rules being the first table.
                For Each dr As System.Data.DataRow In oDSTasksPriorities.Tables(0).Rows

                    If dr("Column2") = priority.Name Then
                        dr("Key") = priority.Id
                        dr.AcceptChanges()

                        foundInXml = True

                        ' Only the first row with a matching name gets the new Key; any later row
                        ' with the same name keeps its old one.
                        Exit For
                    End If
                Next

                If Not foundInXml Then
                    Dim nr As System.Data.DataRow = Me.oDSTasksPriorities.Tables("Rules").NewRow
                    nr("Column2") = priority.Name
                    nr("isEnabled") = priority.IsActive
                    nr("Key") = priority.Id
                    nr("SortID") = priority.SortId

                    Me.oDSTasksPriorities.Tables("Rules").Rows.Add(nr)
                End If
            Next

            'Delete from xml the items that deleted from Activity Facade
            Dim arrUnknownPriorities As New ArrayList
            ' Unknown rows are gathered first and removed afterwards, because removing them inside
            ' this indexed loop would shift the indexes and skip rows.
            For i As Integer = 0 To Me.oDSTasksPriorities.Tables(0).Rows.Count - 1
                foundInXml = False
                Dim r As DataRow = Me.oDSTasksPriorities.Tables(0).Rows(i)
                For Each priority As Act.Framework.Activities.ActivityPriority In priorities
                    If r("Column2") = priority.Name Then
                        foundInXml = True
                        Exit For
                    End If
                Next

                If Not foundInXml Then
                    arrUnknownPriorities.Add(Me.oDSTasksPriorities.Tables(0).Rows(i))
                End If
            Next

            For i As Integer = 0 To arrUnknownPriorities.Count - 1
                Me.oDSTasksPriorities.Tables(0).Rows.Remove(CType(arrUnknownPriorities(i), DataRow))
            Next

            Me.oDSTasksPriorities.Tables(0).AcceptChanges()

            ' The file is written only when rows remain, so an empty result never overwrites it.
            If Me.oDSTasksPriorities.Tables("Rules").Rows.Count <> 0 Then
                oDSTasksPriorities.WriteXml(TableName, System.Data.XmlWriteMode.WriteSchema)
            End If
            oDSTasksPriorities.Tables("Rules").Rows.Clear()
            ' Re-reading makes the in-memory table match the file just written. If the file still
            ' does not exist at this point, ReadXml throws and the error is logged.
            oDSTasksPriorities.ReadXml(TableName)

        Catch ex As Exception
            LogError.Write(ex, "LoadXMLFile_TaskPriorities : " & TableName)
        End Try
    End Sub

#Region "GridEXEvents"
    ''' <summary>
    ''' None of the GridEXEvents handlers has a Handles clause, so they run only if attached with
    ''' AddHandler.
    ''' </summary>
    Private Sub GridEXEvents_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Right Then
        End If
    End Sub

    Private Sub GridEXEvents_dblClick(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub GridEXEvents_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)

        Try
        Catch ex As Exception
            LogError.Write(ex, "GridEXTypes_CellValueChanged : ")
        End Try
    End Sub

    Private Sub GridEXEvents_FormattingRow(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs)

    End Sub

    Private Sub GridEXEvents_LoadingRow(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs)
        Try
            ' Like the other LoadingRow handlers, this one sets the check box from the bound
            ' condition's Enabled flag on rows whose RowType is 0.
            If e.Row.RowType = 0 Then
                Dim myRA As GridExFunctions.myGridEXFormatCondition = e.Row.DataRow
                e.Row.IsChecked = CType(myRA, Janus.Windows.GridEX.GridEXFormatCondition).Enabled
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEXEvents_LoadingRow : ")
        End Try
    End Sub

    Private Sub BindEvents(ByVal TypesFilename As String)
        Try
        Catch ex As Exception
            LogError.Write(ex, "BindEvents : " & TypesFilename)
        End Try
    End Sub

    Private Sub LoadXMLFile_TaskEvents(ByVal TableName As String)
        Try
        Catch ex As Exception
            LogError.Write(ex, "LoadXMLFile_TaskEvents")
        End Try
    End Sub
#End Region

#Region "TypesExtras"

#Region "GridEXTypes"
    ''' <summary>
    ''' The same right-press menu logic is used for the types grid, but the tag value is
    ''' "GridEX_Tasks".
    ''' </summary>
    Private Sub GridEXTypes_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEXTypes.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim g As Janus.Windows.GridEX.GridEX = GridEXTypes
            Dim ga As Janus.Windows.GridEX.GridArea = g.HitTest(e.X, e.Y)


            If ga = Janus.Windows.GridEX.GridArea.Filter Then Return
            If ga = Janus.Windows.GridEX.GridArea.GroupByBox Then Return

            mnuSelectAll.Enabled = Janus.Windows.UI.InheritableBoolean.True
            mnuSelectNone.Enabled = Janus.Windows.UI.InheritableBoolean.True
            mnuSelectorRefresh.Enabled = Janus.Windows.UI.InheritableBoolean.True

            mnuSelectAll.Tag = "GridEX_Tasks"
            mnuSelectNone.Tag = "GridEX_Tasks"
            mnuSelectorRefresh.Tag = "GridEX_Tasks"

            ContextMenuDates.Show(Me)
        End If
    End Sub


#End Region

    Private Sub GridEXTypes_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEXTypes.CellValueChanged
        Try
            With _
                e
                If .Column.ActAsSelector() Then
                    Dim lChecked As Boolean = False
                    lChecked = GridEXTypes.GetRow.IsChecked
                    Dim sKey As String = GridEXTypes.GetRow.DataRow.Key
                    Dim drR As DataRow
                    ' Type rows are matched on Column2, as for priorities; after saving, BindTypes
                    ' rebinds the grid from the file.
                    For Each drR In oDSTasksTypes.Tables("Rules").Rows
                        If drR("Column2") = sKey Then
                            drR("isEnabled") = lChecked
                        End If
                    Next
                    oDSTasksTypes.WriteXml(PreferencesTLP.xmlFileNameTaskTypes, System.Data.XmlWriteMode.WriteSchema)
                    BindTypes(PreferencesTLP.xmlFileNameTaskTypes)

                    If Not (Control.ModifierKeys = Keys.Control) And Not (Control.ModifierKeys = Keys.Shift) Then
                        RefreshTaskListPlus()
                    Else
                        NeedToRefreshAfterSelectingMultiples = True
                    End If
                End If
            End With
        Catch ex As Exception
            LogError.Write(ex, "GridEXTypes_CellValueChanged : ")
        End Try
    End Sub

    ''' <summary>
    ''' GridEXTypesDetails edits the same oDSTasksTypes table and types file as GridEXTypes, so both
    ''' grids change one set of type rules. Its errors are logged under the GridEXTypes label.
    ''' </summary>
    Private Sub GridEXTypesDetails_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEXTypesDetails.CellValueChanged
        Try
            With _
                e
                If .Column.ActAsSelector() Then
                    Dim lChecked As Boolean = False
                    lChecked = GridEXTypesDetails.GetRow.IsChecked
                    Dim sKey As String = GridEXTypesDetails.GetRow.DataRow.Key
                    Dim drR As DataRow
                    For Each drR In oDSTasksTypes.Tables("Rules").Rows
                        If drR("Column2") = sKey Then
                            drR("isEnabled") = lChecked
                        End If
                    Next
                    oDSTasksTypes.WriteXml(PreferencesTLP.xmlFileNameTaskTypes, System.Data.XmlWriteMode.WriteSchema)
                    BindTypes(PreferencesTLP.xmlFileNameTaskTypes)

                    If Not (Control.ModifierKeys = Keys.Control) And Not (Control.ModifierKeys = Keys.Shift) Then
                        RefreshTaskListPlus()
                    Else
                        NeedToRefreshAfterSelectingMultiples = True
                    End If
                End If
            End With
        Catch ex As Exception
            LogError.Write(ex, "GridEXTypes_CellValueChanged : ")
        End Try
    End Sub

    ''' <summary>
    ''' One LoadingRow handler serves both type grids, setting each row's check box from its
    ''' condition's Enabled flag.
    ''' </summary>
    Private Sub GridEXTypes_LoadingRow(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEXTypes.LoadingRow, GridEXTypesDetails.LoadingRow
        Try
            If e.Row.RowType = 0 Then
                Dim myRA As GridExFunctions.myGridEXFormatCondition = e.Row.DataRow
                e.Row.IsChecked = CType(myRA, Janus.Windows.GridEX.GridEXFormatCondition).Enabled
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEXTypes_LoadingRow : ")
        End Try
    End Sub

#End Region

End Class
