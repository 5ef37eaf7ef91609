' Drives the selector grids of the opportunity list control: a date-range picker, an
' available-users picker and an options grid, plus loading product rows. Each picker is backed by
' a "Rules" DataTable. Date ranges come from fixed defaults. Users are merged from Act! and a
' saved XML file. The rows are turned into grid objects, sorted and bound to a Janus GridEX.
' Choosing or checking an entry stores it in PreferencesOLP or the users XML file, then calls
' RefreshOpportunityListPlus; SkipRefresh and NeedToRefreshAfterSelectingMultiples hold that
' refresh back while binding or during Ctrl/Shift clicks. The users and options grids open one
' shared context menu, tagged with the name of the grid that opened it.
Imports Act.Framework.Opportunities
Imports Act.Framework.Teams
Imports Act.Framework.ActivityAvailUsers
Imports Janus.Windows.GridEX
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Act.Shared.Collections
Imports Act.Shared.Licensing

Partial Public Class UsrViewOpportunityList
  Inherits System.Windows.Forms.UserControl

#Region " DateRanges "

  '============================================================================================
  Private Sub GridEX_DateRange_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEXDateRange.Click

    Try

      ' A click only acts on the "Custom..." entry. Every other entry refreshes through
      ' SelectionChanged, which in turn ignores "Custom...".
      If GridEXDateRange.SelectedItems(0).GetRow.DataRow.key = "Custom..." Then

        ' The dialog opens on the range last saved in preferences. Date.Parse reads the same
        ' current-culture short-date text that ToShortDateString writes below, so the pair
        ' round-trips. A missing or unparsable value throws, and the error is logged without the
        ' dialog being shown.
        Dim dateRange As New frmDateRange(Date.Parse(PreferencesOLP.GetValue("CurrentDateRangeStart")), Date.Parse(PreferencesOLP.GetValue("CurrentDateRangeEnd")))
        If dateRange.ShowDialog() = Windows.Forms.DialogResult.OK Then

          ' Only an OK result stores the new dates and refreshes the list; Cancel leaves the
          ' previous custom range untouched.
          PreferencesOLP.SetValue("CurrentDateRangeStart", frmDateRange.Calendar1SelectedDate.ToShortDateString)
          PreferencesOLP.SetValue("CurrentDateRangeEnd", frmDateRange.Calendar2SelectedDate.ToShortDateString)

          RefreshOpportunityListPlus()

        End If

      End If

    Catch ex As Exception
      LogError.Write(ex, "GridEX_DateRange_Click")
    End Try
  End Sub
  '============================================================================================
  Private Sub GridEX_DateRange_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    ' This handler has no Handles clause. BindDateRange attaches it only after binding, so loading
    ' the grid cannot trigger it.
    Try

      If PreferencesOLP IsNot Nothing Then
        ' sender is late bound. Its row value is saved as "CurrentDateRange", which BindDateRange
        ' later converts back into an Integer row index on start-up.
        PreferencesOLP.SetValue("CurrentDateRange", sender.row)
      End If

      Dim flag As Boolean = False
      ' The inner Try leaves flag False when nothing is selected or the key lookup fails, so a
      ' missing selection never triggers a refresh.
      Try
        If Not GridEXDateRange.SelectedItems(0).GetRow.DataRow.key = "Custom..." Then
          flag = True
        End If
      Catch ex As Exception
      End Try

      ' Example: selecting "Today" while SkipRefresh is False refreshes the list. Selecting
      ' "Custom...", or any entry while SkipRefresh is True, only saves the row index.
      If flag And Not SkipRefresh Then
        '### now, refresh the opportunity list
        RefreshOpportunityListPlus()
      End If

    Catch ex As Exception
      LogError.Write(ex, "GridEX_DateRange_SelectionChanged")
    End Try
  End Sub

  '============================================================================================
  Private Sub GridEX_DateRange_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEXDateRange.CellValueChanged

  End Sub

  '============================================================================================
  Private Sub GridEX_DateRanges_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEXDateRange.FormattingRow

  End Sub

  '============================================================================================
  Private Sub GridEX_DateRange_LoadingRow(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEXDateRange.LoadingRow

    Try

      ' Only record rows are cast to myGridEXFormatCondition; group and header rows are skipped.
      ' The checkbox mirrors the object's Enabled value.
      If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
        e.Row.IsChecked = CType(e.Row.DataRow, GridExFunctions.myGridEXFormatCondition).Enabled
      End If

    Catch ex As Exception
      LogError.Write(ex, "GridEX_DateRange_LoadingRow : ")
    End Try

  End Sub

  '============================================================================================
  ''' <summary>
  ''' TypesFilename is only used in the error log text.
  ''' </summary>
  Public Sub BindDateRange(ByVal TypesFilename As String, ByVal SetHandlerOnStartUp As Boolean)

    Try

      ' Detaching first keeps SetDataBinding and the Row assignment below from raising
      ' SelectionChanged and refreshing mid-bind. The Finally re-attaches the handler even after
      ' an error, so repeated calls do not stack subscriptions.
      RemoveHandler GridEXDateRange.SelectionChanged, AddressOf GridEX_DateRange_SelectionChanged

      ' The rows always come from LoadXMLFile_DateRangeDefaults, which ignores the file name
      ' passed here.
      LoadXMLFile_DateRange(PreferencesOLP.xmlFileNameOpportunityDates)

      '### Convert DS to array
      AryOpportunityDates = New ArrayList
      For Each crow As DataRow In oDSTasksDates.Tables("Rules").Rows
        AryOpportunityDates.Add(GridExFunctions.GridExBase(GridEXDateRange, crow, 0, "KEY", Nothing))
      Next

      ' Sorting on SortID orders the list from 1 ("All Dates") to 19 ("Custom..."), whatever order
      ' the table rows were added in.
      Utilities.Arrays.SortObjectCol(AryOpportunityDates, 0, AryOpportunityDates.Count - 1, "SortID")

      ' When SetHandlerOnStartUp is False, SkipRefresh is still True after this call. Later
      ' selection changes then only save their row until something else clears the flag.
      SkipRefresh = True
      GridEXDateRange.SetDataBinding(AryOpportunityDates, "")

      If SetHandlerOnStartUp Then
        SkipRefresh = False
        BindSelectors = False
        Dim previouslySelected As String = PreferencesOLP.GetValue("CurrentDateRange")
        ' An empty preference selects row 0, which is "All Dates" after the sort. IIf evaluates
        ' both branches, and CType turns the stored text into the index; a non-numeric value
        ' throws and is logged.
        GridEXDateRange.Row = CType(IIf(previouslySelected = String.Empty, 0, previouslySelected), Integer)
      End If

    Catch ex As Exception
      LogError.Write(ex, "BindDateRange : " & TypesFilename)
    Finally
      AddHandler GridEXDateRange.SelectionChanged, AddressOf GridEX_DateRange_SelectionChanged
    End Try
  End Sub

  '============================================================================================
  Public Sub LoadXMLFile_DateRange(ByVal TableName As String)

    Try
      ' TableName appears only in the log text.
      LoadXMLFile_DateRangeDefaults()
    Catch ex As Exception
      LogError.Write(ex, "LoadXMLFile_DateRange : " & TableName)
      Return
    End Try

  End Sub

  '============================================================================================
  Public Sub LoadXMLFile_DateRangeDefaults()

    Try

      ' Clearing first means every call leaves exactly the nineteen fixed entries, with no
      ' duplicates from earlier calls.
      oDSTasksDates.Tables("Rules").Rows.Clear()

      Dim crow As DataRow

      If True Then
        crow = oDSTasksDates.Tables("Rules").NewRow
        ' Column2 is the display text and Key holds the same string. The handlers compare that Key
        ' text with "Custom...", and SortID fixes the position after sorting. Only this first
        ' entry starts with isEnabled True.
        crow("Column2") = "All Dates"
        crow("isEnabled") = True
        crow("Key") = "All Dates"
        crow("SortID") = 1
        oDSTasksDates.Tables("Rules").Rows.Add(crow)
      End If

      '#######################################################################
      If True Then
        crow = oDSTasksDates.Tables("Rules").NewRow
        crow("Column2") = "Today"
        crow("isEnabled") = False
        crow("Key") = "Today"
        crow("SortID") = 2
        oDSTasksDates.Tables("Rules").Rows.Add(crow)
      End If

      '#######################################################################
      If True Then
        crow = oDSTasksDates.Tables("Rules").NewRow
        crow("Column2") = "Tomorrow"
        crow("isEnabled") = False
        crow("Key") = "Tomorrow"
        crow("SortID") = 3
        oDSTasksDates.Tables("Rules").Rows.Add(crow)
      End If

      '#######################################################################
      If True Then
        crow = oDSTasksDates.Tables("Rules").NewRow
        crow("Column2") = "Yesterday"
        crow("isEnabled") = False
        crow("Key") = "Yesterday"
        crow("SortID") = 4
        oDSTasksDates.Tables("Rules").Rows.Add(crow)
      End If

      '#######################################################################
      If True Then
        crow = oDSTasksDates.Tables("Rules").NewRow
        crow("Column2") = "Past"
        crow("isEnabled") = False
        crow("Key") = "Past"
        crow("SortID") = 5
        oDSTasksDates.Tables("Rules").Rows.Add(crow)
      End If

      '#######################################################################
      If True Then
        crow = oDSTasksDates.Tables("Rules").NewRow
        crow("Column2") = "Future"
        crow("isEnabled") = False
        crow("Key") = "Future"
        crow("SortID") = 6
        oDSTasksDates.Tables("Rules").Rows.Add(crow)
      End If

      '#######################################################################
      If True Then
        crow = oDSTasksDates.Tables("Rules").NewRow
        crow("Column2") = "Today and Future"
        crow("isEnabled") = False
        crow("Key") = "Today and Future"
        crow("SortID") = 7
        oDSTasksDates.Tables("Rules").Rows.Add(crow)
      End If

      '#######################################################################
      If True Then
        crow = oDSTasksDates.Tables("Rules").NewRow
        crow("Column2") = "Today and Last 7 days"
        crow("isEnabled") = False
        crow("Key") = "Today and Last 7 days"
        crow("SortID") = 8
        oDSTasksDates.Tables("Rules").Rows.Add(crow)
      End If

      '#######################################################################
      If True Then
        crow = oDSTasksDates.Tables("Rules").NewRow
        crow("Column2") = "Today and Last 30 days"
        crow("isEnabled") = False
        crow("Key") = "Today and Last 30 days"
        crow("SortID") = 9
        oDSTasksDates.Tables("Rules").Rows.Add(crow)
      End If

      '#######################################################################
      If True Then
        crow = oDSTasksDates.Tables("Rules").NewRow
        crow("Column2") = "Today and Past"
        crow("isEnabled") = False
        crow("Key") = "Today and Past"
        crow("SortID") = 10
        oDSTasksDates.Tables("Rules").Rows.Add(crow)
      End If

      '#######################################################################
      If True Then
        crow = oDSTasksDates.Tables("Rules").NewRow
        crow("Column2") = "Last Week"
        crow("isEnabled") = False
        crow("Key") = "Last Week"
        crow("SortID") = 11
        oDSTasksDates.Tables("Rules").Rows.Add(crow)
      End If

      '#######################################################################
      If True Then
        crow = oDSTasksDates.Tables("Rules").NewRow
        crow("Column2") = "Last Month"
        crow("isEnabled") = False
        crow("Key") = "Last Month"
        crow("SortID") = 12
        oDSTasksDates.Tables("Rules").Rows.Add(crow)
      End If

      '#######################################################################
      If True Then
        crow = oDSTasksDates.Tables("Rules").NewRow
        crow("Column2") = "Current Week"
        crow("isEnabled") = False
        crow("Key") = "Current Week"
        crow("SortID") = 13
        oDSTasksDates.Tables("Rules").Rows.Add(crow)
      End If

      '#######################################################################
      If True Then
        crow = oDSTasksDates.Tables("Rules").NewRow
        crow("Column2") = "Current Month"
        crow("isEnabled") = False
        crow("Key") = "Current Month"
        crow("SortID") = 14
        oDSTasksDates.Tables("Rules").Rows.Add(crow)
      End If

      '#######################################################################
      If True Then
        crow = oDSTasksDates.Tables("Rules").NewRow
        crow("Column2") = "Current Quarter"
        crow("isEnabled") = False
        crow("Key") = "Current Quarter"
        crow("SortID") = 15
        oDSTasksDates.Tables("Rules").Rows.Add(crow)
      End If

      '#######################################################################
      If True Then
        crow = oDSTasksDates.Tables("Rules").NewRow
        crow("Column2") = "Next Week"
        crow("isEnabled") = False
        crow("Key") = "Next Week"
        crow("SortID") = 16
        oDSTasksDates.Tables("Rules").Rows.Add(crow)
      End If

      '#######################################################################
      If True Then
        crow = oDSTasksDates.Tables("Rules").NewRow
        crow("Column2") = "Next Month"
        crow("isEnabled") = False
        crow("Key") = "Next Month"
        crow("SortID") = 17
        oDSTasksDates.Tables("Rules").Rows.Add(crow)
      End If

      '#######################################################################
      If True Then
        crow = oDSTasksDates.Tables("Rules").NewRow
        crow("Column2") = "Next Quarter"
        crow("isEnabled") = False
        crow("Key") = "Next Quarter"
        crow("SortID") = 18
        oDSTasksDates.Tables("Rules").Rows.Add(crow)
      End If

      '#######################################################################
      If True Then
        crow = oDSTasksDates.Tables("Rules").NewRow
        ' This Key must stay spelled exactly as the click and selection handlers compare it.
        ' SortID 19 keeps it last in the list.
        crow("Column2") = "Custom..."
        crow("isEnabled") = False
        crow("Key") = "Custom..."
        crow("SortID") = 19
        oDSTasksDates.Tables("Rules").Rows.Add(crow)
      End If

    Catch ex As Exception
      LogError.Write(ex, "LoadXMLFile_DateRangeDefaults")
    End Try

  End Sub

#End Region
#Region " Activities "

  '============================================================================================
  Public Sub GridEX_AvailUsers_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEXAvailUsers.MouseDown

    ' Although the name says MouseUp, the Handles clause wires this to MouseDown. Only
    ' right-clicks outside the filter bar and the group-by box open the menu.
    If e.Button = MouseButtons.Right Then

      Dim hi As GridArea = GridEXAvailUsers.HitTest(e.X, e.Y)
      If hi = GridArea.FilterBar Then
        Return
      ElseIf hi = GridArea.GroupByBox Then
        Return
      End If

      '### check for teams
      If HostFramework.LicenseManager.ProductTier = ProductTier.Personal Then
        mnuSelectTeams.Visible = Janus.Windows.UI.InheritableBoolean.False
      Else
        mnuSelectTeams.Visible = Janus.Windows.UI.InheritableBoolean.True
        If HostFramework.Teams.Teams.Length = 0 Then
          mnuSelectTeams.Enabled = Janus.Windows.UI.InheritableBoolean.False
        Else

          mnuSelectTeams.Enabled = Janus.Windows.UI.InheritableBoolean.True
          ' The submenu is rebuilt on each right-click so it lists the current teams. Each command
          ' built from BaseTeamCommand carries the team name as Text, the description in TagString
          ' and the team ID in Tag, for BaseTeamsCommand_Click to read.
          mnuSelectTeams.Commands.Clear()

          For Each cTeam As Team In HostFramework.Teams.Teams

            Dim uc As New Janus.Windows.UI.CommandBars.UICommand(BaseTeamCommand)
            uc.Text = cTeam.Name
            uc.TagString = cTeam.Description
            uc.Tag = cTeam.ID
            mnuSelectTeams.Commands.Add(uc)
            AddHandler uc.Click, AddressOf BaseTeamsCommand_Click

          Next cTeam

        End If

      End If

      mnuSelectAll.Enabled = Janus.Windows.UI.InheritableBoolean.True
      mnuSelectNone.Enabled = Janus.Windows.UI.InheritableBoolean.True
      mnuSelectorRefresh.Enabled = Janus.Windows.UI.InheritableBoolean.True

      ' The Tag tells the shared menu handlers which grid opened ContextMenuDates.
      ' GridEX_Options_MouseDown shows the same menu under its own tag.
      mnuSelectAll.Tag = "GridEX_AvailUsers"
      mnuSelectNone.Tag = "GridEX_AvailUsers"
      mnuSelectorRefresh.Tag = "GridEX_AvailUsers"

      ContextMenuDates.Show(Me)

    End If
  End Sub


  '============================================================================================
  Private Sub GridEX_AvailUsers_dblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEXAvailUsers.DoubleClick

  End Sub

  '============================================================================================
  Private Sub GridEX_AvailUsers_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEXAvailUsers.CellValueChanged

    Try

      ' Only changes in the selector (checkbox) column are saved; edits to other cells are
      ' ignored.
      If e.Column.ActAsSelector Then

        Dim flag As Boolean = False

        '### Set corresponding rule flags at DS level
        flag = GridEXAvailUsers.GetRow.IsChecked

        ' The row object's Key is matched against Column2. Every Rules row with that name takes
        ' the new checked state, so duplicate names all change together.
        Dim colValue As String = GridEXAvailUsers.GetRow.DataRow.Key
        For Each cRow As DataRow In oDSTasksAvailUsers.Tables("Rules").Rows
          If cRow("Column2") = colValue Then
            cRow("isEnabled") = flag
          End If
        Next cRow
        ' The file must be written before rebinding, because BindAvailUsers reloads the rules from
        ' this same file.
        oDSTasksAvailUsers.WriteXml(PreferencesOLP.xmlFileNameOpportunityAvailUsers, XmlWriteMode.WriteSchema)

        Me.BindAvailUsers(PreferencesOLP.xmlFileNameOpportunityAvailUsers)

        ' A plain click refreshes at once. Ctrl alone or Shift alone defers the refresh through
        ' the flag. Holding Ctrl and Shift together gives Keys.Control Or Keys.Shift, which equals
        ' neither value, so that case refreshes at once too.
        If Control.ModifierKeys <> Keys.Control And Control.ModifierKeys <> Keys.Shift Then
          RefreshOpportunityListPlus()
        Else
          '### inability to refresh until after holding down SHIFT ot CTRL and clicking a selector- then let the OnKeyUp event refresh the opportunity list
          NeedToRefreshAfterSelectingMultiples = True
        End If

      End If

    Catch ex As Exception
      LogError.Write(ex, "GridEX_AvailUsers_CellValueChanged")
    End Try

  End Sub

  Private Sub GridEX_AvailUsers_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEXAvailUsers.FormattingRow
  End Sub

  Private Sub GridEX_AvailUsers_LoadingRow(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEXAvailUsers.LoadingRow

    ' Same rule as the date grid: only record rows take their checkbox from the object's Enabled
    ' value.
    If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
      e.Row.IsChecked = CType(e.Row.DataRow, GridExFunctions.myGridEXFormatCondition).Enabled
    End If
  End Sub

  '============================================================================================

  Public Sub BindAvailUsers(ByVal TypesFilename As String)

    Try

      ' TypesFilename is never read. The path always comes from PreferencesOLP.
      LoadXMLFile_TaskAvailUsers(PreferencesOLP.xmlFileNameOpportunityAvailUsers)

      AryTaskAvailUsers = New ArrayList
      For Each crow As DataRow In oDSTasksAvailUsers.Tables("Rules").Rows
        ' Each Rules row becomes a grid object keyed on "Column2". The sort then orders by that
        ' same Key, which is what CellValueChanged matches against Column2.
        AryTaskAvailUsers.Add(GridExFunctions.GridExBase(GridEXStatus, crow, 0, "Column2", Nothing))
      Next

      Utilities.Arrays.SortObjectCol(AryTaskAvailUsers, 0, AryTaskAvailUsers.Count - 1, "Key")
      GridEXAvailUsers.SetDataBinding(AryTaskAvailUsers, "")

    Catch ex As Exception
      LogError.Write(ex, "BindAvailUsers")
    End Try

  End Sub

  '============================================================================================
  Public Sub LoadXMLFile_TaskAvailUsers(ByVal TableName As String)

    Try

      oDSTasksAvailUsers.Tables("Rules").Rows.Clear()

      '### Create DS from Team Mates list in Act!
      If System.IO.File.Exists(TableName) Then
        ' Saved rows keep the user's earlier isEnabled choices; of those rows, only Key is
        ' refreshed from Act!.
        oDSTasksAvailUsers.ReadXml(TableName)
      End If

      Dim flag As Boolean = False

      ' For each user that Act! reports, the first saved row with the same name gets the current
      ' ContactId. AcceptChanges marks that row unchanged.
      For Each u As AvailUser In HostFramework.Activities.GetAvailUsers
        flag = False
        For Each t As DataRow In oDSTasksAvailUsers.Tables(0).Rows

          If t("Column2") = u.Name Then
            t("Key") = u.ContactId
            t.AcceptChanges()
            flag = True
            Exit For
          End If

        Next

        If Not flag Then
          Dim crow As DataRow = oDSTasksAvailUsers.Tables("Rules").NewRow
          crow("Column2") = u.Name
          ' New users start unchecked, except the signed-in user, who is matched by display name.
          ' On a first run with no saved file, only the current user's row is checked.
          crow("isEnabled") = (HostFramework.CurrentUser.DisplayName = u.Name)
          crow("Key") = u.ContactId
          oDSTasksAvailUsers.Tables("Rules").Rows.Add(crow)
        End If

      Next u

      '### Drop any rules not in the AvailUsers collection
      Dim arr As New ArrayList
      ' Stale rows are collected first and removed in a second loop. Removing them inside this
      ' index loop would shift the later rows and skip some.
      For CurIndex As Integer = 0 To oDSTasksAvailUsers.Tables(0).Rows.Count - 1 Step 1
        flag = False
        Dim t As DataRow = oDSTasksAvailUsers.Tables(0).Rows(CurIndex)
        For Each u As AvailUser In HostFramework.Activities.GetAvailUsers

          If t("Column2") = u.Name Then
            flag = True
            Exit For
          End If

        Next

        If Not flag Then
          arr.Add(oDSTasksAvailUsers.Tables(0).Rows(CurIndex))
        End If

      Next CurIndex


      For CurIndex As Integer = 0 To arr.Count - 1 Step 1
        oDSTasksAvailUsers.Tables(0).Rows.Remove(arr.Item(CurIndex))
      Next

      oDSTasksAvailUsers.Tables(0).AcceptChanges()

      ' The file is written only when at least one row remains. The rows are then cleared and
      ' re-read so the table holds what the file holds. If no rows remain and no file exists yet,
      ' ReadXml throws; the error is logged and the table stays empty.
      If oDSTasksAvailUsers.Tables("Rules").Rows.Count <> 0 Then
        oDSTasksAvailUsers.WriteXml(TableName, System.Data.XmlWriteMode.WriteSchema)
      End If
      oDSTasksAvailUsers.Tables("Rules").Rows.Clear()

      '### reload
      oDSTasksAvailUsers.ReadXml(TableName)

    Catch ex As Exception
      LogError.Write(ex, "LoadXMLFile_TaskAvailUsers")
    End Try

  End Sub

  '============================================================================================


#End Region

  '============================================================================================
  Public Sub LoadProductsFromACT(ByVal TableName As String)

    ' Merges Act! products into the Products table. Rows from the saved file are kept as loaded,
    ' or GetDataColumnsFromProductDatabase is called on the table when there is no file. Only
    ' products whose ID is not yet present are appended, and nothing is written back here.
    Try

      ' The table may not exist yet, which is why it is checked for Nothing before clearing.
      If oDSProducts.Tables("Products") IsNot Nothing Then
        oDSProducts.Tables("Products").Rows.Clear()
      End If

      If System.IO.File.Exists(TableName) Then
        oDSProducts.ReadXml(TableName)

      Else
        GetDataColumnsFromProductDatabase(oDSProducts.Tables("Products"))
      End If

      Dim flag As Boolean = False
      For Each cProduct As Product In CType(HostFramework.Products.GetProducts(Nothing), DataList)
        flag = False
        For Each crow As DataRow In oDSProducts.Tables("Products").Rows

          ' Matching is by ID only. A product already present keeps the values loaded from the
          ' file, even if its name or price in Act! has changed.
          If crow("ID") = cProduct.ID Then
            flag = True
            Exit For
          End If

        Next crow

        If Not flag Then
          Dim cCRow As DataRow = oDSProducts.Tables("Products").NewRow

          ' Every appended row starts at Position 0.
          cCRow("Position") = 0
          cCRow("Cost") = cProduct.Cost
          cCRow("CreateDate") = cProduct.CreateDate
          cCRow("EditDate") = cProduct.EditDate
          cCRow("ID") = cProduct.ID
          cCRow("ItemNumber") = cProduct.ItemNumber
          cCRow("Name") = cProduct.Name
          cCRow("Price") = cProduct.Price
          cCRow("Cost") = cProduct.Cost

          oDSProducts.Tables("Products").Rows.Add(cCRow)
        End If

      Next cProduct

    Catch ex As Exception
      LogError.Write(ex, "LoadXMLFile_Products")
    End Try

  End Sub

  '============================================================================================
  Public Sub GridEX_Options_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX_Options.MouseDown

    ' Same right-click rules as the users grid, but the Teams submenu is always hidden here.
    If e.Button = MouseButtons.Right Then


      Dim hi As GridArea = GridEX_Options.HitTest(e.X, e.Y)

      If hi = GridArea.FilterBar Then
        Return
      ElseIf hi = GridArea.GroupByBox Then
        Return
      End If
      '### enable/disable the MIs on the GridEX context menu
      mnuSelectAll.Enabled = Janus.Windows.UI.InheritableBoolean.True
      mnuSelectNone.Enabled = Janus.Windows.UI.InheritableBoolean.True
      mnuSelectorRefresh.Enabled = Janus.Windows.UI.InheritableBoolean.True
      mnuSelectTeams.Visible = Janus.Windows.UI.InheritableBoolean.False

      ' The "GridEX_Options" tag routes Select All, Select None and Refresh to this grid instead
      ' of the users grid.
      mnuSelectAll.Tag = "GridEX_Options"
      mnuSelectNone.Tag = "GridEX_Options"
      mnuSelectorRefresh.Tag = "GridEX_Options"

      ContextMenuDates.Show(Me)

    End If
  End Sub

  Private Sub GridEX_Options_dblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX_Options.DoubleClick

  End Sub

  Private Sub GridEX_Options_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX_Options.SelectionChanged

  End Sub


End Class
