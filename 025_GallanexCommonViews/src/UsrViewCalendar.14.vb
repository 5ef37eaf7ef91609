' Drives the filter grids beside the calendar: resources, priorities, activity types and users,
' plus an events section. Each grid follows one cycle: a Bind method loads a DataSet with a
' "Rules" table from an XML preferences file and binds one GridExBase object per row, and
' LoadingRow ticks each record from that object's Enabled property. When a box is ticked,
' CellValueChanged copies the check state into the row's "isEnabled" column, saves the DataSet
' with its schema, and refreshes the calendar unless Ctrl or Shift is held. The right-click
' handlers share one context menu, ContextMenuFilterPanels. Each handler writes its grid's name
' into the shared commands' Tag and switches which items are visible before showing the menu.
Imports Act.Framework
Imports Janus.Windows.GridEX
Imports System.Data
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.Activities
Imports Janus.Windows.UI.CommandBars
Imports Gallanex.Common.GridEx.GridExFunctions
Imports InheritableBoolean = Janus.Windows.UI.InheritableBoolean

Imports Janus.Windows.FilterEditor
Imports Gallanex.Common.GridEx
Imports System.IO
Partial Public Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl

#Region "Variables"
#End Region

    ''' <summary>
    ''' Right-click on the resources grid rebuilds the resource-set submenu from the "*.res" files
    ''' in the shared preference folder. It then aims the shared select, refresh and column commands
    ''' at this grid and shows the resource-related items.
    ''' </summary>
    Public Sub GridEX_Resources_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX_Resources.MouseUp
        Try
            ' Only a right-button release goes on; any other click leaves the menu alone.
            If e.Button <> MouseButtons.Right Then Exit Sub
            Dim ga As GridArea = GridEX_Resources.HitTest(e.X, e.Y)
            ' A right-click that lands in the grid's filter row shows no menu.
            If ga = GridArea.Filter Then Exit Sub
            Dim res As String = String.Empty

            res = PreferencesCVP.PreferenceFolderShared

            Dim dirInfo As New DirectoryInfo(res)
            ' If the folder cannot be read, GetFiles throws and the Catch below logs it, so the
            ' menu is not shown for that click.
            Dim files As FileInfo() = dirInfo.GetFiles("*.res")
            Dim NewCmd As UICommand

            ' The submenu is rebuilt on every right-click, so it is cleared first; otherwise each
            ' click would append another copy of every file.
            mnuSelectResourceSet.Commands.Clear()

            For Each aFile As FileInfo In files
                ' New commands are created from BaseTeamCommand, just as the team commands in the
                ' users menu are. The Click handler attached below is what separates resource sets
                ' from teams.
                NewCmd = New UICommand(BaseTeamCommand)
                ' The extension is dropped, e.g. "Sales.res" becomes "Sales".
                NewCmd.Text = Path.GetFileNameWithoutExtension(aFile.Name)
                ' Both TagString and Tag carry the full path of the .res file, while Text shows
                ' only its bare name.
                NewCmd.TagString = aFile.FullName
                NewCmd.Tag = aFile.FullName
                mnuSelectResourceSet.Commands.Add(NewCmd)
                AddHandler NewCmd.Click, AddressOf BaseResourcesCommand_Click
            Next

            mnuSelectAll.Enabled = InheritableBoolean.True
            mnuSelectNone.Enabled = InheritableBoolean.True
            mnuSelectorRefresh.Enabled = InheritableBoolean.True

            ' These Tag strings name the grid the shared commands act on. Every MouseUp handler
            ' here overwrites them, so they always refer to the grid that was right-clicked last.
            mnuSelectAll.Tag = "GridEX_Resources"
            mnuSelectNone.Tag = "GridEX_Resources"
            mnuSelectorRefresh.Tag = "GridEX_Resources"

            mnuMakeUniqColumns.Tag = "GridEX_Resources"
            mnuMakeSingleColumn.Tag = "GridEX_Resources"
            mnuMakeUniqColumns.Enabled = InheritableBoolean.True
            mnuMakeSingleColumn.Enabled = InheritableBoolean.True


            mnuActivityManager.Tag = "GridEX_Resources"
            ' The one manager command is reused by all grids; its Text, ImageIndex and Tag are
            ' reset on each right-click so it opens the matching manager.
            mnuActivityManager.Text = "Manage Resources..."
            mnuActivityManager.ImageIndex = 106
            mnuActivityManager.Enabled = InheritableBoolean.True

            ' Team items belong to the users grid and are hidden here, while the two resource-set
            ' items are shown only for this grid.
            mnuSelectTeams.Visible = InheritableBoolean.False
            mnuManageTeams.Visible = InheritableBoolean.False
            mnuUsersShowteams.Visible = InheritableBoolean.False
            mnuResourceSetBuilder.Visible = InheritableBoolean.True
            mnuSelectResourceSet.Visible = InheritableBoolean.True

            mnuManageTeams.Visible = InheritableBoolean.False

            ContextMenuFilterPanels.Show(Me)

        Catch ex As Exception
            LogError.Write(ex, "GridEX_Resources_MouseUp")
        End Try

    End Sub
    ''' <summary>
    ''' Double-clicking the resources grid calls OpenAbout with the "TabColumns" key.
    ''' </summary>
    Private Sub GridEX_Resources_dblClick(ByVal sender As Object, ByVal e As EventArgs) Handles GridEX_Resources.DoubleClick

        OpenAbout("TabColumns")
    End Sub

    ''' <summary>
    ''' Saves the tick state of a resources row and refreshes the calendar. Unlike the other grids,
    ''' rows are matched on the "Key" column rather than "Column2", and the grid is not rebound
    ''' afterwards.
    ''' </summary>
    Private Sub GridEX_Resources_CellValueChanged(ByVal sender As Object, ByVal e As ColumnActionEventArgs) Handles GridEX_Resources.CellValueChanged
        Try
            ' Only edits in the selector (checkbox) column are persisted; edits to other cells are
            ' ignored.
            If Not e.Column.ActAsSelector Then Exit Sub

            Dim Activated As Boolean = False

            ' GetRow returns the grid's current row, which is the row whose checkbox just changed.
            Activated = GridEX_Resources.GetRow.IsChecked
            Dim thiskey As String = GridEX_Resources.GetRow.DataRow.Key
            Dim therows As DataRow
            ' Every "Rules" row with a matching key is updated, so duplicate keys all change
            ' together. If no row matches, nothing changes, but the file is still rewritten.
            For Each therows In odsResouces.Tables("Rules").Rows
                If (therows("Key") = thiskey) Then
                    therows("isEnabled") = Activated
                End If
            Next

            ' Writing the schema as well keeps the column types when BindResourcesCalendar reads
            ' the same file back.
            Me.odsResouces.WriteXml(PreferencesCVP.xmlFileNameCalendarResources, XmlWriteMode.WriteSchema)

            ' The comparison is against the exact modifier value. With only Ctrl or only Shift
            ' held, the refresh is deferred. With Ctrl+Shift, ModifierKeys is Control Or Shift,
            ' which equals neither value, so the calendar refreshes at once.
            If Not System.Windows.Forms.Control.ModifierKeys = Keys.Control And Not System.Windows.Forms.Control.ModifierKeys = Keys.Shift Then
                RefreshCalendar()
            Else
                ' While the user ticks several rows with Ctrl or Shift held, each change only sets
                ' this flag, so the calendar is not redrawn for every box.
                NeedToRefreshAfterSelectingMultiples = True
            End If

        Catch ex As Exception
            LogError.Write(ex, "GridEX_Resources_CellValueChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Seeds each record's checkbox from the bound object's Enabled property. Group and other
    ''' non-record rows are skipped. A bound item that is not a myGridEXFormatCondition fails the
    ''' cast, and the error is logged.
    ''' </summary>
    Private Sub GridEX_Resources_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_Resources.LoadingRow
        Try
            If e.Row.RowType = RowType.Record Then
                e.Row.IsChecked = CType(e.Row.DataRow, Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition).Enabled
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_Resources_LoadingRow")
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the resource rules from XML and binds them to the grid in SortID order.
    ''' </summary>
    Private Sub BindResourcesCalendar()
        Try

            ' The field is replaced on every bind, so CellValueChanged always edits and saves the
            ' DataSet that was loaded last.
            odsResouces = LoadCalendarResourcesFromXML(HostFramework, PreferencesCVP.xmlFileNameCalendarResources)

            uiPanelResources.Text = "Resources"

            Dim NewRow As DataRow
            Dim AvailCols As New ArrayList
            Dim RowView As DataRowView
            Dim realID As Guid

            Dim TableView As New DataView
            TableView.Table = odsResouces.Tables("Rules")
            ' The sort goes through a DataView, so the grid is ordered by SortID while the table's
            ' own row order, which WriteXml saves, stays as loaded.
            TableView.Sort = "SortID"
            For Each RowView In TableView
                NewRow = RowView.Row
                AvailCols.Add(GridExBase(GridEX_Resources, NewRow, 0, "Column2", realID))
            Next

            ' The grid is bound to the ArrayList itself, with an empty DataMember, and LoadingRow
            ' runs as each record is created.
            GridEX_Resources.SetDataBinding(AvailCols, "")


        Catch ex As Exception
            LogError.Write(ex, "BindResourcesCalendar")
        End Try
    End Sub


#Region "Priorities Filter"
    ''' <summary>
    ''' Same menu setup as for resources, aimed at the priorities grid. Both the team items and the
    ''' resource-set items are hidden.
    ''' </summary>
    Public Sub GridEX_Priorities_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX_Priorities.MouseUp
        Try
            If e.Button <> MouseButtons.Right Then Exit Sub
            Dim ga As GridArea = GridEX_Priorities.HitTest(e.X, e.Y)
            If ga = GridArea.Filter Then Exit Sub

            mnuSelectAll.Enabled = InheritableBoolean.True
            mnuSelectNone.Enabled = InheritableBoolean.True
            mnuSelectorRefresh.Enabled = InheritableBoolean.True
            mnuSelectAll.Tag = "GridEX_Priorities"
            mnuSelectNone.Tag = "GridEX_Priorities"
            mnuSelectorRefresh.Tag = "GridEX_Priorities"
            mnuMakeUniqColumns.Tag = "GridEX_Priorities"
            mnuMakeSingleColumn.Tag = "GridEX_Priorities"
            mnuMakeUniqColumns.Enabled = InheritableBoolean.True
            mnuMakeSingleColumn.Enabled = InheritableBoolean.True


            mnuActivityManager.Tag = "GridEX_Priorities"
            mnuActivityManager.ImageIndex = 108
            mnuActivityManager.Text = "Manage Priorities..."
            mnuActivityManager.Enabled = InheritableBoolean.True

            mnuSelectTeams.Visible = InheritableBoolean.False
            mnuManageTeams.Visible = InheritableBoolean.False
            mnuUsersShowteams.Visible = InheritableBoolean.False
            mnuResourceSetBuilder.Visible = InheritableBoolean.False
            mnuSelectResourceSet.Visible = InheritableBoolean.False
            ' Only this handler sets this item visible; none of the other handlers here change its
            ' visibility.
            mnuMakeSingleColumn.Visible = InheritableBoolean.True

            ContextMenuFilterPanels.Show(Me)

        Catch ex As Exception
            LogError.Write(ex, "GridEX_Priorities_MouseUp")
        End Try
    End Sub

    Private Sub GridEX_Priorities_dblClick(ByVal sender As Object, ByVal e As EventArgs) Handles GridEX_Priorities.DoubleClick
    End Sub

    ''' <summary>
    ''' Saves the tick state of a priorities row, matched on "Column2", then rebinds the grid from
    ''' the saved file and refreshes the calendar.
    ''' </summary>
    Private Sub GridEX_Priorities_CellValueChanged(ByVal sender As Object, ByVal e As ColumnActionEventArgs) Handles GridEX_Priorities.CellValueChanged
        Try
            If Not e.Column.ActAsSelector Then Exit Sub

            Dim Activated As Boolean = False

            Activated = GridEX_Priorities.GetRow.IsChecked
            Dim thiskey As String = GridEX_Priorities.GetRow.DataRow.Key
            ' Each matching row is updated, so rows that share a Column2 value toggle together.
            For Each therows As DataRow In odsPriorities.Tables("Rules").Rows
                If therows("Column2") = thiskey Then therows("isEnabled") = Activated
            Next

            Me.odsPriorities.WriteXml(PreferencesCVP.xmlFileNameCalendarPriorities, XmlWriteMode.WriteSchema)
            ' BindPriorities reads the file again, so the write above must come first; otherwise
            ' the rebuilt grid would show the old check state.
            BindPriorities()
            If Not System.Windows.Forms.Control.ModifierKeys = Keys.Control And Not System.Windows.Forms.Control.ModifierKeys = Keys.Shift Then
                RefreshCalendar()
            Else
                NeedToRefreshAfterSelectingMultiples = True
            End If

        Catch ex As Exception
            LogError.Write(ex, "Calendar_Priorities_CellValueChanged  ")
        End Try
    End Sub

    Private Sub GridEX_Priorities_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_Priorities.FormattingRow
    End Sub

    ''' <summary>
    ''' Same checkbox seeding as for resources, from each bound object's Enabled value.
    ''' </summary>
    Private Sub GridEX_Priorities_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_Priorities.LoadingRow
        Try
            If e.Row.RowType = RowType.Record Then
                e.Row.IsChecked = CType(e.Row.DataRow, Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition).Enabled
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_Priorities_LoadingRow")
        End Try
    End Sub

    ''' <summary>
    ''' Loads the priorities from XML and builds one bound object per row. Unlike resources, it
    ''' sorts after conversion.
    ''' </summary>
    Friend Sub BindPriorities()
        Try

            odsPriorities = LoadCalendarPrioritiesFromXML(HostFramework, PreferencesCVP.xmlFileNameCalendarPriorities)


            Dim NewRow As DataRow
            Dim AvailCols As New ArrayList
            Dim realID As Guid
            For Each NewRow In odsPriorities.Tables("Rules").Rows
                AvailCols.Add(GridExBase(GridEX_Priorities, NewRow, 0, "Column2", realID))
            Next

            ' Sorts the built objects by their SortID over the whole list, from index 0 to Count -
            ' 1, before binding.
            Arrays.SortObjectCol(AvailCols, 0, AvailCols.Count - 1, "SortID")

            GridEX_Priorities.SetDataBinding(AvailCols, "")

        Catch ex As Exception
            LogError.Write(ex, "BindPrioritiesCalendar")
        End Try
    End Sub

