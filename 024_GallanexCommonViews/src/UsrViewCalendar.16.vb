' Lets the calendar control's three selector grids (available users, calendar options and filters)
' drive the schedule from rule sets stored as XML files. Each Bind method reloads its DataSet from
' the file, turns every row of the "Rules" table into a grid item through GridExBase, sorts the
' items and binds them. Ticking a row's selector writes isEnabled back into the DataSet, saves the
' file with its schema, rebinds and then refreshes the calendar or defers the refresh. The Options
' and Filters grids share one context menu, and each click tags that menu's items with the grid's
' name.
Imports Act.Framework.Users
Imports Janus.Windows.UI
Imports Janus.Windows.GridEX
Imports Janus.Windows.Schedule

Imports Act.Framework

Imports Gallanex.Common.Classes
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities

Imports Janus.Windows

Partial Public Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl


#Region "  Variable Declarations "


#End Region

    ''' <summary>
    ''' Runs only for the selector column. It copies the clicked row's checked state to every Rules
    ''' row whose Column2 equals the grid item's Key, matching the "Column2" argument the users grid
    ''' is bound with. It then persists the change, rebinds, and refreshes the calendar.
    ''' </summary>
    Private Sub GridEX_AvailUsers_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEx_Users.CellValueChanged
        Try
            If e.Column.ActAsSelector = True Then
                Dim myisChecked As Boolean = False
                myisChecked = GridEx_Users.GetRow.IsChecked
                Dim myRowKey As String
                myRowKey = GridEx_Users.GetRow.DataRow.Key
                For Each row As DataRow In odsAvailUsers.Tables("Rules").Rows
                    If row("Column2") = myRowKey Then
                        row("isEnabled") = myisChecked
                    End If
                Next

                ' The save must come before BindAvailUsersCalendar, because that method reloads
                ' the DataSet from this file. If the order were reversed, the reload would discard
                ' the change just made.
                odsAvailUsers.WriteXml(PreferencesCVP.xmlFileNameCalendarAvailUsers, XmlWriteMode.WriteSchema)
                BindAvailUsersCalendar()

                ' The refresh is deferred only when Control alone or Shift alone is held. With no
                ' modifier, or with both held, the calendar refreshes at once.
                If ModifierKeys <> Keys.Control And ModifierKeys <> Keys.Shift Then
                    RefreshCalendar()
                Else
                    ' Records that a refresh is owed, so the calendar is not rebuilt on each click
                    ' while several rows are being checked in a row.
                    NeedToRefreshAfterSelectingMultiples = True
                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "Calendar_AvailUsers_CellValueChanged")
        End Try
    End Sub
    Private Sub GridEX_AvailUsers_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEx_Users.FormattingRow
    End Sub
    ''' <summary>
    ''' Gives each record row its checkbox state from the bound item's Enabled value. If an item is
    ''' not a myGridEXFormatCondition, the cast throws and the error is only logged.
    ''' </summary>
    Private Sub GridEX_AvailUsers_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEx_Users.LoadingRow
        Try
            If e.Row.RowType = RowType.Record Then
                e.Row.IsChecked = DirectCast(e.Row.DataRow, GridExFunctions.myGridEXFormatCondition).Enabled
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_AvailUsers_LoadingRow")
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the users grid from the XML file. When the "Calendar.OnlyActiveUsers" preference is
    ''' "TRUE", only users whose framework Status is Allowed are added. A Key that is not a valid
    ''' Guid throws, which stops the whole binding, so the grid keeps its previous data.
    ''' </summary>
    Friend Sub BindAvailUsersCalendar()
        Try
            odsAvailUsers = Activities.LoadCalendarAvailUsersFromXML(HostFramework, PreferencesCVP.xmlFileNameCalendarAvailUsers)
            Dim arraylist As New ArrayList
            For Each orow As DataRow In odsAvailUsers.Tables("Rules").Rows
                ' The preference is read again for every row, and it must equal "TRUE" exactly in
                ' that case for the filter to apply.
                If PreferencesCVP.GetValue("Calendar.OnlyActiveUsers") = "TRUE" Then
                    Dim currentUser As User = HostFramework.Users.GetUser(New Guid(orow("Key").ToString))
                    If currentUser.Status = Status.Allowed Then
                        arraylist.Add(Gallanex.Common.GridEx.GridExFunctions.GridExBase(GridEX_Types, orow, 0, "Column2", New Guid(orow("Key").ToString)))
                    End If
                Else
                    arraylist.Add(Gallanex.Common.GridEx.GridExFunctions.GridExBase(GridEX_Types, orow, 0, "Column2", New Guid(orow("Key").ToString)))
                End If
            Next
            ' Sorts the whole list in place by the item's Key before binding; the Options and
            ' Filters lists are sorted by SortID instead.
            Gallanex.Common.Utilities.Arrays.SortObjectCol(arraylist, 0, arraylist.Count - 1, "Key")
            GridEx_Users.SetDataBinding(arraylist, "")
        Catch ex As Exception
            LogError.Write(ex, "BindAvailUsersCalendar")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the shared context menu set up for the Options grid on a right mouse button press.
    ''' Clicks on the body or the header do nothing, so the menu appears only for other grid areas.
    ''' </summary>
    Public Sub GridEX_Options_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX_Options.MouseDown
        Try
            If e.Button = MouseButtons.Right Then
                Select Case GridEX_Options.HitTest(e.X, e.Y)
                    Case GridArea.BodyArea
                    Case GridArea.Header
                    Case Else
                        ' Select All and Select None are disabled for options, while Refresh stays
                        ' enabled. The Tag values tell the shared menu handlers which grid the
                        ' command applies to.
                        mnuSelectAll.Enabled = Janus.Windows.UI.InheritableBoolean.False
                        mnuSelectNone.Enabled = Janus.Windows.UI.InheritableBoolean.False
                        mnuSelectorRefresh.Enabled = Janus.Windows.UI.InheritableBoolean.True
                        mnuSelectAll.Tag = "GridEX_Options"
                        mnuSelectNone.Tag = "GridEX_Options"
                        mnuSelectorRefresh.Tag = "GridEX_Options"

                        mnuMakeUniqColumns.Tag = ""
                        mnuMakeSingleColumn.Tag = ""
                        mnuMakeUniqColumns.Enabled = Janus.Windows.UI.InheritableBoolean.False
                        mnuMakeSingleColumn.Enabled = Janus.Windows.UI.InheritableBoolean.False

                        mnuActivityManager.Tag = "GridEX_Options"
                        mnuActivityManager.ImageIndex = 49
                        mnuActivityManager.Text = "Manage Options..."
                        mnuActivityManager.Enabled = Janus.Windows.UI.InheritableBoolean.True

                        ' Hides the team and resource-set items for this grid. The Filters menu
                        ' code does not set their visibility, so it carries over from whichever
                        ' handler last set it.
                        mnuSelectTeams.Visible = Janus.Windows.UI.InheritableBoolean.False
                        mnuManageTeams.Visible = Janus.Windows.UI.InheritableBoolean.False
                        mnuUsersShowteams.Visible = Janus.Windows.UI.InheritableBoolean.False
                        mnuResourceSetBuilder.Visible = Janus.Windows.UI.InheritableBoolean.False
                        mnuSelectResourceSet.Visible = Janus.Windows.UI.InheritableBoolean.False

                        ContextMenuFilterPanels.Show(Me)
                End Select
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_Options_MouseDown")
        End Try
    End Sub
    Private Sub GridEX_Options_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX_Options.SelectionChanged
    End Sub
    ''' <summary>
    ''' Works like the users handler, but it matches Rules rows on "Key" and persists to the options
    ''' file. Only Control defers the refresh here; Shift alone refreshes at once.
    ''' </summary>
    Private Sub GridEX_Options_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX_Options.CellValueChanged
        Try
            If e.Column.ActAsSelector = True Then
                Dim myisChecked As Boolean = False
                myisChecked = GridEX_Options.GetRow.IsChecked
                Dim myRowKey As String
                myRowKey = GridEX_Options.GetRow.DataRow.Key
                For Each row As DataRow In oDSCalendarOptions.Tables("Rules").Rows
                    If row("Key") = myRowKey Then
                        row("isEnabled") = myisChecked
                    End If
                Next

                oDSCalendarOptions.WriteXml(PreferencesCVP.xmlFileNameCalendarOptions, XmlWriteMode.WriteSchema)
                BindOptionsCalendar()

                If ModifierKeys <> Keys.Control Then
                    RefreshCalendar()
                Else
                    NeedToRefreshAfterSelectingMultiples = True
                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "GridEX_Options_CellValueChanged")
        End Try
    End Sub
    Private Sub GridEX_Options_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_Options.FormattingRow
    End Sub
    ''' <summary>
    ''' Sets each option row's checkbox from its item's Enabled value, the same way the other grids
    ''' do.
    ''' </summary>
    Private Sub GridEX_Options_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_Options.LoadingRow
        Try
            If e.Row.RowType = RowType.Record Then
                e.Row.IsChecked = DirectCast(e.Row.DataRow, GridExFunctions.myGridEXFormatCondition).Enabled
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_Options_LoadingRow")
        End Try
    End Sub
    ''' <summary>
    ''' Reloads the options from XML and mirrors each option's state into the preferences under the
    ''' name held in Column2. For example, isEnabled True becomes "True".ToUpper, which is "TRUE",
    ''' the form that GetValue comparisons such as the one in BindAvailUsersCalendar test for.
    ''' </summary>
    Public Sub BindOptionsCalendar()
        Try
            oDSCalendarOptions = Activities.LoadCalendarOptionsFromXML(HostFramework, PreferencesCVP.xmlFileNameCalendarOptions)

            Dim arraylist As New ArrayList
            Dim newGuid As Guid
            For Each orow As DataRow In oDSCalendarOptions.Tables("Rules").Rows
                ' This runs on every rebind, including the one after each checkbox change, so the
                ' preferences follow the grid.
                PreferencesCVP.SetValue(orow("Column2"), orow("isEnabled").ToString.ToUpper)
                arraylist.Add(Gallanex.Common.GridEx.GridExFunctions.GridExBase(GridEX_Options, orow, 0, "KEY", newGuid))
            Next
            Gallanex.Common.Utilities.Arrays.SortObjectCol(arraylist, 0, arraylist.Count - 1, "SortID")
            GridEX_Options.SetDataBinding(arraylist, "")
        Catch ex As Exception
            LogError.Write(ex, "BindCalendarOptions")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the shared context menu for the Filters grid on a right-button release anywhere except
    ''' the header. Unlike the Options menu, this includes the body, and Select All and Select None
    ''' are enabled.
    ''' </summary>
    Public Sub GridEX_Filters_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX_Filters.MouseUp
        Try
            If e.Button() = MouseButtons.Right Then
                Select Case GridEX_Filters.HitTest(e.X, e.Y)
                    Case GridArea.Header
                    Case Else
                        mnuSelectAll.Enabled = Janus.Windows.UI.InheritableBoolean.True
                        mnuSelectNone.Enabled = Janus.Windows.UI.InheritableBoolean.True
                        mnuSelectorRefresh.Enabled = Janus.Windows.UI.InheritableBoolean.True
                        mnuSelectAll.Tag = "GridEX_Filters"
                        mnuSelectNone.Tag = "GridEX_Filters"
                        mnuSelectorRefresh.Tag = "GridEX_Filters"

                        mnuMakeUniqColumns.Tag = ""
                        mnuMakeSingleColumn.Tag = ""
                        mnuMakeUniqColumns.Enabled = Janus.Windows.UI.InheritableBoolean.False
                        mnuMakeSingleColumn.Enabled = Janus.Windows.UI.InheritableBoolean.False

                        mnuActivityManager.Tag = "GridEX_Filters"
                        ' The icon and caption are replaced each time the menu opens, because
                        ' Options uses the same menu item with its own values.
                        mnuActivityManager.ImageIndex = 112
                        mnuActivityManager.Text = "Manage Filters..."
                        mnuActivityManager.Enabled = Janus.Windows.UI.InheritableBoolean.True

                        ContextMenuFilterPanels.Show(Me)
                End Select
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_Filters_MouseDown")
        End Try
    End Sub
    Private Sub GridEX_Filters_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub
    ''' <summary>
    ''' Double-clicking the Filters grid opens a filter through OpenFilter.
    ''' </summary>
    Private Sub GridEX_Filters_dblClick(ByVal sender As Object, ByVal e As EventArgs) Handles GridEX_Filters.DoubleClick
        OpenFilter()
    End Sub
    ''' <summary>
    ''' Updates the clicked filter's isEnabled value, then scans the rows to see whether any filter
    ''' is still enabled. It saves, rebinds, and refreshes or defers using the same Control/Shift
    ''' rule as the users grid.
    ''' </summary>
    Private Sub GridEX_Filters_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX_Filters.CellValueChanged
        Try
            If e.Column.ActAsSelector = True Then
                Dim myisChecked As Boolean = False
                myisChecked = GridEX_Filters.GetRow.IsChecked

                Dim myRowKey As String
                myRowKey = GridEX_Filters.GetRow.DataRow.Key
                For Each row As DataRow In oDSCalendarFilters.Tables("Rules").Rows
                    If row("Key") = myRowKey Then
                        row("isEnabled") = myisChecked
                    End If
                Next

                Dim thereNoRows As Boolean
                thereNoRows = True
                For Each PresentRow As DataRow In oDSCalendarFilters.Tables("Rules").Rows
                    ' The scan stops at the first row whose value equals "TRUE". If no row does,
                    ' thereNoRows stays True.
                    If PresentRow("isEnabled") = "TRUE" Then
                        thereNoRows = False
                        Exit For
                    End If
                Next

                If thereNoRows = True Then
                    ' With no filter enabled, the schedule's FilterCondition is removed. Without
                    ' this, the schedule would keep applying the last condition after its filter
                    ' was unchecked.
                    Me.Schedule1.FilterCondition = Nothing
                End If
                Me.oDSCalendarFilters.WriteXml(PreferencesCVP.xmlFileNameCalendarFilters, XmlWriteMode.WriteSchema)
                BindFiltersCalendar()

                If ModifierKeys <> Keys.Control And ModifierKeys <> Keys.Shift Then
                    RefreshCalendar()
                Else
                    NeedToRefreshAfterSelectingMultiples = True
                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "GridEX_Filters_CellValueChanged")
        End Try
    End Sub
    Private Sub GridEX_Filters_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_Filters.FormattingRow
    End Sub
    ''' <summary>
    ''' Sets each filter row's checkbox from its item's Enabled value.
    ''' </summary>
    Private Sub GridEX_Filters_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_Filters.LoadingRow
        Try
            If e.Row.RowType = RowType.Record Then
                e.Row.IsChecked = DirectCast(e.Row.DataRow, GridExFunctions.myGridEXFormatCondition).Enabled
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_Filters_LoadingRow")
        End Try
    End Sub
    ''' <summary>
    ''' Reloads the filters from XML, wraps each Rules row for the Filters grid, sorts the items by
    ''' SortID and binds them. Because the DataSet field is replaced on each call, later checkbox
    ''' edits apply to the freshly loaded rows.
    ''' </summary>
    Public Sub BindFiltersCalendar()
        Try
            oDSCalendarFilters = Activities.LoadCalendarFiltersFromXML(HostFramework, PreferencesCVP.xmlFileNameCalendarFilters)

            Dim arraylist2 As New ArrayList
            Dim newGuid As Guid
            For Each orow As DataRow In oDSCalendarFilters.Tables("Rules").Rows
                arraylist2.Add(Gallanex.Common.GridEx.GridExFunctions.GridExBase(GridEX_Filters, orow, 0, "KEY", newGuid))
            Next
            Gallanex.Common.Utilities.Arrays.SortObjectCol(arraylist2, 0, arraylist2.Count - 1, "SortID")
            GridEX_Filters.SetDataBinding(arraylist2, "")
        Catch ex As Exception
            LogError.Write(ex, "BindCalendarFilters")
        End Try
    End Sub

    ''' <summary>
    ''' Loads the Google calendar definitions into oDSCalendarGoogle only; no grid is bound here. A
    ''' failure is logged and leaves the field unchanged.
    ''' </summary>
    Public Sub BindGoogleCalendars()
        Try
            Me.oDSCalendarGoogle = LoadCalendarGoogleFromXML(PreferencesCVP.xmlFileNameCalendarGoogle)
        Catch ex As Exception
            LogError.Write(ex, "BindCalendarFilters")
        End Try
    End Sub

End Class
