' Drives the selector grids beside a task list: a date-range grid, an available-users grid and two
' option grids, each bound to an ArrayList of items that GridExBase builds from the "Rules" table
' of a DataSet. Right-clicking any grid body opens the shared ContextMenuDates and tags its Select
' All, Select None and Refresh items with that grid's name, so the menu handlers know which grid
' to act on. A checkbox edit in the users or options grids updates the matching DataSet row,
' writes the DataSet to XML with its schema, rebinds from that file, and then refreshes the task
' list, or sets NeedToRefreshAfterSelectingMultiples while Ctrl or Shift alone is held. The date
' grid is rebuilt from a fixed list of ranges, and the selected row index is stored in the
' "CurrentDateRange" preference. BindDateRange uses SkipRefresh and the detach and reattach of its
' SelectionChanged handler so that binding does not save or refresh.
Imports System.Data
Imports System.IO
Imports Gallanex.Common.Classes
Imports Gallanex.Common.GridEx.GridExFunctions
Imports Gallanex.Common.Utilities
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI
Imports Janus.Windows.UI.CommandBars

Partial Public Class UsrViewTaskList
    Inherits System.Windows.Forms.UserControl

#Region " Variables "

#End Region


    

#Region " GridEXDateRange "

    ''' <summary>
    ''' Runs on the mouse press. A right click on the column headers or the filter row does nothing,
    ''' because VB Case blocks do not fall through and both are empty. Anywhere else it opens the
    ''' menu with Select All and Select None disabled, since only one date range can be in effect,
    ''' and with Refresh enabled.
    ''' </summary>
    Private Sub GridEXDateRange_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEXDateRange.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Select Case GridEXDateRange.HitTest(e.X, e.Y)
                Case GridArea.ColumnHeaders
                Case GridArea.FilterRow
                    ' skip
                Case Else
                    mnuSelectAll.Enabled = InheritableBoolean.False
                    mnuSelectNone.Enabled = InheritableBoolean.False
                    mnuSelectorRefresh.Enabled = InheritableBoolean.True

                    ' The tag names the source grid for whichever menu item handler runs next.
                    ' Without it, that handler could act on the grid from an earlier right click.
                    mnuSelectAll.Tag = "GridEXDateRange"
                    mnuSelectNone.Tag = "GridEXDateRange"
                    mnuSelectorRefresh.Tag = "GridEXDateRange"

                    ContextMenuDates.Show(Me)
            End Select
        End If
    End Sub   'GridEXDateRange_MouseUp

    Private Sub GridEXDateRange_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEXDateRange.Click
        Try

            ' Only the "Custom..." row opens the dialog, and other rows are handled by
            ' SelectionChanged. If nothing is selected, SelectedItems(0) throws and the exception
            ' is logged.
            If GridEXDateRange.SelectedItems(0).GetRow.DataRow.key = "Custom..." Then

                ' The dialog starts from the stored custom start and end. If either preference
                ' does not parse as a date, Date.Parse throws before the dialog opens, and the
                ' exception is logged.
                Using mCalendars As New frmDateRange(Date.Parse(Me.PreferencesTLP.GetValue("CurrentDateRangeStart")), Date.Parse(Me.PreferencesTLP.GetValue("CurrentDateRangeEnd")))

                    If mCalendars.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        ' Both dates are stored as short date strings, which Date.Parse reads back
                        ' the next time the dialog opens. The list is refreshed only when the user
                        ' confirms with OK.
                        PreferencesTLP.SetValue("CurrentDateRangeStart", frmDateRange.Calendar1SelectedDate.ToShortDateString())
                        PreferencesTLP.SetValue("CurrentDateRangeEnd", frmDateRange.Calendar2SelectedDate.ToShortDateString())
                        RefreshTaskListPlus()
                    End If
                End Using

            End If

        Catch ex As Exception
            LogError.Write(ex, "GridEXDateRange_Click")
        End Try

    End Sub  'GridEXDateRange_Click

    ''' <summary>
    ''' This handler has no Handles clause. BindDateRange attaches it by AddHandler after binding,
    ''' so the selection set during data binding never reaches it.
    ''' </summary>
    Private Sub GridEXDateRange_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Try

            ' True means a preset range, anything other than "Custom...", is selected. If reading
            ' the selection fails, it stays False, and neither the second save nor the refresh
            ' happens.
            Dim BlnSkipSave As Boolean = False

            Try
                If Not (GridEXDateRange.SelectedItems(0).GetRow.DataRow.key = "Custom...") Then
                    BlnSkipSave = True
                End If
            Catch ex As Exception
                ' nop
            End Try

            ' The row index is saved for every row, Custom included, but only after BindDateRange
            ' has cleared SkipRefresh. For example, choosing "Today" stores its row index, 1,
            ' because the rows are sorted by SortID and "All Dates" is row 0.
            If SkipRefresh = False Then
                PreferencesTLP.SetValue("CurrentDateRange", sender.row)
            End If

            ' Only preset rows refresh here. The "Custom..." row waits for the Click handler, so
            ' the list is reloaded after the user picks dates rather than before.
            If BlnSkipSave And SkipRefresh = False Then
                PreferencesTLP.SetValue("CurrentDateRange", sender.row)
                RefreshTaskListPlus()
            End If

        Catch ex As Exception
            LogError.Write(ex, "GridEXDateRange_SelectionChanged")
        End Try

    End Sub  'GridEXDateRange_SelectionChanged

    Private Sub GridEXDateRange_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEXDateRange.CellValueChanged

    End Sub

    Private Sub GridEXDateRanges_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEXDateRange.FormattingRow

    End Sub

    ''' <summary>
    ''' The checkbox state of each record row comes from the Enabled flag of its bound item, cast to
    ''' GridEXFormatCondition. An item of another type throws, and the exception is logged.
    ''' </summary>
    Private Sub GridEXDateRange_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEXDateRange.LoadingRow
        Try
            If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                e.Row.IsChecked = CType(CType(e.Row.DataRow, myGridEXFormatCondition), GridEXFormatCondition).Enabled
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEXDateRange_LoadingRow : ")
        End Try

    End Sub 'GridEXDateRange_LoadingRow

    ''' <summary>
    ''' TypesFilename appears only in the error log text. The date rows are always rebuilt in code
    ''' from the fixed defaults, so any XML file is not read here.
    ''' </summary>
    Private Sub BindDateRange(ByVal TypesFilename As String, ByVal SetHandlerOnStarttp As Boolean)
        Try

            LoadXMLFile_DateRange(PreferencesTLP.xmlFileNameTaskDates)
            Dim romTypes As DataRow

            ' A fresh list is built on each call, so rebinding does not add duplicate rows.
            AryTaskDates = New ArrayList

            For Each romTypes In oDSTasksDates.Tables("Rules").Rows
                AryTaskDates.Add(GridExBase(GridEXDateRange, romTypes, 0, "KEY", Nothing))
            Next

            ' Sorting by SortID places each range at row index SortID minus 1. That mapping is
            ' what gives meaning to the index stored in "CurrentDateRange", so reordering the
            ' defaults changes what saved indices point to.
            Arrays.SortObjectCol(AryTaskDates, 0, AryTaskDates.Count - 1, "SortID")

            ' SkipRefresh is set before binding, and it stays True when SetHandlerOnStarttp is
            ' False. In that case later selection changes neither save nor refresh.
            SkipRefresh = True

            ' The handler is detached while SetDataBinding resets the selection, so that the reset
            ' is not stored as the user's choice.
            RemoveHandler GridEXDateRange.SelectionChanged, AddressOf GridEXDateRange_SelectionChanged


            GridEXDateRange.SetDataBinding(AryTaskDates, "")

            AddHandler GridEXDateRange.SelectionChanged, AddressOf GridEXDateRange_SelectionChanged

            If SetHandlerOnStarttp Then

                SkipRefresh = False
                BindSelectors = False

                ' In Advanced view mode, the "Calendar.AlwaysStartupOnTodaysDate" preference
                ' replaces the saved index with "1", which is the "Today" row after sorting by
                ' SortID.
                Dim Value As String = PreferencesTLP.GetValue("CurrentDateRange")
                If Me.EntityViewMode = GallanexEnumorators.EntityViewMode.Advanced Then
                    If Me.PreferencesTLP.GetValue("Calendar.AlwaysStartupOnTodaysDate") = "TRUE" Then
                        Value = "1"
                    End If
                Else
                    ' nop
                End If
                ' An empty grid is skipped so that the row assignment cannot go out of range. An
                ' empty Value selects row 0, "All Dates". Any other value is converted to an
                ' integer, so a non-numeric preference throws, and the exception is logged.
                If GridEXDateRange.RowCount <> 0 Then
                    ' The handler is attached and SkipRefresh is False at this point, so this
                    ' assignment can fire SelectionChanged. That saves the index and, for a preset
                    ' row, refreshes the task list.
                    GridEXDateRange.Row = IIf(Value = String.Empty, 0, Value)
                Else
                End If

                ' Removing and then re-adding the handler leaves one subscription, the one added
                ' after binding, rather than stacking a second.
                RemoveHandler GridEXDateRange.SelectionChanged, AddressOf GridEXDateRange_SelectionChanged
                AddHandler GridEXDateRange.SelectionChanged, AddressOf GridEXDateRange_SelectionChanged
            End If

        Catch ex As Exception
            LogError.Write(ex, "BindDateRange : " & TypesFilename)
        End Try

    End Sub 'BindDateRange

    ''' <summary>
    ''' TableName appears only in the error log text. The rows always come from
    ''' LoadXMLFile_DateRangeDefaults.
    ''' </summary>
    Private Sub LoadXMLFile_DateRange(ByVal TableName As String)

        Try
            LoadXMLFile_DateRangeDefaults()

        Catch ex As Exception
            LogError.Write(ex, "LoadXMLFile_DateRange : " & TableName)
        End Try

    End Sub 'LoadXMLFile_DateRange

    ''' <summary>
    ''' Clears the "Rules" table and adds 19 fixed rows. Each row has its label in Column2, the same
    ''' text in Key, and a SortID from 1 to 19. Only "All Dates" starts enabled.
    ''' </summary>
    Private Sub LoadXMLFile_DateRangeDefaults()

        Try
            oDSTasksDates.Tables("Rules").Rows.Clear()

            Dim romNew As DataRow

            romNew = oDSTasksDates.Tables("Rules").NewRow
            romNew("Column2") = "All Dates"
            romNew("isEnabled") = True
            romNew("Key") = "All Dates"
            romNew("SortID") = 1
            oDSTasksDates.Tables("Rules").Rows.Add(romNew)

            romNew = oDSTasksDates.Tables("Rules").NewRow
            romNew("Column2") = "Today"
            romNew("isEnabled") = False
            romNew("Key") = "Today"
            romNew("SortID") = 2
            oDSTasksDates.Tables("Rules").Rows.Add(romNew)

            romNew = oDSTasksDates.Tables("Rules").NewRow
            romNew("Column2") = "Tomorrow"
            romNew("isEnabled") = False
            romNew("Key") = "Tomorrow"
            romNew("SortID") = 3
            oDSTasksDates.Tables("Rules").Rows.Add(romNew)

            romNew = oDSTasksDates.Tables("Rules").NewRow
            romNew("Column2") = "Yesterday"
            romNew("isEnabled") = False
            romNew("Key") = "Yesterday"
            romNew("SortID") = 4
            oDSTasksDates.Tables("Rules").Rows.Add(romNew)

            romNew = oDSTasksDates.Tables("Rules").NewRow
            romNew("Column2") = "Past"
            romNew("isEnabled") = False
            romNew("Key") = "Past"
            romNew("SortID") = 5
            oDSTasksDates.Tables("Rules").Rows.Add(romNew)

            romNew = oDSTasksDates.Tables("Rules").NewRow
            romNew("Column2") = "Future"
            romNew("isEnabled") = False
            romNew("Key") = "Future"
            romNew("SortID") = 6
            oDSTasksDates.Tables("Rules").Rows.Add(romNew)

            romNew = oDSTasksDates.Tables("Rules").NewRow
            romNew("Column2") = "Today and Future"
            romNew("isEnabled") = False
            romNew("Key") = "Today and Future"
            romNew("SortID") = 7
            oDSTasksDates.Tables("Rules").Rows.Add(romNew)

            romNew = oDSTasksDates.Tables("Rules").NewRow
            romNew("Column2") = "Today and Next 7 days"
            romNew("isEnabled") = False
            romNew("Key") = "Today and Next 7 days"
            romNew("SortID") = 8
            oDSTasksDates.Tables("Rules").Rows.Add(romNew)

            romNew = oDSTasksDates.Tables("Rules").NewRow
            romNew("Column2") = "Today and Next 30 days"
            romNew("isEnabled") = False
            romNew("Key") = "Today and Next 30 days"
            romNew("SortID") = 9
            oDSTasksDates.Tables("Rules").Rows.Add(romNew)

            romNew = oDSTasksDates.Tables("Rules").NewRow
            romNew("Column2") = "Today and Last 7 days"
            romNew("isEnabled") = False
            romNew("Key") = "Today and Last 7 days"
            romNew("SortID") = 10
            oDSTasksDates.Tables("Rules").Rows.Add(romNew)

            romNew = oDSTasksDates.Tables("Rules").NewRow
            romNew("Column2") = "Today and Last 30 days"
            romNew("isEnabled") = False
            romNew("Key") = "Today and Last 30 days"
            romNew("SortID") = 11
            oDSTasksDates.Tables("Rules").Rows.Add(romNew)

            romNew = oDSTasksDates.Tables("Rules").NewRow
            romNew("Column2") = "Today and Past"
            romNew("isEnabled") = False
            romNew("Key") = "Today and Past"
            romNew("SortID") = 12
            oDSTasksDates.Tables("Rules").Rows.Add(romNew)


            romNew = oDSTasksDates.Tables("Rules").NewRow
            romNew("Column2") = "Last Week"
            romNew("isEnabled") = False
            romNew("Key") = "Last Week"
            romNew("SortID") = 13
            oDSTasksDates.Tables("Rules").Rows.Add(romNew)

            romNew = oDSTasksDates.Tables("Rules").NewRow
            romNew("Column2") = "Last Month"
            romNew("isEnabled") = False
            romNew("Key") = "Last Month"
            romNew("SortID") = 14
            oDSTasksDates.Tables("Rules").Rows.Add(romNew)

            romNew = oDSTasksDates.Tables("Rules").NewRow
            romNew("Column2") = "Current Week"
            romNew("isEnabled") = False
            romNew("Key") = "Current Week"
            romNew("SortID") = 15
            oDSTasksDates.Tables("Rules").Rows.Add(romNew)

            romNew = oDSTasksDates.Tables("Rules").NewRow
            romNew("Column2") = "Current Month"
            romNew("isEnabled") = False
            romNew("Key") = "Current Month"
            romNew("SortID") = 16
            oDSTasksDates.Tables("Rules").Rows.Add(romNew)

            romNew = oDSTasksDates.Tables("Rules").NewRow
            romNew("Column2") = "Next Week"
            romNew("isEnabled") = False
            romNew("Key") = "Next Week"
            romNew("SortID") = 17
            oDSTasksDates.Tables("Rules").Rows.Add(romNew)

            romNew = oDSTasksDates.Tables("Rules").NewRow
            romNew("Column2") = "Next Month"
            romNew("isEnabled") = False
            romNew("Key") = "Next Month"
            romNew("SortID") = 18
            oDSTasksDates.Tables("Rules").Rows.Add(romNew)

            romNew = oDSTasksDates.Tables("Rules").NewRow
            ' The other handlers compare against this exact Key text to detect the custom range,
            ' so it must not be renamed on its own.
            romNew("Column2") = "Custom..."
            romNew("isEnabled") = False
            romNew("Key") = "Custom..."
            romNew("SortID") = 19
            oDSTasksDates.Tables("Rules").Rows.Add(romNew)

        Catch ex As Exception
            LogError.Write(ex, "LoadXMLFile_DateRangeDefaults")
        End Try

    End Sub