#End Region

#Region "Events Selector"
    ''' <summary>
    ''' The handlers in this region have no Handles clause, so they run only if they are attached
    ''' with AddHandler.
    ''' </summary>
    Public Sub GridEX_Events_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try

        Catch ex As Exception
            LogError.Write(ex, "GridEX_Events_MouseUp")
        End Try
    End Sub

    Private Sub GridEX_Events_dblClick(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    Private Sub GridEX_Events_CellValueChanged(ByVal sender As Object, ByVal e As ColumnActionEventArgs)
        Try

        Catch ex As Exception
            LogError.Write(ex, "Calendar_Types_CellValueChanged : ")
        End Try
    End Sub

    Private Sub GridEX_Events_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs)
    End Sub

    ''' <summary>
    ''' Seeds the checkbox in the same way as the other grids, if this handler is attached to a
    ''' grid.
    ''' </summary>
    Private Sub GridEX_Events_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs)
        Try
            If e.Row.RowType = RowType.Record Then
                e.Row.IsChecked = CType(e.Row.DataRow, Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition).Enabled
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_Events_LoadingRow : ")
        End Try
    End Sub

    Public Sub BindEventsCalendar()
        Try

        Catch ex As Exception
            LogError.Write(ex, "BindEventsCalendar")
        End Try
    End Sub

