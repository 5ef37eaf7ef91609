' Drives three selector grids on the task list control: a single-choice list of date ranges, a
' check list of available users, and two check lists of task options. Each right-click opens one
' shared context menu, with its items tagged with the name of the grid that opened it. Check-box
' changes are saved to the matching preferences XML file and the grid is rebound. The task list is
' then refreshed unless Control or Shift alone is held, in which case
' NeedToRefreshAfterSelectingMultiples is set instead. The SkipRefresh flag and the detaching of
' the SelectionChanged handler keep binding from firing refreshes.
Imports Microsoft.Win32.TaskScheduler
Imports System.IO
Imports Act.Framework
Imports Act.Shared
Imports Act.Framework.ActivityAccessors
Imports Act.Framework.ActivityAvailUsers
Imports Act.Framework.ActivityCategories
Imports Act.Framework.ActivityTypes
Imports Act.Framework.ActivityOutcomes
Imports Act.Framework.ActivityStatuses
Imports Gallanex.Common.Classes
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities
Imports Janus.Windows.UI.Dock
Imports Janus.Windows.GridEX
Imports Janus.Windows.CalendarCombo
Imports Janus.Windows.GridEX.EditControls

Partial Public Class UsrViewTaskList
    Inherits System.Windows.Forms.UserControl

#Region " Locals "
#End Region

#Region "Designer Propertys"
#End Region

