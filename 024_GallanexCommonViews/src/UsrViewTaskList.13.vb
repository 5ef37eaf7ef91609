' Loads and binds the task list's three selector grids: task types, date ranges and available
' users. Task types are merged from the host framework's activity types into an XML-backed
' dataset. Date ranges are rebuilt from a fixed built-in list on every bind. Available users are
' reloaded and, when the active-only preference is on, filtered by user status. Each list is
' wrapped into GridEx row objects, sorted and bound, and grid events write choices back to
' PreferencesTLP or to the XML file before calling RefreshTaskListPlus. SkipRefresh, together with
' detaching and reattaching the date range SelectionChanged handler, stops binding itself from
' saving selections or refreshing.
Imports Act.Framework
Imports Gallanex.Common.GridEx

Partial Public Class UsrViewTaskList
    Inherits System.Windows.Forms.UserControl

#Region " Private : Declarations "

#End Region

#Region " Private Methods "


  ''' <summary>
  ''' Rebuilds the task type list and binds it to both type grids. The file actually read is
  ''' PreferencesTLP.xmlFileNameTaskTypes; TypesFilename only labels the log entry.
  ''' </summary>
  Friend Sub BindTypes(ByVal TypesFilename As String)
    Dim RowTemp As DataRow
    Dim TempGUID As Guid
    Try


      '-----------------------------------------
      ' LOAD THE DATA FROM XML FILE INTO DATASET
      '-----------------------------------------
      LoadXMLFile_TaskTypes(PreferencesTLP.xmlFileNameTaskTypes)


      ' A fresh ArrayList is made on every call, so the grids never see objects left over from an
      ' earlier bind.
      AryTaskTypes = New ArrayList()
      For Each RowTemp In Me.oDSTasksTypes.Tables("Rules").Rows
        ' Each row of the merged Rules table is wrapped by GridExBase, with Column2 as the key
        ' column, so the grid binds to objects rather than DataRows.
        AryTaskTypes.Add(GridExFunctions.GridExBase(GridEXTypes, RowTemp, 0, "Column2", TempGUID))
      Next
      'sort
      Utilities.Arrays.SortObjectCol(AryTaskTypes, 0, AryTaskTypes.Count - 1, "SortID")

      '-----------------------------------------
      ' BIND THE DATA TO GridEX Type, 
      '-----------------------------------------
      GridEXTypes.SetDataBinding(AryTaskTypes, "")
      ' Both grids are bound to the same ArrayList instance, so they list the same objects in the
      ' same sorted order.
      GridEXTypesDetails.SetDataBinding(AryTaskTypes, "")


    Catch ex As Exception
      ' Any failure during loading, sorting or binding is logged and swallowed, and the grids keep
      ' whatever they were bound to before.
      Utilities.LogError.Write(ex, "BindTypes : " & TypesFilename)
    End Try
  End Sub


  ''' <summary>
  ''' Merges the saved task type rules with the framework's current activity types, writes the
  ''' result back to TableName and reloads it from there.
  ''' </summary>
  Private Sub LoadXMLFile_TaskTypes(ByVal TableName As String)

    ' Clearing first matters because ReadXml adds rows to the existing table, so a second call
    ' would otherwise duplicate every saved row.
    Me.oDSTasksTypes.Tables("Rules").Rows.Clear()

    Dim ActivityType As Act.Framework.Activities.ActivityType
    Dim ActivityTypes() As Act.Framework.Activities.ActivityType
    Dim RowTemp As DataRow
    Dim Found As Boolean
    Dim AryRemovedRows As ArrayList
    Dim newRow As DataRow

    '-----------------------------------------
    ' WAS A XML DEFINTION ALREADY CREATED IF NOT CREATE ONE
    '-----------------------------------------
    
      If System.IO.File.Exists(TableName) Then
        ' On the first run no file exists, so the table starts empty and every active activity
        ' type is added by the loop below.
        oDSTasksTypes.ReadXml(TableName)
      End If
    

    '-----------------------------------------
    ' ACTIVITY 
    '-----------------------------------------
    Found = False
    ActivityTypes = Me.HostFramework.Activities.GetActivityTypes(True)
    'loop thru Data
    For Each ActivityType In ActivityTypes
      Found = False
      For Each RowTemp In Me.oDSTasksTypes.Tables(0).Rows
        ' Saved rows are matched by display name. The Key is then overwritten with the framework's
        ' current ActivityTypeId, so a stale saved ID is corrected on each load.
        If RowTemp("Column2") = ActivityType.Name Then
          RowTemp("Key") = ActivityType.ActivityTypeId
          ' Matched rows are accepted at once so that only the new rows added below stay in the
          ' Added state.
          RowTemp.AcceptChanges()
          Found = True
          Exit For
        End If
      Next
      Me.oDSTasksTypes.Tables(0).AcceptChanges()

      'could not be found
      'add it so user has option to show or hide it
      If Found = False And ActivityType.IsActive = True Then
        ' will add a non existing row 
        newRow = oDSTasksTypes.Tables("Rules").NewRow
        ' New rows are created only for active types. isEnabled therefore starts True, and a newly
        ' seen type is shown until the user unchecks it.
        newRow("Column2") = ActivityType.Name
        newRow("isEnabled") = ActivityType.isActive
        newRow("Key") = ActivityType.ActivityTypeId
        oDSTasksTypes.Tables("Rules").Rows.Add(newRow)
      End If
    Next


    '-----------------------------------------
    ' REMOVE DEAD ROWS
    '-----------------------------------------
    AryRemovedRows = New ArrayList
    ' Rows to drop are collected first and removed in a second loop, because removing rows during
    ' this indexed pass would shift the remaining indexes.
    For i As Integer = 0 To Me.oDSTasksTypes.Tables(0).Rows.Count - 1

      Found = False
      RowTemp = Me.oDSTasksTypes.Tables(0).Rows(i)

      

      ' A saved row survives if any returned activity type has its name, active or not. For
      ' example, a saved "Meeting" row is kept even after that type is deactivated, but it is
      ' removed once no type of that name is returned.
      For Each ActivityType In ActivityTypes
        If RowTemp("Column2") = ActivityType.Name Then
          Found = True
          Exit For
        End If
      Next

      If Found = False Then
        AryRemovedRows.Add(Me.oDSTasksTypes.Tables(0).Rows(i))
      End If


    Next i
    For i As Integer = 0 To AryRemovedRows.Count - 1

      Me.oDSTasksTypes.Tables(0).Rows.Remove(AryRemovedRows(i))

    Next
    Me.oDSTasksTypes.Tables(0).AcceptChanges()


    '-----------------------------------------
    '  SAVE THE FILE 
    ' if has rows
    '-----------------------------------------
    If Me.oDSTasksTypes.Tables("Rules").Rows.Count <> 0 Then
      ' The file is rewritten only when at least one row remains; when nothing remains, the
      ' existing file is left untouched and the table stays empty. Writing with the schema lets
      ' the following ReadXml restore column types, and that reload replaces the in-memory rows
      ' with what was just saved.
      Me.oDSTasksTypes.WriteXml(TableName, XmlWriteMode.WriteSchema)

      '-----------------------------------------
      '  REMOVE TEMP ROWS FROM MEMORY
      '-----------------------------------------
      Me.oDSTasksTypes.Tables("Rules").Rows.Clear()

      '-----------------------------------------
      '  LOAD XML FROM FILE TO GRID
      '-----------------------------------------
      Me.oDSTasksTypes.ReadXml(TableName)
    End If


  End Sub


  ''' <summary>
  ''' While SkipRefresh is set, showing the grid restores the saved date range position instead of
  ''' keeping whatever row the grid had.
  ''' </summary>
  Private Sub GridEXDateRange_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridEXDateRange.VisibleChanged
    Dim Temp As String
    If SkipRefresh Then
      Temp = PreferencesTLP.GetValue("CurrentDateRange")
      ' An empty stored value falls back to the first row.
      GridEXDateRange.Row = IIf(Temp = String.Empty, 0, Temp)
    End If
  End Sub

  Private Sub GridEXDateRange_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles GridEXDateRange.Paint
    If CType(sender, Janus.Windows.GridEX.GridEX).Visible Then
    End If
  End Sub

  ''' <summary>
  ''' Despite its name, this handler is wired to MouseDown. It opens the shared selector menu on a
  ''' right click over the date range rows.
  ''' </summary>
  Private Sub GridEXDateRange_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEXDateRange.MouseDown
    Dim Temp As Janus.Windows.GridEX.GridArea
    If e.Button = Windows.Forms.MouseButtons.Right Then
      Temp = GridEXDateRange.HitTest(e.X, e.Y)
      ' Right clicks on the group-by box or on column headers show no menu.
      If Temp = Janus.Windows.GridEX.GridArea.GroupByBox Then
        Return
      ElseIf Temp = Janus.Windows.GridEX.GridArea.ColumnHeader Then
        Return
      Else

        ' For the date range grid, Select All and Select None are disabled and only Refresh stays
        ' on, whereas the users grid enables all three.
        mnuSelectAll.Enabled = Janus.Windows.UI.InheritableBoolean.False
        mnuSelectNone.Enabled = Janus.Windows.UI.InheritableBoolean.False
        mnuSelectorRefresh.Enabled = Janus.Windows.UI.InheritableBoolean.True

        ' The Tag on each menu item records which grid opened the shared menu.
        mnuSelectAll.Tag = "GridEXDateRange"
        mnuSelectNone.Tag = "GridEXDateRange"
        mnuSelectorRefresh.Tag = "GridEXDateRange"

        ContextMenuDates.Show(Me)

      End If

    End If
  End Sub

  Private Sub GridEXDateRange_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEXDateRange.Click
    Try

      ' Only the "Custom..." row opens the dialog. With nothing selected, SelectedItems(0) throws
      ' and the error is logged.
      If Me.GridEXDateRange.SelectedItems(0).GetRow.DataRow.key = "Custom..." Then

        ' The dialog is seeded with the stored start and end dates. A missing or unparsable value
        ' makes Date.Parse throw, so no dialog appears and the error is logged.
        Using FrmDateRange As New Gallanex.Common.Utilities.frmDateRange(Date.Parse(PreferencesTLP.GetValue("CurrentDateRangeStart")), Date.Parse(PreferencesTLP.GetValue("CurrentDateRangeEnd")))
            If FrmDateRange.ShowDialog() = Windows.Forms.DialogResult.OK Then
              ' The chosen dates are read from members accessed through the frmDateRange class,
              ' not through the dialog instance, and are stored as short date strings.
              Me.PreferencesTLP.SetValue("CurrentDateRangeStart", Gallanex.Common.Utilities.frmDateRange.Calendar1SelectedDate.ToShortDateString)
              Me.PreferencesTLP.SetValue("CurrentDateRangeEnd", Gallanex.Common.Utilities.frmDateRange.Calendar2SelectedDate.ToShortDateString)
              ' The list is refreshed only when the dialog closes with OK; cancelling leaves both
              ' the stored dates and the list unchanged.
              Me.RefreshTaskListPlus()
            End If
        End Using

      End If

    Catch ex As Exception
      Utilities.LogError.Write(ex, "GridEXDateRange_Click")
    End Try
  End Sub

  ''' <summary>
  ''' This handler has no Handles clause. BindDateRange attaches it after binding so that the
  ''' binding itself does not fire it.
  ''' </summary>
  Private Sub GridEXDateRange_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Try

      '-----------------------------------------
      ' PUT SELECTORS DATE RANGES INTO ARRAY LIST
      '-----------------------------------------
      Dim SelectorRefresh As Boolean = False
      ' When no row is selected the lookup throws; that exception is swallowed here and
      ' SelectorRefresh stays False.
      Try
        If Not Me.GridEXDateRange.SelectedItems(0).GetRow.DataRow.key = "Custom..." Then
          SelectorRefresh = True
        End If
      Catch
      End Try


      ' The row position is saved even for "Custom...", so VisibleChanged and BindDateRange can
      ' restore it later.
      If SkipRefresh = False Then
        PreferencesTLP.SetValue("CurrentDateRange", sender.row)
      End If

      ' Example: picking "Today" saves the row and refreshes at once, while picking "Custom..."
      ' saves the row and waits for the Click handler's dialog to refresh.
      If SelectorRefresh And SkipRefresh = False Then
        PreferencesTLP.SetValue("CurrentDateRange", sender.row)
        RefreshTaskListPlus()
      End If

    Catch ex As Exception
      Utilities.LogError.Write(ex, "GridEXDateRange_SelectionChanged")
    End Try
  End Sub

  Private Sub GridEXDateRange_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEXDateRange.CellValueChanged
  End Sub

  Private Sub GridEXDateRanges_FormattingRow(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEXDateRange.FormattingRow

  End Sub

  Private Sub GridEXDateRange_LoadingRow(sender As Object, e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEXDateRange.LoadingRow
    Try
      ' The check mark mirrors the Enabled value of the bound object. With the built-in defaults,
      ' only "All Dates" loads checked.
      If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
        e.Row.IsChecked = CType(e.Row.DataRow, Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition).Enabled
      End If

    Catch ex As Exception
      Utilities.LogError.Write(ex, "GridEXDateRange_LoadingRow : ")
    End Try
  End Sub

  ''' <summary>
  ''' Rebuilds the date range list and binds it. When SetHandlerOnStarttp is True, it also reselects
  ''' the saved range and enables saving and refreshing on later selection changes.
  ''' </summary>
  Private Sub BindDateRange(ByVal TypesFilename As String, ByVal SetHandlerOnStarttp As Boolean)
    Dim TempGUID As Guid
    Dim rowTemp As DataRow

    Try

      '-----------------------------------------
      ' LOAD THE DATA FROM XML FILE INTO DATASET
      '-----------------------------------------
      LoadXMLFile_DateRange(PreferencesTLP.xmlFileNameTaskDates)

      '-----------------------------------------
      ' PUT STATES INTO ARRAY LIST
      '-----------------------------------------
      AryTaskDates = New ArrayList()
      For Each rowTemp In Me.oDSTasksDates.Tables("Rules").Rows
        ' Date range rows are keyed on the "KEY" column, while task types use Column2; in the
        ' defaults both columns hold the same label.
        AryTaskDates.Add(GridExFunctions.GridExBase(GridEXDateRange, rowTemp, 0, "KEY", TempGUID))
      Next
      Utilities.Arrays.SortObjectCol(AryTaskDates, 0, AryTaskDates.Count - 1, "SortID")

      '-----------------------------------------
      ' BIND THE DATA TO GRID 
      '-----------------------------------------
      SkipRefresh = True
      ' SkipRefresh is raised and the handler detached while binding, so the new binding neither
      ' overwrites the saved position nor triggers a refresh.
      RemoveHandler GridEXDateRange.SelectionChanged, AddressOf GridEXDateRange_SelectionChanged
      GridEXDateRange.SetDataBinding(AryTaskDates, "")
      AddHandler GridEXDateRange.SelectionChanged, AddressOf GridEXDateRange_SelectionChanged
      ' When this is False, SkipRefresh stays True, so later selection changes are neither saved
      ' nor refreshed until something else clears the flag.
      If SetHandlerOnStarttp Then
        SkipRefresh = False
        BindSelectors = False
        Dim OutValue As String = PreferencesTLP.GetValue("CurrentDateRange")
        If Me.EntityViewMode = Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.Calendar Then
          ' In calendar view mode with this preference set to "TRUE", row 1 is selected in place
          ' of the saved position.
          If Me.PreferencesTLP.GetValue("Calendar.AlwaysStartupOnTodaysDate") = "TRUE" Then
            OutValue = "1"
          End If
        End If

        ' The row is set only when the grid has rows; an empty saved value selects row 0.
        If (Not GridEXDateRange.RowCount = 0) Then
          GridEXDateRange.Row = IIf(OutValue = String.Empty, 0, OutValue)
        Else

        End If

        ' Removing before adding leaves the handler attached only once, instead of adding a second
        ' subscription on top of the one made above.
        RemoveHandler GridEXDateRange.SelectionChanged, AddressOf GridEXDateRange_SelectionChanged
        AddHandler GridEXDateRange.SelectionChanged, AddressOf GridEXDateRange_SelectionChanged
      End If




    Catch ex As Exception
      Utilities.LogError.Write(ex, "BindDateRange : " & TypesFilename)
    End Try
  End Sub

  ''' <summary>
  ''' TableName only labels the log entry. The rows always come from the built-in defaults, and
  ''' nothing is read from a file.
  ''' </summary>
  Private Sub LoadXMLFile_DateRange(ByVal TableName As String)
    Try

      LoadXMLFile_DateRangeDefaults()

    Catch ex As Exception
      Utilities.LogError.Write(ex, "LoadXMLFile_DateRange : " & TableName)
      ' The GoTo reaches the same Return as the normal path, so a failure simply ends the method
      ' after logging.
      GoTo CleanUp1
    End Try
CleanUp1:
    Return
  End Sub

  ''' <summary>
  ''' Fills the date range Rules table with 19 fixed entries. Column2 and Key hold the same label,
  ''' and SortID runs from 1 to 19 to set their order; only "All Dates" starts enabled.
  ''' </summary>
  Private Sub LoadXMLFile_DateRangeDefaults()
    Try

      ' Clearing first keeps repeated binds from duplicating the 19 rows.
      Me.oDSTasksDates.Tables("Rules").Rows.Clear()
      Dim row As DataRow
      row = Me.oDSTasksDates.Tables("Rules").NewRow()
      row("Column2") = "All Dates"
      row("isEnabled") = True
      row("Key") = "All Dates"
      row("SortID") = 1
      Me.oDSTasksDates.Tables("Rules").Rows.Add(row)

      row = Me.oDSTasksDates.Tables("Rules").NewRow()
      row("Column2") = "Today"
      row("isEnabled") = False
      row("Key") = "Today"
      row("SortID") = 2
      Me.oDSTasksDates.Tables("Rules").Rows.Add(row)

      row = Me.oDSTasksDates.Tables("Rules").NewRow()
      row("Column2") = "Tomorrow"
      row("isEnabled") = False
      row("Key") = "Tomorrow"
      row("SortID") = 3
      Me.oDSTasksDates.Tables("Rules").Rows.Add(row)

      row = Me.oDSTasksDates.Tables("Rules").NewRow()
      row("Column2") = "Yesterday"
      row("isEnabled") = False
      row("Key") = "Yesterday"
      row("SortID") = 4
      Me.oDSTasksDates.Tables("Rules").Rows.Add(row)

      row = Me.oDSTasksDates.Tables("Rules").NewRow()
      row("Column2") = "Past"
      row("isEnabled") = False
      row("Key") = "Past"
      row("SortID") = 5
      Me.oDSTasksDates.Tables("Rules").Rows.Add(row)

      row = Me.oDSTasksDates.Tables("Rules").NewRow()
      row("Column2") = "Future"
      row("isEnabled") = False
      row("Key") = "Future"
      row("SortID") = 6
      Me.oDSTasksDates.Tables("Rules").Rows.Add(row)

      row = Me.oDSTasksDates.Tables("Rules").NewRow()
      row("Column2") = "Today and Future"
      row("isEnabled") = False
      row("Key") = "Today and Future"
      row("SortID") = 7
      Me.oDSTasksDates.Tables("Rules").Rows.Add(row)

      row = Me.oDSTasksDates.Tables("Rules").NewRow()
      row("Column2") = "Today and Next 7 days"
      row("isEnabled") = False
      row("Key") = "Today and Next 7 days"
      row("SortID") = 8
      Me.oDSTasksDates.Tables("Rules").Rows.Add(row)

      row = Me.oDSTasksDates.Tables("Rules").NewRow()
      row("Column2") = "Today and Next 30 days"
      row("isEnabled") = False
      row("Key") = "Today and Next 30 days"
      row("SortID") = 9
      Me.oDSTasksDates.Tables("Rules").Rows.Add(row)

      row = Me.oDSTasksDates.Tables("Rules").NewRow()
      row("Column2") = "Today and Last 7 days"
      row("isEnabled") = False
      row("Key") = "Today and Last 7 days"
      row("SortID") = 10
      Me.oDSTasksDates.Tables("Rules").Rows.Add(row)

      row = Me.oDSTasksDates.Tables("Rules").NewRow()
      row("Column2") = "Today and Last 30 days"
      row("isEnabled") = False
      row("Key") = "Today and Last 30 days"
      row("SortID") = 11
      Me.oDSTasksDates.Tables("Rules").Rows.Add(row)

      row = Me.oDSTasksDates.Tables("Rules").NewRow()
      row("Column2") = "Today and Past"
      row("isEnabled") = False
      row("Key") = "Today and Past"
      row("SortID") = 12
      Me.oDSTasksDates.Tables("Rules").Rows.Add(row)

      row = Me.oDSTasksDates.Tables("Rules").NewRow()
      row("Column2") = "Last Week"
      row("isEnabled") = False
      row("Key") = "Last Week"
      row("SortID") = 13
      Me.oDSTasksDates.Tables("Rules").Rows.Add(row)

      row = Me.oDSTasksDates.Tables("Rules").NewRow()
      row("Column2") = "Last Month"
      row("isEnabled") = False
      row("Key") = "Last Month"
      row("SortID") = 14
      Me.oDSTasksDates.Tables("Rules").Rows.Add(row)

      row = Me.oDSTasksDates.Tables("Rules").NewRow()
      row("Column2") = "Current Week"
      row("isEnabled") = False
      row("Key") = "Current Week"
      row("SortID") = 15
      Me.oDSTasksDates.Tables("Rules").Rows.Add(row)

      row = Me.oDSTasksDates.Tables("Rules").NewRow()
      row("Column2") = "Current Month"
      row("isEnabled") = False
      row("Key") = "Current Month"
      row("SortID") = 16
      Me.oDSTasksDates.Tables("Rules").Rows.Add(row)

      row = Me.oDSTasksDates.Tables("Rules").NewRow()
      row("Column2") = "Next Week"
      row("isEnabled") = False
      row("Key") = "Next Week"
      row("SortID") = 17
      Me.oDSTasksDates.Tables("Rules").Rows.Add(row)

      row = Me.oDSTasksDates.Tables("Rules").NewRow()
      row("Column2") = "Next Month"
      row("isEnabled") = False
      row("Key") = "Next Month"
      row("SortID") = 18
      Me.oDSTasksDates.Tables("Rules").Rows.Add(row)

      row = Me.oDSTasksDates.Tables("Rules").NewRow()
      ' This label must stay identical to the "Custom..." literal compared in the Click and
      ' SelectionChanged handlers, or the custom dialog would never open.
      row("Column2") = "Custom..."
      row("isEnabled") = False
      row("Key") = "Custom..."
      row("SortID") = 19
      Me.oDSTasksDates.Tables("Rules").Rows.Add(row)


    Catch ex As Exception
      Utilities.LogError.Write(ex, "LoadXMLFile_DateRangeDefaults")
      GoTo CleanUp1
    End Try
CleanUp1:
    Return
  End Sub

  ''' <summary>
  ''' Also wired to MouseDown. It opens the same shared menu as the date range grid but with every
  ''' item enabled, tagged with this grid's name.
  ''' </summary>
  Private Sub GridEXAvailUsers_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEXAvailUsers.MouseDown


    Dim Temp As Janus.Windows.GridEX.GridArea
    If e.Button = Windows.Forms.MouseButtons.Right Then


      Temp = GridEXAvailUsers.HitTest(e.X, e.Y)
      If Temp = Janus.Windows.GridEX.GridArea.GroupByBox Then
        Return
      ElseIf Temp = Janus.Windows.GridEX.GridArea.ColumnHeader Then
        Return
      Else
        mnuSelectAll.Enabled = Janus.Windows.UI.InheritableBoolean.True
        mnuSelectNone.Enabled = Janus.Windows.UI.InheritableBoolean.True
        mnuSelectorRefresh.Enabled = Janus.Windows.UI.InheritableBoolean.True

        mnuSelectAll.Tag = "GridEXAvailUsers"
        mnuSelectNone.Tag = "GridEXAvailUsers"
        mnuSelectorRefresh.Tag = "GridEXAvailUsers"

        ContextMenuDates.Show(Me)
      End If

    End If
  End Sub

  Private Sub GridEXAvailUsers_dblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEXAvailUsers.DoubleClick

  End Sub

  Private Sub GridEXAvailUsers_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEXAvailUsers.CellValueChanged

    Try

      ' Only changes in the checkbox selector column are acted on; edits to other cells are
      ' ignored.
      If e.Column.ActAsSelector = True Then

        Dim rowTemp As DataRow
        Dim TypeName As String
        Dim IsChecked As Boolean

        IsChecked = False
        ' The check state and the key are both read from the grid's current row, which is the row
        ' just toggled.
        IsChecked = GridEXAvailUsers.GetRow.IsChecked

        TypeName = Me.GridEXAvailUsers.GetRow.DataRow.Key
        ' Every Rules row whose Column2 equals the grid row's Key gets the new isEnabled value.
        For Each rowTemp In Me.oDSTasksAvailUsers.Tables("Rules").Rows
          If rowTemp("Column2") = TypeName Then
            rowTemp("isEnabled") = IsChecked
          End If
        Next rowTemp

        '-----------------------------------------
        ' update xml
        '-----------------------------------------
        Me.oDSTasksAvailUsers.WriteXml(Me.PreferencesTLP.xmlFileNameTaskAvailUsers, XmlWriteMode.WriteSchema)
        ' The file is written first and then rebound, so the grid reloads from the state that was
        ' just saved.
        BindAvailUsers(Me.PreferencesTLP.xmlFileNameTaskAvailUsers)
        ' ModifierKeys is compared for exact equality. Ctrl alone or Shift alone defers the
        ' refresh and sets NeedToRefreshAfterSelectingMultiples; no modifier, or Ctrl and Shift
        ' together, refreshes at once.
        If Windows.Forms.Control.ModifierKeys <> Windows.Forms.Keys.Control And Windows.Forms.Control.ModifierKeys <> Windows.Forms.Keys.Shift Then
          RefreshTaskListPlus()
        Else
          NeedToRefreshAfterSelectingMultiples = True
        End If
      End If

    Catch ex As Exception
      Utilities.LogError.Write(ex, "GridEXAvailUsers_CellValueChanged")
    End Try

  End Sub
  Private Sub GridEXAvailUsers_FormattingRow(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEXAvailUsers.FormattingRow

  End Sub

  Private Sub GridEXAvailUsers_LoadingRow(sender As Object, e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEXAvailUsers.LoadingRow
    If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
      ' The check mark mirrors the Enabled value of the bound object, exactly as in the date range
      ' grid.
      e.Row.IsChecked = CType(e.Row.DataRow, Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition).Enabled
    End If
  End Sub

  ''' <summary>
  ''' Reloads the available users data and binds it. TypesFilename is not used in this method; the
  ''' file comes from PreferencesTLP.xmlFileNameTaskAvailUsers.
  ''' </summary>
  Friend Sub BindAvailUsers(ByVal TypesFilename As String)

    Dim TempGUID As Guid
    Dim rowTemp As DataRow

    Try

      '-----------------------------------------
      ' LOAD THE DATA FROM XML FILE INTO DATASET
      '-----------------------------------------
      LoadXMLFile_TaskAvailUsers(Me.PreferencesTLP.xmlFileNameTaskAvailUsers)


      '-----------------------------------------
      ' PUT STATES INTO ARRAY LIST
      '-----------------------------------------
      AryTaskAvailUsers = New ArrayList()
      For Each rowTemp In Me.oDSTasksAvailUsers.Tables("Rules").Rows

        'Is Only Active Users on
        If PreferencesTLP.GetValue("Calendar.OnlyActiveUsers") = "TRUE" Then
          ' With the active-only preference on, each row's Key must be Guid text. Otherwise New
          ' Guid throws, the whole bind is abandoned and logged, and the grid keeps its previous
          ' binding.
          If Me.HostFramework.Users.GetUser(New Guid(rowTemp("Key").ToString)).Status = Act.Framework.Users.Status.Active Then
            AryTaskAvailUsers.Add(GridExFunctions.GridExBase(GridEXTypes, rowTemp, 0, "Column2", TempGUID))
          End If
        Else
          AryTaskAvailUsers.Add(GridExFunctions.GridExBase(GridEXTypes, rowTemp, 0, "Column2", TempGUID))
        End If

      Next
      ' Users are sorted by Key, unlike task types and date ranges, which are sorted by SortID.
      Utilities.Arrays.SortObjectCol(AryTaskAvailUsers, 0, AryTaskAvailUsers.Count - 1, "Key")


      '-----------------------------------------
      ' BIND THE DATA TO GRID MINIS
      '-----------------------------------------
      Me.GridEXAvailUsers.SetDataBinding(AryTaskAvailUsers, "")


    Catch ex As Exception
      Utilities.LogError.Write(ex, "BindAvailUsers")
    End Try


  End Sub

#End Region

End Class