#End Region

#Region " GridEXAvailUsers "
    ''' <summary>
    ''' Works like the date grid's menu, except that Select All and Select None are enabled, because
    ''' several users can be checked at once.
    ''' </summary>
    Private Sub GridEXAvailUsers_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEXAvailUsers.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Select Case GridEXAvailUsers.HitTest(e.X, e.Y)
                Case GridArea.ColumnHeaders
                Case GridArea.FilterRow
                    ' skip
                Case Else
                    mnuSelectAll.Enabled = InheritableBoolean.True
                    mnuSelectNone.Enabled = InheritableBoolean.True
                    mnuSelectorRefresh.Enabled = InheritableBoolean.True

                    mnuSelectAll.Tag = "GridEXAvailUsers"
                    mnuSelectNone.Tag = "GridEXAvailUsers"
                    mnuSelectorRefresh.Tag = "GridEXAvailUsers"

                    ContextMenuDates.Show(Me)
            End Select
        End If
    End Sub

    Private Sub GridEXAvailUsers_dblClick(sender As Object, e As EventArgs) Handles GridEXAvailUsers.DoubleClick
    End Sub

    ''' <summary>
    ''' Reacts only to the checkbox (selector) column. Rows are matched on Column2, because
    ''' BindAvailUsers builds the grid items with Column2 as their key column.
    ''' </summary>
    Private Sub GridEXAvailUsers_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEXAvailUsers.CellValueChanged
        Try

            If e.Column.ActAsSelector Then
                Dim BlnNewValue As Boolean = False

                BlnNewValue = GridEXAvailUsers.GetRow.IsChecked

                Dim StrKey As String = GridEXAvailUsers.GetRow.DataRow.Key

                For Each romTasks As DataRow In oDSTasksAvailUsers.Tables("Rules").Rows
                    If romTasks.Item("Column2") = StrKey Then
                        romTasks.Item("isEnabled") = BlnNewValue
                    End If
                Next

                ' The change is saved immediately, and then BindAvailUsers reloads and reconciles
                ' the list from that file, so the grid shows what was persisted.
                oDSTasksAvailUsers.WriteXml(Me.PreferencesTLP.xmlFileNameTaskAvailUsers, System.Data.XmlWriteMode.WriteSchema)
                Me.BindAvailUsers(Me.PreferencesTLP.xmlFileNameTaskAvailUsers)

                ' ModifierKeys must equal exactly Control or exactly Shift to defer the refresh.
                ' For example, with both Ctrl and Shift held, the value is Control Or Shift, which
                ' matches neither, so the list refreshes immediately.
                If Control.ModifierKeys <> Keys.Control And Control.ModifierKeys <> Keys.Shift Then
                    Me.RefreshTaskListPlus()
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

        If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
            e.Row.IsChecked = CType(CType(e.Row.DataRow, myGridEXFormatCondition), GridEXFormatCondition).Enabled
        End If
    End Sub

    ''' <summary>
    ''' TypesFilename is not used. The path always comes from
    ''' PreferencesTLP.xmlFileNameTaskAvailUsers, and the "Calendar.OnlyActiveUsers" filter is read
    ''' from Preferences.
    ''' </summary>
    Friend Sub BindAvailUsers(ByVal TypesFilename As String)
        Try

            LoadXMLFile_TaskAvailUsers(Me.PreferencesTLP.xmlFileNameTaskAvailUsers)
            Dim romTypes As DataRow

            AryTaskAvailUsers = New ArrayList

            For Each romTypes In oDSTasksAvailUsers.Tables("Rules").Rows

                ' With the filter on, each row's Key must parse as a Guid, must resolve to a host
                ' user, and that user's status must be Enabled. A row that fails any of these
                ' checks is skipped, and a parse or lookup error is logged for that row only.
                If Preferences.GetValue("Calendar.OnlyActiveUsers") = "TRUE" Then
                    Try
                        If Not HostFramework.Users.GetUser(New Guid(romTypes.Item("Key").ToString)) Is Nothing Then

                            If HostFramework.Users.GetUser(New Guid(romTypes.Item("Key").ToString)).Status = Act.Framework.Users.Status.Enabled Then
                                AryTaskAvailUsers.Add(GridExBase(Me.GridEXTypes, romTypes, 0, "Column2", New Guid(romTypes.Item("Key").ToString)))
                            End If
                        End If
                    Catch ex As Exception
                        LogError.Write(ex, "BindAvailUsers:OnlyActiveUsers=TRUE")
                    End Try
                Else
                    Try
                        AryTaskAvailUsers.Add(GridExBase(Me.GridEXTypes, romTypes, 0, "Column2", New Guid(romTypes.Item("Key").ToString)))
                    Catch ex As Exception
                        LogError.Write(ex, "BindAvailUsers:OnlyActiveUsers=FALSE")
                    End Try
                End If
            Next

            ' Items are sorted on their Key, which here comes from the Column2 names, before
            ' binding.
            Arrays.SortObjectCol(AryTaskAvailUsers, 0, AryTaskAvailUsers.Count - 1, "Key")

            GridEXAvailUsers.SetDataBinding(AryTaskAvailUsers, "")


        Catch ex As Exception
            LogError.Write(ex, "BindAvailUsers")
        End Try

    End Sub 'BindAvailUsers


    ''' <summary>
    ''' Merges the saved user list with the host framework's available users, writes the result, and
    ''' reads it back. The "Rules" table then holds exactly the persisted rows.
    ''' </summary>
    Private Sub LoadXMLFile_TaskAvailUsers(ByVal TableName As String)

        Try
            Me.oDSTasksAvailUsers.Tables("Rules").Rows.Clear()

            ' If no file exists yet, the merge starts from an empty table, so every available user
            ' is added as a new row.
            If File.Exists(TableName) Then
                Me.oDSTasksAvailUsers.ReadXml(TableName)
            End If

            Dim romDefault As DataRow

            Dim BlnFound As Boolean = False

            For Each rom As Act.Framework.ActivityAvailUsers.AvailUser In HostFramework.Activities.GetAvailUsers

                BlnFound = False

                ' Users are matched by name, and the stored Key is updated to the current
                ' ContactId. Only the first row with a given name is updated, because the loop
                ' exits after the first match.
                For Each romDefault In Me.oDSTasksAvailUsers.Tables(0).Rows
                    If romDefault("Column2") = rom.Name Then
                        romDefault("Key") = rom.ContactId
                        romDefault.AcceptChanges()
                        BlnFound = True
                        Exit For
                    End If
                Next
                If Not BlnFound Then
                    Dim romNewAdd As DataRow = oDSTasksAvailUsers.Tables("Rules").NewRow
                    romNewAdd("Column2") = rom.Name
                    ' A newly seen user starts checked only if it is the current user. This makes
                    ' a first run show the current user's own tasks.
                    romNewAdd("isEnabled") = (HostFramework.CurrentUser.DisplayName = rom.Name)
                    romNewAdd("Key") = rom.ContactId
                    oDSTasksAvailUsers.Tables("Rules").Rows.Add(romNewAdd)
                End If

            Next

            ' Rows whose names are no longer among the available users are collected first and
            ' removed after the loop. Removing them inside the indexed loop would shift the
            ' remaining indices.
            Dim rowsToDelete As New ArrayList
            For ll As Integer = 0 To Me.oDSTasksAvailUsers.Tables(0).Rows.Count - 1
                BlnFound = False
                romDefault = Me.oDSTasksAvailUsers.Tables(0).Rows(ll)
                For Each rom As Act.Framework.ActivityAvailUsers.AvailUser In HostFramework.Activities.GetAvailUsers
                    If romDefault("Column2") = rom.Name Then
                        BlnFound = True
                        Exit For
                    End If
                Next
                If Not BlnFound Then
                    rowsToDelete.Add(Me.oDSTasksAvailUsers.Tables(0).Rows(ll))
                End If
            Next

            For ll As Integer = 0 To rowsToDelete.Count - 1
                Me.oDSTasksAvailUsers.Tables(0).Rows.Remove(DirectCast(rowsToDelete(ll), DataRow))
            Next

            Me.oDSTasksAvailUsers.Tables(0).AcceptChanges()

            ' The file is written only when rows remain. If no rows remain and no file exists, the
            ' ReadXml below throws, the exception is logged, and the table is left empty.
            If Me.oDSTasksAvailUsers.Tables("Rules").Rows.Count <> 0 Then
                Me.oDSTasksAvailUsers.WriteXml(TableName, System.Data.XmlWriteMode.WriteSchema)
            End If

            Me.oDSTasksAvailUsers.Tables("Rules").Rows.Clear()
            Me.oDSTasksAvailUsers.ReadXml(TableName)

        Catch ex As Exception
            LogError.Write(ex, "LoadXMLFile_TaskAvailUsers")
        End Try

    End Sub 'LoadXMLFile_TaskAvailUsers

#End Region

#Region " GridEXOptions "
    ''' <summary>
    ''' Same menu setup as the users grid, tagged for the options grid, with multi-select items
    ''' enabled.
    ''' </summary>
    Private Sub GridEXOptions_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEXOptions.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Select Case GridEXOptions.HitTest(e.X, e.Y)
                Case GridArea.ColumnHeaders
                Case GridArea.FilterRow
                    ' skip
                Case Else
                    mnuSelectAll.Enabled = InheritableBoolean.True
                    mnuSelectNone.Enabled = InheritableBoolean.True
                    mnuSelectorRefresh.Enabled = InheritableBoolean.True

                    mnuSelectAll.Tag = "GridEXOptions"
                    mnuSelectNone.Tag = "GridEXOptions"
                    mnuSelectorRefresh.Tag = "GridEXOptions"

                    ContextMenuDates.Show(Me)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Options rows are matched on their Key column. The table is then saved and rebound through
    ''' BindTaskOptions, and the same Ctrl and Shift rule decides between refreshing now and
    ''' deferring.
    ''' </summary>
    Private Sub GridEXOptions_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEXOptions.CellValueChanged
        Try
            If e.Column.ActAsSelector Then
                Dim BlnNewValue As Boolean = False

                BlnNewValue = GridEXOptions.GetRow.IsChecked

                Dim StrKey As String = GridEXOptions.GetRow.DataRow.Key

                For Each romTasks As DataRow In oDSTasksOptions.Tables("Rules").Rows

                    If romTasks.Item("Key") = StrKey Then
                        romTasks.Item("isEnabled") = BlnNewValue
                    Else

                    End If

                Next

                oDSTasksOptions.WriteXml(Me.PreferencesTLP.xmlFileNameTaskOptions, System.Data.XmlWriteMode.WriteSchema)
                Me.BindTaskOptions(Me.PreferencesTLP.xmlFileNameTaskOptions)

                If Control.ModifierKeys <> Keys.Control And Control.ModifierKeys <> Keys.Shift Then
                    Me.RefreshTaskListPlus()
                Else
                    NeedToRefreshAfterSelectingMultiples = True
                End If

            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEXOptions_CellValueChanged")
        End Try
    End Sub

    ''' <summary>
    ''' The details grid edits the same options DataSet and writes the same XML file as
    ''' GridEXOptions, so a check in either grid changes one shared set of rows.
    ''' </summary>
    Private Sub GridEXOptionsDetails_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEXOptionsDetails.CellValueChanged
        Try
            If e.Column.ActAsSelector Then
                Dim BlnNewValue As Boolean = False

                BlnNewValue = GridEXOptionsDetails.GetRow.IsChecked

                Dim StrKey As String = GridEXOptionsDetails.GetRow.DataRow.Key

                For Each romTasks As DataRow In oDSTasksOptions.Tables("Rules").Rows

                    If romTasks.Item("Key") = StrKey Then
                        romTasks.Item("isEnabled") = BlnNewValue
                    Else

                    End If

                Next

                oDSTasksOptions.WriteXml(Me.PreferencesTLP.xmlFileNameTaskOptions, System.Data.XmlWriteMode.WriteSchema)
                Me.BindTaskOptions(Me.PreferencesTLP.xmlFileNameTaskOptions)

                If Control.ModifierKeys <> Keys.Control And Control.ModifierKeys <> Keys.Shift Then
                    Me.RefreshTaskListPlus()
                Else
                    NeedToRefreshAfterSelectingMultiples = True
                End If

            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEXOptions_CellValueChanged")
        End Try
    End Sub

#End Region

End Class