#Region " GridEXDateRange "
    ''' <summary>
    ''' Although named MouseUp, this runs on the MouseDown event. Presses on the group-by box or the
    ''' column headers are ignored, so the menu only opens over the rows.
    ''' </summary>
    Private Sub GridEXDateRange_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEXDateRange.MouseDown
        If e.Button = MouseButtons.Right Then
            Dim ga As GridArea = GridEXDateRange.HitTest(e.X, e.Y)
            If ga = GridArea.GroupByBox Then Exit Sub
            If ga = GridArea.TableHeaders Then Exit Sub
            ' Select All and Select None are disabled here because only one date range is in use
            ' at a time; refresh stays available.
            mnuSelectAll.Enabled = Janus.Windows.UI.InheritableBoolean.False
            mnuSelectNone.Enabled = Janus.Windows.UI.InheritableBoolean.False
            mnuSelectorRefresh.Enabled = Janus.Windows.UI.InheritableBoolean.True
            ' The Tag tells the shared menu items which grid they act on.
            mnuSelectAll.Tag = "GridEXDateRange"
            mnuSelectNone.Tag = "GridEXDateRange"
            mnuSelectorRefresh.Tag = "GridEXDateRange"
            ContextMenuDates.Show(Me)
        End If
    End Sub
    ''' <summary>
    ''' Only the "Custom..." row opens the date dialog. The other rows take effect through
    ''' SelectionChanged. Date.Parse throws if either stored bound is missing or unparsable, and
    ''' that exception lands in the catch below, so no dialog is shown.
    ''' </summary>
    Private Sub GridEXDateRange_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEXDateRange.Click
        Try
            If GridEXDateRange.SelectedItems(0).GetRow.DataRow.key = "Custom..." Then
                ' The dialog is seeded with the last saved custom start and end dates.
                Using frmDte As New Gallanex.Common.Utilities.frmDateRange(Date.Parse(PreferencesTLP.GetValue("CurrentDateRangeStart")), Date.Parse(PreferencesTLP.GetValue("CurrentDateRangeEnd")))
                    If frmDte.ShowDialog = Windows.Forms.DialogResult.OK Then
                        ' The chosen dates are read from members of the frmDateRange type, not
                        ' from the frmDte instance. They are saved as short date strings, which
                        ' the Date.Parse calls above read back the next time.
                        PreferencesTLP.SetValue("CurrentDateRangeStart", Gallanex.Common.Utilities.frmDateRange.Calendar1SelectedDate.ToShortDateString)
                        PreferencesTLP.SetValue("CurrentDateRangeEnd", Gallanex.Common.Utilities.frmDateRange.Calendar2SelectedDate.ToShortDateString)
                        RefreshTaskListPlus()
                    End If
                End Using
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEXDateRange_Click")
        End Try
    End Sub
    ''' <summary>
    ''' This is not wired with Handles. BindDateRange attaches it with AddHandler, and detaches it
    ''' while rebinding. A custom range is refreshed from the Click handler once its dialog closes,
    ''' not here.
    ''' </summary>
    Private Sub GridEXDateRange_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim NotCustom As Boolean = False
            ' With no selected row, SelectedItems(0) throws. The exception is swallowed, NotCustom
            ' stays False, and no refresh happens.
            Try
                If Not GridEXDateRange.SelectedItems(0).GetRow.DataRow.key = "Custom..." Then NotCustom = True
            Catch ex As Exception
            End Try
            ' sender.row is late bound: it reads the grid's current row position. That position is
            ' what BindDateRange restores at startup.
            If Not SkipRefresh Then PreferencesTLP.SetValue("CurrentDateRange", sender.row)
            ' Example: choosing "Today" stores its row position and refreshes at once. Choosing
            ' "Custom..." stores the position but leaves refreshing to the dialog.
            If NotCustom And Not SkipRefresh Then
                PreferencesTLP.SetValue("CurrentDateRange", sender.row)
                RefreshTaskListPlus()
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEXDateRange_SelectionChanged")
        End Try
    End Sub
    Private Sub GridEXDateRange_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEXDateRange.CellValueChanged
    End Sub
    Private Sub GridEXDateRanges_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEXDateRange.FormattingRow
    End Sub
    ''' <summary>
    ''' Each row's check box mirrors Enabled on its bound item. The item is cast through
    ''' myGridEXFormatCondition to GridEXFormatCondition, so another item type throws and the error
    ''' is logged.
    ''' </summary>
    Private Sub GridEXDateRange_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEXDateRange.LoadingRow
        Try
            If e.Row.RowType = RowType.Record Then
                e.Row.IsChecked = CType(CType(e.Row.DataRow, GridExFunctions.myGridEXFormatCondition), GridEXFormatCondition).Enabled
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEXDateRange_LoadingRow : ")
        End Try
    End Sub

    ''' <summary>
    ''' TypesFilename is used only in the error log text. The list is always rebuilt from the fixed
    ''' defaults, wrapped for the grid with "KEY" as its key field, and sorted by SortID.
    ''' </summary>
    Private Sub BindDateRange(ByVal TypesFilename As String, ByVal SetHandlerOnStarttp As Boolean)
        Try
            LoadXMLFile_DateRange(PreferencesTLP.xmlFileNameTaskDates)
            AryTaskDates = New ArrayList
            Dim row As DataRow
            For Each row In oDSTasksDates.Tables("Rules").Rows
                ' GridExBase turns each data row into the bound item that the LoadingRow and
                ' selection handlers read back.
                AryTaskDates.Add(GridExFunctions.GridExBase(GridEXDateRange, row, 0, "KEY"))
            Next
            ' The sort covers indexes 0 to Count - 1, so every item is ordered by its SortID, 1 to
            ' 19.
            Arrays.SortObjectCol(AryTaskDates, 0, AryTaskDates.Count - 1, "SortID")
            ' SkipRefresh stays True after this call unless SetHandlerOnStarttp resets it below.
            ' While it is True, selection changes neither save the position nor refresh.
            SkipRefresh = True
            ' Detaching the handler during SetDataBinding keeps binding's own selection change
            ' from reaching the handler.
            RemoveHandler GridEXDateRange.SelectionChanged, AddressOf GridEXDateRange_SelectionChanged
            GridEXDateRange.SetDataBinding(AryTaskDates, "")
            AddHandler GridEXDateRange.SelectionChanged, AddressOf GridEXDateRange_SelectionChanged
            ' Only the startup path restores the saved row. Setting Row below fires
            ' SelectionChanged with SkipRefresh False, which saves the position and refreshes the
            ' list.
            If SetHandlerOnStarttp Then
                SkipRefresh = False
                BindSelectors = False
                Dim CurrentRow As String = PreferencesTLP.GetValue("CurrentDateRange")
                'Always start on todays date.
                If EntityViewMode = GallanexEnumorators.EntityViewMode.tlpTaskList Then
                    ' In task list mode this preference overrides the saved row. Row 1 is the
                    ' second item after sorting, "Today" with SortID 2; row 0 is "All Dates".
                    If PreferencesTLP.GetValue("Calendar.AlwaysStartupOnTodaysDate") = "TRUE" Then
                        CurrentRow = "1"
                    End If
                End If
                ' An empty saved value falls back to row 0, "All Dates". The string from IIf
                ' converts to the integer row at run time, so a non-numeric value throws and is
                ' logged.
                If GridEXDateRange.RowCount <> 0 Then GridEXDateRange.Row = IIf(CurrentRow = String.Empty, 0, CurrentRow)
                ' Removing before adding leaves exactly one subscription, whether or not the
                ' handler was already attached.
                RemoveHandler GridEXDateRange.SelectionChanged, AddressOf GridEXDateRange_SelectionChanged
                AddHandler GridEXDateRange.SelectionChanged, AddressOf GridEXDateRange_SelectionChanged
            End If

        Catch ex As Exception
            LogError.Write(ex, "BindDateRange : " & TypesFilename)
        End Try
    End Sub

    ''' <summary>
    ''' TableName appears only in the log message. No file is read; the table is always refilled
    ''' from the defaults.
    ''' </summary>
    Private Sub LoadXMLFile_DateRange(ByVal TableName As String)
        Try
            Call LoadXMLFile_DateRangeDefaults()
        Catch ex As Exception
            LogError.Write(ex, "LoadXMLFile_DateRange : " & TableName)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the Rules table, then adds 19 fixed rows. Column2 is the shown text, Key is the same
    ''' text, and SortID sets the order. Only "All Dates" starts with isEnabled True.
    ''' </summary>
    Private Sub LoadXMLFile_DateRangeDefaults()
        Try
            oDSTasksDates.Tables("Rules").Rows.Clear()

            Dim row As DataRow
            row = oDSTasksDates.Tables("Rules").NewRow
            row("Column2") = "All Dates"
            row("isEnabled") = True
            row("Key") = "All Dates"
            row("SortID") = 1
            oDSTasksDates.Tables("Rules").Rows.Add(row)

            row = oDSTasksDates.Tables("Rules").NewRow
            row("Column2") = "Today"
            row("isEnabled") = False
            row("Key") = "Today"
            row("SortID") = 2
            oDSTasksDates.Tables("Rules").Rows.Add(row)

            row = oDSTasksDates.Tables("Rules").NewRow
            row("Column2") = "Tomorrow"
            row("isEnabled") = False
            row("Key") = "Tomorrow"
            row("SortID") = 3
            oDSTasksDates.Tables("Rules").Rows.Add(row)

            row = oDSTasksDates.Tables("Rules").NewRow
            row("Column2") = "Yesterday"
            row("isEnabled") = False
            row("Key") = "Yesterday"
            row("SortID") = 4
            oDSTasksDates.Tables("Rules").Rows.Add(row)

            row = oDSTasksDates.Tables("Rules").NewRow
            row("Column2") = "Past"
            row("isEnabled") = False
            row("Key") = "Past"
            row("SortID") = 5
            oDSTasksDates.Tables("Rules").Rows.Add(row)

            row = oDSTasksDates.Tables("Rules").NewRow
            row("Column2") = "Future"
            row("isEnabled") = False
            row("Key") = "Future"
            row("SortID") = 6
            oDSTasksDates.Tables("Rules").Rows.Add(row)

            row = oDSTasksDates.Tables("Rules").NewRow
            row("Column2") = "Today and Future"
            row("isEnabled") = False
            row("Key") = "Today and Future"
            row("SortID") = 7
            oDSTasksDates.Tables("Rules").Rows.Add(row)

            row = oDSTasksDates.Tables("Rules").NewRow
            row("Column2") = "Today and Next 7 days"
            row("isEnabled") = False
            row("Key") = "Today and Next 7 days"
            row("SortID") = 8
            oDSTasksDates.Tables("Rules").Rows.Add(row)

            row = oDSTasksDates.Tables("Rules").NewRow
            row("Column2") = "Today and Next 30 days"
            row("isEnabled") = False
            row("Key") = "Today and Next 30 days"
            row("SortID") = 9
            oDSTasksDates.Tables("Rules").Rows.Add(row)

            row = oDSTasksDates.Tables("Rules").NewRow
            row("Column2") = "Today and Last 7 days"
            row("isEnabled") = False
            row("Key") = "Today and Last 7 days"
            row("SortID") = 10
            oDSTasksDates.Tables("Rules").Rows.Add(row)

            row = oDSTasksDates.Tables("Rules").NewRow
            row("Column2") = "Today and Last 30 days"
            row("isEnabled") = False
            row("Key") = "Today and Last 30 days"
            row("SortID") = 11
            oDSTasksDates.Tables("Rules").Rows.Add(row)

            row = oDSTasksDates.Tables("Rules").NewRow
            row("Column2") = "Today and Past"
            row("isEnabled") = False
            row("Key") = "Today and Past"
            row("SortID") = 12
            oDSTasksDates.Tables("Rules").Rows.Add(row)

            row = oDSTasksDates.Tables("Rules").NewRow
            row("Column2") = "Last Week"
            row("isEnabled") = False
            row("Key") = "Last Week"
            row("SortID") = 13
            oDSTasksDates.Tables("Rules").Rows.Add(row)

            row = oDSTasksDates.Tables("Rules").NewRow
            row("Column2") = "Last Month"
            row("isEnabled") = False
            row("Key") = "Last Month"
            row("SortID") = 14
            oDSTasksDates.Tables("Rules").Rows.Add(row)

            row = oDSTasksDates.Tables("Rules").NewRow
            row("Column2") = "Current Week"
            row("isEnabled") = False
            row("Key") = "Current Week"
            row("SortID") = 15
            oDSTasksDates.Tables("Rules").Rows.Add(row)

            row = oDSTasksDates.Tables("Rules").NewRow
            row("Column2") = "Current Month"
            row("isEnabled") = False
            row("Key") = "Current Month"
            row("SortID") = 16
            oDSTasksDates.Tables("Rules").Rows.Add(row)

            row = oDSTasksDates.Tables("Rules").NewRow
            row("Column2") = "Next Week"
            row("isEnabled") = False
            row("Key") = "Next Week"
            row("SortID") = 17
            oDSTasksDates.Tables("Rules").Rows.Add(row)

            row = oDSTasksDates.Tables("Rules").NewRow
            row("Column2") = "Next Month"
            row("isEnabled") = False
            row("Key") = "Next Month"
            row("SortID") = 18
            oDSTasksDates.Tables("Rules").Rows.Add(row)

            row = oDSTasksDates.Tables("Rules").NewRow
            ' The handlers above compare the selected key with this exact text, so renaming it
            ' here would stop the custom dialog from opening.
            row("Column2") = "Custom..."
            row("isEnabled") = False
            row("Key") = "Custom..."
            row("SortID") = 19
            oDSTasksDates.Tables("Rules").Rows.Add(row)

        Catch ex As Exception
            LogError.Write(ex, "LoadXMLFile_DateRangeDefaults")
        End Try
    End Sub


#End Region

#Region " GridEXAvailUsers "
    ''' <summary>
    ''' Unlike the date grid, this grid has Select All and Select None enabled, because any number
    ''' of users can be checked.
    ''' </summary>
    Private Sub GridEXAvailUsers_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEXAvailUsers.MouseDown
        If e.Button = MouseButtons.Right Then
            Dim ga As GridArea = GridEXAvailUsers.HitTest(e.X, e.Y)
            If ga = GridArea.GroupByBox Then Exit Sub
            If ga = GridArea.TableHeaders Then Exit Sub
            mnuSelectAll.Enabled = Janus.Windows.UI.InheritableBoolean.True
            mnuSelectNone.Enabled = Janus.Windows.UI.InheritableBoolean.True
            mnuSelectorRefresh.Enabled = Janus.Windows.UI.InheritableBoolean.True
            mnuSelectAll.Tag = "GridEXAvailUsers"
            mnuSelectNone.Tag = "GridEXAvailUsers"
            mnuSelectorRefresh.Tag = "GridEXAvailUsers"
            ContextMenuDates.Show(Me)
        End If
    End Sub
    Private Sub GridEXAvailUsers_dblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEXAvailUsers.DoubleClick
    End Sub
    ''' <summary>
    ''' Acts only on the selector (check box) column. The change is applied to the Rules table,
    ''' saved, and reloaded through BindAvailUsers before any refresh.
    ''' </summary>
    Private Sub GridEXAvailUsers_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEXAvailUsers.CellValueChanged
        Try
            If e.Column.ActAsSelector Then
                Dim Ischecked As Boolean = False
                Ischecked = GridEXAvailUsers.GetRow.IsChecked
                ' The bound item's Key is the user's display name, since BindAvailUsers builds the
                ' items with "Column2" as key field. That is why the loop below matches on
                ' Column2, not on the table's Key column.
                Dim Key As String = GridEXAvailUsers.GetRow.DataRow.Key
                For Each tRow As DataRow In oDSTasksAvailUsers.Tables("Rules").Rows
                    If tRow("Column2") = Key Then
                        tRow("isEnabled") = Ischecked
                    End If
                Next
                ' The file is written with its schema so that the next ReadXml can rebuild the
                ' table's columns.
                oDSTasksAvailUsers.WriteXml(PreferencesTLP.xmlFileNameTaskAvailUsers, XmlWriteMode.WriteSchema)
                BindAvailUsers(PreferencesTLP.xmlFileNameTaskAvailUsers)
                ' Each test compares the whole modifier state, so only Control alone or Shift
                ' alone defers the refresh. For example, Control+Shift together equals neither, so
                ' the list refreshes at once.
                If Not ModifierKeys = Keys.Control And Not ModifierKeys = Keys.Shift Then
                    RefreshTaskListPlus()
                Else
                    NeedToRefreshAfterSelectingMultiples = True
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEXAvailUsers_CellValueChanged")
        End Try
    End Sub
    Private Sub GridEXAvailUsers_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEXAvailUsers.FormattingRow
    End Sub
    Private Sub GridEXAvailUsers_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEXAvailUsers.LoadingRow
        If e.Row.RowType = RowType.Record Then
            e.Row.IsChecked = CType(CType(e.Row.DataRow, GridExFunctions.myGridEXFormatCondition), GridEXFormatCondition).Enabled
        End If
    End Sub

    ''' <summary>
    ''' TypesFilename is not used; the path always comes from PreferencesTLP. The table is
    ''' reconciled with the framework's available users, filtered, wrapped with Column2 as key,
    ''' sorted by Key (the display name), and bound.
    ''' </summary>
    Friend Sub BindAvailUsers(ByVal TypesFilename As String)
        Try
            LoadXMLFile_TaskAvailUsers(PreferencesTLP.xmlFileNameTaskAvailUsers)
            AryTaskAvailUsers = New ArrayList
            Dim row As DataRow
            For Each row In oDSTasksAvailUsers.Tables("Rules").Rows
                ' With "Calendar.OnlyActiveUsers" set to "TRUE", each row's Key is parsed as a
                ' Guid to look up the user. A Key that is not a valid Guid throws, and the whole
                ' binding is abandoned and logged.
                If Preferences.GetValue("Calendar.OnlyActiveUsers") = "TRUE" Then
                    If HostFramework.Users.GetUser(New System.Guid(row("Key").ToString)).Status = Act.Framework.Users.Status.Active Then
                        ' These items are built against GridEXTypes rather than GridEXAvailUsers,
                        ' though they are bound to GridEXAvailUsers below.
                        AryTaskAvailUsers.Add(GridExFunctions.GridExBase(GridEXTypes, row, 0, "Column2"))
                    End If
                Else
                    AryTaskAvailUsers.Add(GridExFunctions.GridExBase(GridEXTypes, row, 0, "Column2"))
                End If
            Next
            Arrays.SortObjectCol(AryTaskAvailUsers, 0, AryTaskAvailUsers.Count - 1, "Key")
            GridEXAvailUsers.SetDataBinding(AryTaskAvailUsers, "")
        Catch ex As Exception
            LogError.Write(ex, "BindAvailUsers")
        End Try
    End Sub

    ''' <summary>
    ''' Brings the saved user list in line with HostFramework.Activities.GetAvailUsers(). Users are
    ''' matched by name, new users are added, vanished users are dropped, and the file is rewritten
    ''' and read back. Example: file holds A (checked) and B, framework returns A and C, current
    ''' user C. A keeps its check with a refreshed Key, C is added checked, and B is removed.
    ''' </summary>
    Private Sub LoadXMLFile_TaskAvailUsers(ByVal TableName As String)
        Try
            Dim row As DataRow
            oDSTasksAvailUsers.Tables("Rules").Rows.Clear()
            ' With no file yet, the table starts empty and every available user is added as a new
            ' row.
            If File.Exists(TableName) Then
                oDSTasksAvailUsers.ReadXml(TableName)
            End If
            Dim Found As Boolean = False
            ' A name already present keeps its isEnabled choice. Only its Key is refreshed to the
            ' current ContactId and marked unchanged.
            For Each aUser As AvailUser In HostFramework.Activities.GetAvailUsers()
                Found = False
                For Each row In oDSTasksAvailUsers.Tables(0).Rows
                    If row("Column2") = aUser.Name Then
                        row("Key") = aUser.ContactId
                        row.AcceptChanges()
                        Found = True
                        Exit For
                    End If
                Next
                If Not Found Then
                    Dim nRow As DataRow
                    nRow = oDSTasksAvailUsers.Tables("Rules").NewRow
                    nRow("Column2") = aUser.Name
                    ' A new user starts checked only when the name equals the current user's
                    ' display name.
                    nRow("isEnabled") = (HostFramework.CurrentUser.DisplayName = aUser.Name)
                    nRow("Key") = aUser.ContactId
                    oDSTasksAvailUsers.Tables("Rules").Rows.Add(nRow)
                End If
            Next
            ' Rows to drop are collected first and removed afterwards. Removing them inside the
            ' index loop would shift later rows and skip some of them.
            Dim RowsToRemove As New ArrayList
            For rowCount As Integer = 0 To oDSTasksAvailUsers.Tables(0).Rows.Count - 1
                Found = False
                row = oDSTasksAvailUsers.Tables(0).Rows(rowCount)
                For Each aUser As AvailUser In HostFramework.Activities.GetAvailUsers()
                    If row("Column2") = aUser.Name Then
                        Found = True
                        Exit For
                    End If
                Next
                If Not Found Then
                    RowsToRemove.Add(oDSTasksAvailUsers.Tables(0).Rows(rowCount))
                End If
            Next
            For rowCount As Integer = 0 To RowsToRemove.Count - 1
                oDSTasksAvailUsers.Tables(0).Rows.Remove(RowsToRemove(rowCount))
            Next
            oDSTasksAvailUsers.Tables(0).AcceptChanges()
            ' An empty table is not written. If no file existed either, the ReadXml below throws,
            ' the exception is logged, and the table stays empty.
            If oDSTasksAvailUsers.Tables("Rules").Rows.Count <> 0 Then
                oDSTasksAvailUsers.WriteXml(TableName, XmlWriteMode.WriteSchema)
            End If
            ' Reading back right after writing leaves the table holding exactly what the file now
            ' contains.
            oDSTasksAvailUsers.Tables("Rules").Rows.Clear()
            oDSTasksAvailUsers.ReadXml(TableName)
        Catch ex As Exception
            LogError.Write(ex, "LoadXMLFile_TaskAvailUsers")
        End Try
    End Sub