#End Region

#Region "Types"

    ''' <summary>
    ''' Right-click menu for the activity types grid: the shared commands are tagged "GridEX_Types",
    ''' and the manager command becomes "Manage Activity Types..." with image 105.
    ''' </summary>
    Public Sub GridEX_Types_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX_Types.MouseUp
        Try
            If e.Button <> MouseButtons.Right Then Exit Sub
            Dim ga As GridArea = GridEX_Types.HitTest(e.X, e.Y)
            If ga = GridArea.Filter Then Exit Sub

            mnuSelectAll.Enabled = InheritableBoolean.True
            mnuSelectNone.Enabled = InheritableBoolean.True
            mnuSelectorRefresh.Enabled = InheritableBoolean.True
            mnuSelectAll.Tag = "GridEX_Types"
            mnuSelectNone.Tag = "GridEX_Types"
            mnuSelectorRefresh.Tag = "GridEX_Types"
            mnuMakeUniqColumns.Tag = "GridEX_Types"
            mnuMakeSingleColumn.Tag = "GridEX_Types"
            mnuMakeUniqColumns.Enabled = InheritableBoolean.True
            mnuMakeSingleColumn.Enabled = InheritableBoolean.True


            mnuActivityManager.Tag = "GridEX_Types"
            mnuActivityManager.ImageIndex = 105
            mnuActivityManager.Text = "Manage Activity Types..."
            mnuActivityManager.Enabled = InheritableBoolean.True

            mnuSelectTeams.Visible = InheritableBoolean.False
            mnuManageTeams.Visible = InheritableBoolean.False
            mnuUsersShowteams.Visible = InheritableBoolean.False
            ' The resource-set and team items are hidden, so none of them stay visible after
            ' another grid was right-clicked.
            mnuResourceSetBuilder.Visible = InheritableBoolean.False
            mnuSelectResourceSet.Visible = InheritableBoolean.False

            ContextMenuFilterPanels.Show(Me)


        Catch ex As Exception
            LogError.Write(ex, "GridEX_Types_MouseUp")
        End Try
    End Sub

    Private Sub GridEX_Types_dblClick(ByVal sender As Object, ByVal e As EventArgs) Handles GridEX_Types.DoubleClick

    End Sub

    ''' <summary>
    ''' Saves the tick state of an activity type, matched on "Column2", writes the file, rebinds the
    ''' grid from it, then refreshes the calendar or defers the refresh while Ctrl or Shift is held.
    ''' </summary>
    Private Sub GridEX_Types_CellValueChanged(ByVal sender As Object, ByVal e As ColumnActionEventArgs) Handles GridEX_Types.CellValueChanged
        Try
            If Not e.Column.ActAsSelector Then Exit Sub

            Dim Activated As Boolean = False

            Activated = GridEX_Types.GetRow.IsChecked
            Dim thiskey As String = GridEX_Types.GetRow.DataRow.Key
            For Each therow As DataRow In odsTypes.Tables("Rules").Rows
                If therow("Column2") = thiskey Then therow("isEnabled") = Activated
            Next

            ' Saved before BindTypes runs, because BindTypes reloads from this same file.
            Me.odsTypes.WriteXml(PreferencesCVP.xmlFileNameCalendarTypes, XmlWriteMode.WriteSchema)
            BindTypes()

            If Not System.Windows.Forms.Control.ModifierKeys = Keys.Control And Not System.Windows.Forms.Control.ModifierKeys = Keys.Shift Then
                RefreshCalendar()
            Else
                NeedToRefreshAfterSelectingMultiples = True
            End If

        Catch ex As Exception
            LogError.Write(ex, "Calendar_Types_CellValueChanged : ")
        End Try
    End Sub

    Private Sub GridEX_Types_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_Types.FormattingRow
    End Sub


    Private Sub GridEX_Types_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_Types.LoadingRow
        Try
            If e.Row.RowType = RowType.Record Then
                e.Row.IsChecked = CType(e.Row.DataRow, Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition).Enabled
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_Types_LoadingRow : ")
        End Try
    End Sub

    ''' <summary>
    ''' Loads activity types from XML and binds them in SortID order, the same way BindPriorities
    ''' does.
    ''' </summary>
    Friend Sub BindTypes()
        Try

            odsTypes = LoadActivityTypesFromXML(HostFramework, PreferencesCVP.xmlFileNameCalendarTypes, True)


            Dim NewRow As DataRow
            Dim AvailCols As New ArrayList
            Dim realID As Guid
            For Each NewRow In odsTypes.Tables("Rules").Rows
                AvailCols.Add(GridExBase(GridEX_Types, NewRow, 0, "Column2", realID))
            Next

            Arrays.SortObjectCol(AvailCols, 0, AvailCols.Count - 1, "SortID")

            GridEX_Types.SetDataBinding(AvailCols, "")

        Catch ex As Exception
            LogError.Write(ex, "BindTypes")
        End Try
    End Sub

#End Region


    ''' <summary>
    ''' Right-click menu for the users grid. This is the only handler here that builds the team
    ''' submenu, and it shows the manage-teams item.
    ''' </summary>
    Public Sub GridEX_AvailUsers_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEx_Users.MouseUp
        Try

            If e.Button <> MouseButtons.Right Then Exit Sub
            Dim ga As GridArea = GridEx_Users.HitTest(e.X, e.Y)
            If ga = GridArea.Filter Then Exit Sub

            ' The team submenu is filled only outside the Basic tier, and only when at least one
            ' team exists. With zero teams the item is disabled and its earlier commands are left
            ' in place.
            If HostFramework.LicenseManager.ProductTier = Act.Shared.Licensing.ProductTier.Basic Then
                Me.mnuSelectTeams.Visible = Janus.Windows.UI.InheritableBoolean.False
            Else
                mnuSelectTeams.Visible = InheritableBoolean.True

                If HostFramework.Teams.Teams.Length = 0 Then
                    Me.mnuSelectTeams.Enabled = Janus.Windows.UI.InheritableBoolean.False
                Else
                    Me.mnuSelectTeams.Enabled = Janus.Windows.UI.InheritableBoolean.True

                    ' Cleared before the rebuild so the team list matches the current teams and
                    ' does not grow on each right-click.
                    mnuSelectTeams.Commands.Clear()

                    Dim NewCmd As Janus.Windows.UI.CommandBars.UICommand
                    Dim ChildTeam As Act.Framework.Teams.Team
                    For Each ChildTeam In HostFramework.Teams.Teams
                        NewCmd = New Janus.Windows.UI.CommandBars.UICommand(BaseTeamCommand)
                        ' The label shows the roster size; for example, a team named "Support"
                        ' with 3 members reads "Support (3)".
                        NewCmd.Text = ChildTeam.Name & " (" & ChildTeam.Roster.Length.ToString & ")"
                        NewCmd.TagString = ChildTeam.Description
                        ' Tag holds the team ID and TagString holds its description, for use by
                        ' BaseTeamsCommand_Click.
                        NewCmd.Tag = ChildTeam.ID
                        mnuSelectTeams.Commands.Add(NewCmd)
                        AddHandler NewCmd.Click, AddressOf BaseTeamsCommand_Click
                    Next
                End If
            End If

            mnuSelectAll.Enabled = InheritableBoolean.True
            mnuSelectNone.Enabled = InheritableBoolean.True
            mnuSelectorRefresh.Enabled = InheritableBoolean.True

            mnuSelectAll.Tag = "GridEX_AvailUsers"
            mnuSelectNone.Tag = "GridEX_AvailUsers"
            mnuSelectorRefresh.Tag = "GridEX_AvailUsers"

            mnuMakeUniqColumns.Tag = "GridEX_AvailUsers"
            mnuMakeSingleColumn.Tag = "GridEX_AvailUsers"
            mnuMakeUniqColumns.Enabled = InheritableBoolean.True
            mnuMakeSingleColumn.Enabled = InheritableBoolean.True


            mnuActivityManager.Tag = "GridEX_AvailUsers"
            mnuActivityManager.ImageIndex = 70
            mnuActivityManager.Text = "Manage Users..."
            mnuActivityManager.Enabled = InheritableBoolean.True

            mnuSelectTeams.Visible = InheritableBoolean.True
            ' The users grid is the only one here that makes the manage-teams item visible.
            mnuManageTeams.Visible = InheritableBoolean.True
            mnuUsersShowteams.Visible = InheritableBoolean.False
            mnuResourceSetBuilder.Visible = InheritableBoolean.False
            mnuSelectResourceSet.Visible = InheritableBoolean.False

            ContextMenuFilterPanels.Show(Me)

        Catch ex As Exception
            LogError.Write(ex, "GridEX_AvailUsers_MouseUp")
        End Try
    End Sub

    Private Sub GridEX_AvailUsers_dblClick(ByVal sender As Object, ByVal e As EventArgs) Handles GridEx_Users.DoubleClick

    End Sub

    ''' <summary>
    ''' Saves the tick state of a user row, matched on "Column2", then rebinds through
    ''' BindAvailUsersCalendar after the write. The calendar refreshes unless Ctrl or Shift alone is
    ''' held.
    ''' </summary>
    Private Sub GridEX_AvailUsers_CellValueChanged(ByVal sender As Object, ByVal e As ColumnActionEventArgs) Handles GridEx_Users.CellValueChanged
        Try
            If Not e.Column.ActAsSelector Then Exit Sub

            Dim Activated As Boolean = False

            Activated = GridEx_Users.GetRow.IsChecked
            Dim thiskey As String = GridEx_Users.GetRow.DataRow.Key
            ' Each matching row is updated; if none match, the file is still rewritten unchanged.
            For Each therow As DataRow In odsAvailUsers.Tables("Rules").Rows
                If therow("Column2") = thiskey Then therow("isEnabled") = Activated
            Next

            Me.odsAvailUsers.WriteXml(PreferencesCVP.xmlFileNameCalendarAvailUsers, XmlWriteMode.WriteSchema)
            BindAvailUsersCalendar()

            If Not System.Windows.Forms.Control.ModifierKeys = Keys.Control And Not System.Windows.Forms.Control.ModifierKeys = Keys.Shift Then
                RefreshCalendar()
            Else
                NeedToRefreshAfterSelectingMultiples = True
            End If

        Catch ex As Exception
            LogError.Write(ex, "Calendar_AvailUsers_CellValueChanged")
        End Try
    End Sub

    Private Sub GridEX_AvailUsers_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEx_Users.FormattingRow
    End Sub

    ''' <summary>
    ''' Ticks each user record from its bound object's Enabled value; non-record rows keep their
    ''' default state.
    ''' </summary>
    Private Sub GridEX_AvailUsers_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEx_Users.LoadingRow
        Try
            If e.Row.RowType = RowType.Record Then
                e.Row.IsChecked = CType(e.Row.DataRow, Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition).Enabled
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_AvailUsers_LoadingRow")
        End Try
    End Sub

End Class