#End Region

#Region " GridEXOptions "
    ''' <summary>
    ''' Same menu set-up as the users grid, with the items tagged for GridEXOptions.
    ''' </summary>
    Private Sub GridEXOptions_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEXOptions.MouseDown
        If e.Button = MouseButtons.Right Then
            Dim ga As GridArea = GridEXOptions.HitTest(e.X, e.Y)
            If ga = GridArea.GroupByBox Then Exit Sub
            If ga = GridArea.TableHeaders Then Exit Sub
            mnuSelectAll.Enabled = Janus.Windows.UI.InheritableBoolean.True
            mnuSelectNone.Enabled = Janus.Windows.UI.InheritableBoolean.True
            mnuSelectorRefresh.Enabled = Janus.Windows.UI.InheritableBoolean.True
            mnuSelectAll.Tag = "GridEXOptions"
            mnuSelectNone.Tag = "GridEXOptions"
            mnuSelectorRefresh.Tag = "GridEXOptions"
            ContextMenuDates.Show(Me)
        End If
    End Sub
    ''' <summary>
    ''' Options rows are matched on the table's Key column. The change is saved and the grid rebound
    ''' with BindTaskOptions, with the same Control/Shift refresh rule as the users grid.
    ''' </summary>
    Private Sub GridEXOptions_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEXOptions.CellValueChanged
        Try
            If e.Column.ActAsSelector Then
                Dim Ischecked As Boolean = False
                Ischecked = GridEXOptions.GetRow.IsChecked
                Dim Key As String = GridEXOptions.GetRow.DataRow.Key
                For Each tRow As DataRow In oDSTasksOptions.Tables("Rules").Rows
                    If tRow("Key") = Key Then
                        tRow("isEnabled") = Ischecked
                    End If
                Next
                oDSTasksOptions.WriteXml(PreferencesTLP.xmlFileNameTaskOptions, XmlWriteMode.WriteSchema)
                BindTaskOptions(PreferencesTLP.xmlFileNameTaskOptions)
                If Not ModifierKeys = Keys.Control And Not ModifierKeys = Keys.Shift Then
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
    ''' The details grid writes to the same oDSTasksOptions table and the same file as
    ''' GridEXOptions. A check made in either grid is therefore saved to the one shared options
    ''' list.
    ''' </summary>
    Private Sub GridEXOptionsDetails_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEXOptionsDetails.CellValueChanged
        Try
            If e.Column.ActAsSelector Then
                Dim Ischecked As Boolean = False
                Ischecked = GridEXOptionsDetails.GetRow.IsChecked
                Dim Key As String = GridEXOptionsDetails.GetRow.DataRow.Key
                For Each tRow As DataRow In oDSTasksOptions.Tables("Rules").Rows
                    If tRow("Key") = Key Then
                        tRow("isEnabled") = Ischecked
                    End If
                Next
                oDSTasksOptions.WriteXml(PreferencesTLP.xmlFileNameTaskOptions, XmlWriteMode.WriteSchema)
                BindTaskOptions(PreferencesTLP.xmlFileNameTaskOptions)
                If Not ModifierKeys = Keys.Control And Not ModifierKeys = Keys.Shift Then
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
    ''' One handler serves both option grids and sets each row's check box from the bound item's
    ''' Enabled, in the same way as the other grids.
    ''' </summary>
    Private Sub GridEXOptions_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEXOptionsDetails.LoadingRow, GridEXOptions.LoadingRow
        If e.Row.RowType = RowType.Record Then
            e.Row.IsChecked = CType(CType(e.Row.DataRow, GridExFunctions.myGridEXFormatCondition), GridEXFormatCondition).Enabled
        End If
    End Sub
#End Region

End Class
