' Maintains the calendar control's checkable side lists (available users and saved filters) and a
' list of holiday feed subscriptions; each list is a "Rules" dataset stored in an XML file written
' with its schema. The Bind methods load a dataset into a shared field, wrap each row for the
' grid, sort the wrappers and bind them, and the LoadingRow handlers copy each wrapper's Enabled
' flag into the row's check box. When a row is ticked, a CellValueChanged handler writes the new
' state into the matching dataset row, saves the file, rebinds from disk and refreshes the
' calendar, or sets a flag that defers the refresh while Ctrl or Shift is held. SavePreferences
' stores the grid layouts and the panel layout to paths built from preferences.
Imports System.Environment
Imports System.Threading
Imports DevExpress.XtraPrinting.Native.ExportOptionsPropertiesNames
Imports Gallanex.Common.Classes
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.UI
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.UI.Designer
Imports Janus.Windows.Schedule

Partial Public Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl
#Enable Warning BC42105, BC42106

    ''' <summary>
    ''' Runs only for the selector (check box) column, so edits to other cells are ignored. It
    ''' relies on odsAvailUsers already holding the dataset that BindAvailUsersCalendar loaded,
    ''' because it edits that dataset in place and saves it back to disk.
    ''' </summary>
    Private Sub GridEX_AvailUsers_CellValueChanged(sender As Object, e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEx_Users.CellValueChanged
        Dim CheckStatus As Boolean
        Dim Key As String
        Try
            If e.Column.ActAsSelector = True Then
                CheckStatus = False
                ' The state is read from the grid's current row, which is the row just toggled, so
                ' the loop below applies exactly the value the user sees.
                CheckStatus = GridEx_Users.GetRow.IsChecked
                ' The bound object's Key is matched against the dataset's Column2 below, not
                ' against its Key column; every row whose Column2 equals it is updated, so
                ' duplicate values all take the same state.
                Key = CStr(GridEx_Users.GetRow.DataRow.Key)
                For Each row As DataRow In odsAvailUsers.Tables("Rules").Rows
                    If row("Column2") = Key Then
                        row("isEnabled") = CheckStatus
                    End If
                Next
                ' Saving before rebinding matters: BindAvailUsersCalendar reloads odsAvailUsers
                ' from this file, so without the write the tick would be lost on the rebind.
                odsAvailUsers.WriteXml(PreferencesCVP.xmlFileNameCalendarAvailUsers, System.Data.XmlWriteMode.WriteSchema)
                BindAvailUsersCalendar()
                ' The comparison is against exact values, so only Ctrl alone or Shift alone defers
                ' the refresh. For example, with Ctrl+Shift held the value equals neither, and the
                ' calendar refreshes at once. While either key is held, many rows can be ticked
                ' and NeedToRefreshAfterSelectingMultiples records that a single refresh is still
                ' owed.
                If Control.ModifierKeys <> Keys.Control And Control.ModifierKeys <> Keys.Shift Then
                    RefreshCalendar()
                Else
                    NeedToRefreshAfterSelectingMultiples = True
                End If
            End If
        Catch ex As Exception
            ' Any failure, including a missing "Rules" table or a failed write, is logged and
            ' swallowed, so the grid may show a state that was not saved.
            LogError.Write(ex, "Calendar_AvailUsers_CellValueChanged")
        End Try
    End Sub

    Private Sub GridEX_AvailUsers_FormattingRow(sender As Object, e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEx_Users.FormattingRow
    End Sub

    ''' <summary>
    ''' Runs for each row as the grid loads it and syncs the check box with the bound wrapper;
    ''' header, group and other non-record rows are skipped.
    ''' </summary>
    Private Sub GridEX_AvailUsers_LoadingRow(sender As Object, e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEx_Users.LoadingRow
        Try
            If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                Dim objFormat As Janus.Windows.GridEX.GridEXFormatCondition
                ' The bound object is expected to be a myGridEXFormatCondition as produced by
                ' GridExFunctions.GridExBase in BindAvailUsersCalendar; any other type makes the
                ' cast throw, and the row is logged and left unchecked.
                objFormat = CType(e.Row.DataRow, GridExFunctions.myGridEXFormatCondition)
                e.Row.IsChecked = objFormat.Enabled
                e.Row.Cells(0).CellDisplayType = Janus.Windows.GridEX.ColumnType.CheckBox
                ' The first cell shows a check box with a true or false image from
                ' ImageListTrueFalsePrefs that follows the check state just set; IIf evaluates
                ' both image lookups before choosing one.
                e.Row.Cells(0).Image = IIf(e.Row.IsChecked = True, ImageListTrueFalsePrefs.Images("true"), ImageListTrueFalsePrefs.Images("false"))
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_AvailUsers_LoadingRow")
        End Try
    End Sub
    ''' <summary>
    ''' Reloads odsAvailUsers from its XML file and rebinds the user grid from scratch. Any checks
    ''' the grid holds are therefore replaced by the isEnabled values on disk, which is why
    ''' CellValueChanged saves first.
    ''' </summary>
    Friend Sub BindAvailUsersCalendar()
        Try
            odsAvailUsers = LoadCalendarAvailUsersFromXML(HostFramework, PreferencesCVP.xmlFileNameCalendarAvailUsers, EntityTabMode.Contacts)
            Dim CalendarAvailUsers As New ArrayList()
            For Each MyRow As DataRow In odsAvailUsers.Tables("Rules").Rows
                ' The preference must read exactly "TRUE" to filter; any other value, including an
                ' unset one, lists every row. It is read again for each row.
                If Preferences.GetValue("Calendar.OnlyActiveUsers") = "TRUE" Then
                    Try
                        ' Only rows whose Key parses as a Guid and names a user that the host
                        ' framework both finds and reports as Active are listed. An unparsable Key
                        ' throws here and is caught per row, so one bad row is logged and skipped
                        ' without stopping the others.
                        If HostFramework.Users.GetUser(New System.Guid(MyRow("Key").ToString())) IsNot Nothing Then
                            If HostFramework.Users.GetUser(New System.Guid(MyRow("Key").ToString())).Status = Act.Framework.Users.Status.Active Then
                                CalendarAvailUsers.Add(GridExFunctions.GridExBase(GridEX_Types, MyRow, 0, "Column2", New System.Guid(MyRow("Key").ToString())))
                            End If
                        End If
                    Catch ex As Exception
                        LogError.Write(ex, "BindAvailUsers:OnlyActiveUsers=TRUE")
                    End Try
                Else
                    Try
                        ' With the filter off every row is added, but a Key that is not a valid
                        ' Guid still throws on the conversion and that row alone is dropped.
                        CalendarAvailUsers.Add(GridExFunctions.GridExBase(GridEX_Types, MyRow, 0, "Column2", New System.Guid(MyRow("Key").ToString())))
                    Catch ex As Exception
                        LogError.Write(ex, "BindAvailUsers:OnlyActiveUsers=FALSE")
                    End Try
                End If
            Next
            ' Sorts the wrappers by their Key property over the full index range 0 to Count - 1
            ' before binding, so the grid order comes from this sort and not from the file order.
            Arrays.SortObjectCol(CalendarAvailUsers, 0, CalendarAvailUsers.Count - 1, "Key")
            ' An empty data member binds the list itself; this replaces the previous binding and
            ' raises LoadingRow again for each row.
            GridEx_Users.SetDataBinding(CalendarAvailUsers, "")
        Catch ex As Exception
            LogError.Write(ex, "BindAvailUsersCalendar")
        End Try
    End Sub

    ''' <summary>
    ''' A right click opens the shared filter-panel context menu only when it lands outside a cell;
    ''' a right click on a cell returns early and shows nothing.
    ''' </summary>
    Public Sub GridEX_Filters_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles GridEX_Filters.MouseUp
        Try
            If e.Button = MouseButtons.Right Then
                If GridEX_Filters.HitTest(e.X, e.Y) = Janus.Windows.GridEX.GridArea.Cell Then Exit Sub
                mnuSelectAll.Enabled = Janus.Windows.UI.InheritableBoolean.True
                mnuSelectNone.Enabled = Janus.Windows.UI.InheritableBoolean.True
                mnuSelectorRefresh.Enabled = Janus.Windows.UI.InheritableBoolean.True
                ' The grid name is stored in each item's Tag, so the shared menu handlers can tell
                ' which list the command applies to; the same menu serves other panels with other
                ' tags.
                mnuSelectAll.Tag = "GridEX_Filters"
                mnuSelectNone.Tag = "GridEX_Filters"
                mnuSelectorRefresh.Tag = "GridEX_Filters"

                ' The column commands have no meaning for the filter list, so their tags are
                ' cleared and the items disabled; tags left from another panel could otherwise
                ' send the command to the wrong grid.
                mnuMakeUniqColumns.Tag = ""
                mnuMakeSingleColumn.Tag = ""

                mnuMakeUniqColumns.Enabled = Janus.Windows.UI.InheritableBoolean.False
                mnuMakeSingleColumn.Enabled = Janus.Windows.UI.InheritableBoolean.False

                ' The same menu item is relabelled and given a different image for this panel, so
                ' any other panel that uses it must set its own text and image before showing the
                ' menu.
                mnuActivityManager.Tag = "GridEX_Filters"
                mnuActivityManager.ImageIndex = 112
                mnuActivityManager.Text = "Manage Filters..."
                mnuActivityManager.Enabled = Janus.Windows.UI.InheritableBoolean.True
                ContextMenuFilterPanels.Show(Me)

            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_Filters_MouseDown")
        End Try
    End Sub

    Private Sub GridEX_Filters_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub GridEX_Filters_dblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX_Filters.DoubleClick
        OpenFilter()
    End Sub

    ''' <summary>
    ''' Works like the user-list handler but matches rows on the Key column and, in addition, clears
    ''' the schedule's filter condition when no filter remains enabled.
    ''' </summary>
    Private Sub GridEX_Filters_CellValueChanged(sender As Object, e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX_Filters.CellValueChanged
        Dim CheckStatus As Boolean
        Dim Key As String
        Dim OneFilterApplied As Boolean
        Try
            If e.Column.ActAsSelector = True Then
                CheckStatus = False
                CheckStatus = GridEX_Filters.GetRow.IsChecked
                Key = CStr(GridEX_Filters.GetRow.DataRow.Key)
                For Each row As DataRow In oDSCalendarFilters.Tables("Rules").Rows
                    If row("Key") = Key Then
                        row("isEnabled") = CheckStatus
                    End If
                Next
                ' Despite its name, the flag ends True only when no row's isEnabled compares equal
                ' to "TRUE". For example, with three filters all unchecked the loop finds no
                ' match, the flag stays True and the schedule's FilterCondition is cleared; one
                ' checked filter sets it False and leaves the condition as it is.
                OneFilterApplied = True
                For Each row As DataRow In oDSCalendarFilters.Tables("Rules").Rows
                    If row("isEnabled") = "TRUE" Then
                        OneFilterApplied = False
                        Exit For
                    End If
                Next
                If OneFilterApplied Then
                    ' Cleared before the refresh, so an immediate RefreshCalendar shows
                    ' everything; when the refresh is deferred by Ctrl or Shift, the schedule
                    ' keeps its stale condition until that later refresh.
                    Schedule1.FilterCondition = Nothing
                End If
                ' Written with the schema so the reload in BindFiltersCalendar restores the column
                ' types.
                oDSCalendarFilters.WriteXml(PreferencesCVP.xmlFileNameCalendarFilters, System.Data.XmlWriteMode.WriteSchema)
                BindFiltersCalendar()
                If Control.ModifierKeys <> Keys.Control And Control.ModifierKeys <> Keys.Shift Then
                    RefreshCalendar()
                Else
                    NeedToRefreshAfterSelectingMultiples = True
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_Filters_CellValueChanged")
        End Try
    End Sub

    Private Sub GridEX_Filters_FormattingRow(sender As Object, e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_Filters.FormattingRow
    End Sub

    ''' <summary>
    ''' Only the check state is set; unlike the user grid, no check-box display type or image is
    ''' applied to the first cell.
    ''' </summary>
    Private Sub GridEX_Filters_LoadingRow(sender As Object, e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_Filters.LoadingRow
        Try
            If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                Dim objFormat As Janus.Windows.GridEX.GridEXFormatCondition
                ' Expects the myGridEXFormatCondition wrappers built by BindFiltersCalendar; any
                ' other bound type is logged and the row stays unchecked.
                objFormat = CType(e.Row.DataRow, GridExFunctions.myGridEXFormatCondition)
                e.Row.IsChecked = objFormat.Enabled
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_Filters_LoadingRow")
        End Try
    End Sub
    ''' <summary>
    ''' Reloads oDSCalendarFilters from its file, wraps each row with "KEY" as the key field and no
    ''' Guid, then sorts by SortID so the grid order follows the stored SortID values.
    ''' </summary>
    Public Sub BindFiltersCalendar()
        Try
            oDSCalendarFilters = LoadCalendarFiltersFromXML(HostFramework, PreferencesCVP.xmlFileNameCalendarFilters)
            Dim CalendarFilters As New ArrayList()
            For Each MyRow As DataRow In oDSCalendarFilters.Tables("Rules").Rows
                CalendarFilters.Add(GridExFunctions.GridExBase(GridEX_Filters, MyRow, 0, "KEY", Nothing))
            Next
            Arrays.SortObjectCol(CalendarFilters, 0, CalendarFilters.Count - 1, "SortID")
            GridEX_Filters.SetDataBinding(CalendarFilters, "")
        Catch ex As Exception
            LogError.Write(ex, "BindCalendarFilters")
        End Try
    End Sub
    ''' <summary>
    ''' Only loads the feed list into oDSCalendarGoogle; nothing is bound to a grid here, so callers
    ''' read the field directly.
    ''' </summary>
    Public Sub BindGoogleCalendars()
        Try
            oDSCalendarGoogle = (LoadCalendarGoogleFromXML(PreferencesCVP.xmlFileNameCalendarGoogle))
        Catch ex As Exception
            LogError.Write(ex, "BindCalendarFilters")
        End Try
    End Sub
    ''' <summary>
    ''' Returns the feed list, seeding it with defaults when the file is absent. Either way the data
    ''' is written back to the file and read again, so the returned dataset always mirrors what is
    ''' on disk.
    ''' </summary>
    Friend Function LoadCalendarGoogleFromXML(ByVal FileName As String) As Rules
        Dim oDs As New Rules()
        Try
            ' An existing file is used as is and the defaults below are not merged in, so seeded
            ' entries the user removed or changed stay that way.
            If IO.File.Exists(FileName) Then
                oDs.ReadXml(FileName)
            Else
                ' With no file, 39 entries are created, each disabled and given SortID values 1 to
                ' 39 in the order listed; Column2 holds the display name and Key holds the feed
                ' address.
                Dim row As DataRow = oDs.Tables("Rules").NewRow()
                row("Column2") = "United States Holidays"
                row("isEnabled") = False
                row("Key") = "http://www.google.com/calendar/feeds/usa__en@holiday.calendar.google.com/public/full"
                row("SortID") = 1
                oDs.Tables("Rules").Rows.Add(row)

                row = oDs.Tables("Rules").NewRow()
                row("Column2") = "United Kingdom Holidays"
                row("isEnabled") = False
                row("Key") = "http://www.google.com/calendar/feeds/uk__en@holiday.calendar.google.com/public/full"
                row("SortID") = 2
                oDs.Tables("Rules").Rows.Add(row)

                row = oDs.Tables("Rules").NewRow()
                row("Column2") = "Canadian Holidays"
                row("isEnabled") = False
                row("Key") = "http://www.google.com/calendar/feeds/canadian__en@holiday.calendar.google.com/public/full"
                row("SortID") = 3
                oDs.Tables("Rules").Rows.Add(row)

                row = oDs.Tables("Rules").NewRow()
                row("Column2") = "French Holidays"
                row("isEnabled") = False
                row("Key") = "http://www.google.com/calendar/feeds/french__en@holiday.calendar.google.com/public/full"
                row("SortID") = 4
                oDs.Tables("Rules").Rows.Add(row)

                row = oDs.Tables("Rules").NewRow()
                row("Column2") = "German Holidays"
                row("isEnabled") = False
                row("Key") = "http://www.google.com/calendar/feeds/german__en@holiday.calendar.google.com/public/full"
                row("SortID") = 5
                oDs.Tables("Rules").Rows.Add(row)

                row = oDs.Tables("Rules").NewRow()
                row("Column2") = "Australian Holidays"
                row("isEnabled") = False
                row("Key") = "http://www.google.com/calendar/feeds/australian__en@holiday.calendar.google.com/public/full"
                row("SortID") = 6
                oDs.Tables("Rules").Rows.Add(row)

                row = oDs.Tables("Rules").NewRow()
                row("Column2") = "Austrian Holidays"
                row("isEnabled") = False
                row("Key") = "http://www.google.com/calendar/feeds/austrian__en@holiday.calendar.google.com/public/full"
                row("SortID") = 7
                oDs.Tables("Rules").Rows.Add(row)

                row = oDs.Tables("Rules").NewRow()
                row("Column2") = "Brazilian Holidays"
                row("isEnabled") = False
                row("Key") = "http://www.google.com/calendar/feeds/brazilian__en@holiday.calendar.google.com/public/full"
                row("SortID") = 8
                oDs.Tables("Rules").Rows.Add(row)

                row = oDs.Tables("Rules").NewRow()
                row("Column2") = "China Holidays"
                row("isEnabled") = False
                row("Key") = "http://www.google.com/calendar/feeds/china__en@holiday.calendar.google.com/public/full"
                row("SortID") = 9
                oDs.Tables("Rules").Rows.Add(row)

                row = oDs.Tables("Rules").NewRow()
                row("Column2") = "Christian Holidays"
                row("isEnabled") = False
                row("Key") = "http://www.google.com/calendar/feeds/christian__en@holiday.calendar.google.com/public/full"
                row("SortID") = 10
                oDs.Tables("Rules").Rows.Add(row)

                row = oDs.Tables("Rules").NewRow()
                row("Column2") = "Danish Holidays"
                row("isEnabled") = False
                row("Key") = "http://www.google.com/calendar/feeds/danish__en@holiday.calendar.google.com/public/full"
                row("SortID") = 11
                oDs.Tables("Rules").Rows.Add(row)

                row = oDs.Tables("Rules").NewRow()
                row("Column2") = "Dutch Holidays"
                row("isEnabled") = False
                row("Key") = "http://www.google.com/calendar/feeds/dutch__en@holiday.calendar.google.com/public/full"
                row("SortID") = 12
                oDs.Tables("Rules").Rows.Add(row)

                row = oDs.Tables("Rules").NewRow()
                row("Column2") = "Finnish Holidays"
                row("isEnabled") = False
                row("Key") = "http://www.google.com/calendar/feeds/finnish__en@holiday.calendar.google.com/public/full"
                row("SortID") = 13
                oDs.Tables("Rules").Rows.Add(row)

                row = oDs.Tables("Rules").NewRow()
                row("Column2") = "Greek Holidays"
                row("isEnabled") = False
                row("Key") = "http://www.google.com/calendar/feeds/greek__en@holiday.calendar.google.com/public/full"
                row("SortID") = 14
                oDs.Tables("Rules").Rows.Add(row)

                row = oDs.Tables("Rules").NewRow()
                row("Column2") = "Hong Kong (C) Holidays"
                row("isEnabled") = False
                row("Key") = "http://www.google.com/calendar/feeds/hong_kong_c__en@holiday.calendar.google.com/public/full"
                row("SortID") = 15
                oDs.Tables("Rules").Rows.Add(row)

                row = oDs.Tables("Rules").NewRow()
                row("Column2") = "Hong Kong Holidays"
                row("isEnabled") = False
                row("Key") = "http://www.google.com/calendar/feeds/hong_kong__en@holiday.calendar.google.com/public/full"
                row("SortID") = 16
                oDs.Tables("Rules").Rows.Add(row)

                row = oDs.Tables("Rules").NewRow()
                row("Column2") = "Indian Holidays"
                row("isEnabled") = False
                row("Key") = "http://www.google.com/calendar/feeds/indian__en@holiday.calendar.google.com/public/full"
                row("SortID") = 17
                oDs.Tables("Rules").Rows.Add(row)

                row = oDs.Tables("Rules").NewRow()
                row("Column2") = "Indonesian Holidays"
                row("isEnabled") = False
                row("Key") = "http://www.google.com/calendar/feeds/indonesian__en@holiday.calendar.google.com/public/full"
                row("SortID") = 18
                oDs.Tables("Rules").Rows.Add(row)

                row = oDs.Tables("Rules").NewRow()
                row("Column2") = "Irish Holidays"
                row("isEnabled") = False
                row("Key") = "http://www.google.com/calendar/feeds/irish__en@holiday.calendar.google.com/public/full"
                row("SortID") = 19
                oDs.Tables("Rules").Rows.Add(row)

                row = oDs.Tables("Rules").NewRow()
                row("Column2") = "Islamic Holidays"
                row("isEnabled") = False
                row("Key") = "http://www.google.com/calendar/feeds/islamic__en@holiday.calendar.google.com/public/full"
                row("SortID") = 20
                oDs.Tables("Rules").Rows.Add(row)

                row = oDs.Tables("Rules").NewRow()
                row("Column2") = "Italian Holidays"
                row("isEnabled") = False
                row("Key") = "http://www.google.com/calendar/feeds/italian__en@holiday.calendar.google.com/public/full"
                row("SortID") = 21
                oDs.Tables("Rules").Rows.Add(row)

                row = oDs.Tables("Rules").NewRow()
                row("Column2") = "Japanese Holidays"
                row("isEnabled") = False
                row("Key") = "http://www.google.com/calendar/feeds/japanese__en@holiday.calendar.google.com/public/full"
                row("SortID") = 22
                oDs.Tables("Rules").Rows.Add(row)

                row = oDs.Tables("Rules").NewRow()
                row("Column2") = "Jewish Holidays"
                row("isEnabled") = False
                row("Key") = "http://www.google.com/calendar/feeds/jewish__en@holiday.calendar.google.com/public/full"
                row("SortID") = 23
                oDs.Tables("Rules").Rows.Add(row)

                row = oDs.Tables("Rules").NewRow()
                row("Column2") = "Malaysian Holidays"
                row("isEnabled") = False
                row("Key") = "http://www.google.com/calendar/feeds/malaysia__en@holiday.calendar.google.com/public/full"
                row("SortID") = 24
                oDs.Tables("Rules").Rows.Add(row)

                row = oDs.Tables("Rules").NewRow()
                row("Column2") = "Mexican Holidays"
                row("isEnabled") = False
                row("Key") = "http://www.google.com/calendar/feeds/mexican__en@holiday.calendar.google.com/public/full"
                row("SortID") = 25
                oDs.Tables("Rules").Rows.Add(row)

                row = oDs.Tables("Rules").NewRow()
                row("Column2") = "New Zealand Holidays"
                row("isEnabled") = False
                row("Key") = "http://www.google.com/calendar/feeds/new_zealand__en@holiday.calendar.google.com/public/full"
                row("SortID") = 26
                oDs.Tables("Rules").Rows.Add(row)

                row = oDs.Tables("Rules").NewRow()
                row("Column2") = "Norwegian Holidays"
                row("isEnabled") = False
                row("Key") = "http://www.google.com/calendar/feeds/norwegian__en@holiday.calendar.google.com/public/full"
                row("SortID") = 27
                oDs.Tables("Rules").Rows.Add(row)

                row = oDs.Tables("Rules").NewRow()
                row("Column2") = "Philippines Holidays"
                row("isEnabled") = False
                row("Key") = "http://www.google.com/calendar/feeds/philippines__en@holiday.calendar.google.com/public/full"
                row("SortID") = 28
                oDs.Tables("Rules").Rows.Add(row)

                row = oDs.Tables("Rules").NewRow()
                row("Column2") = "Polish Holidays"
                row("isEnabled") = False
                row("Key") = "http://www.google.com/calendar/feeds/polish__en@holiday.calendar.google.com/public/full"
                row("SortID") = 29
                oDs.Tables("Rules").Rows.Add(row)

                row = oDs.Tables("Rules").NewRow()
                row("Column2") = "Portuguese Holidays"
                row("isEnabled") = False
                row("Key") = "http://www.google.com/calendar/feeds/portuguese__en@holiday.calendar.google.com/public/full"
                row("SortID") = 30
                oDs.Tables("Rules").Rows.Add(row)

                row = oDs.Tables("Rules").NewRow()
                row("Column2") = "Russian Holidays"
                row("isEnabled") = False
                row("Key") = "http://www.google.com/calendar/feeds/russian__en@holiday.calendar.google.com/public/full"
                row("SortID") = 31
                oDs.Tables("Rules").Rows.Add(row)

                row = oDs.Tables("Rules").NewRow()
                row("Column2") = "Singapore Holidays"
                row("isEnabled") = False
                row("Key") = "http://www.google.com/calendar/feeds/singapore__en@holiday.calendar.google.com/public/full"
                row("SortID") = 32
                oDs.Tables("Rules").Rows.Add(row)

                row = oDs.Tables("Rules").NewRow()
                row("Column2") = "South Africa Holidays"
                row("isEnabled") = False
                row("Key") = "http://www.google.com/calendar/feeds/sa__en@holiday.calendar.google.com/public/full"
                row("SortID") = 33
                oDs.Tables("Rules").Rows.Add(row)

                row = oDs.Tables("Rules").NewRow()
                row("Column2") = "South Korean Holidays"
                row("isEnabled") = False
                row("Key") = "http://www.google.com/calendar/feeds/south_korea__en@holiday.calendar.google.com/public/full"
                row("SortID") = 34
                oDs.Tables("Rules").Rows.Add(row)

                row = oDs.Tables("Rules").NewRow()
                row("Column2") = "Spain Holidays"
                row("isEnabled") = False
                row("Key") = "http://www.google.com/calendar/feeds/spain__en@holiday.calendar.google.com/public/full"
                row("SortID") = 35
                oDs.Tables("Rules").Rows.Add(row)

                row = oDs.Tables("Rules").NewRow()
                row("Column2") = "Swedish Holidays"
                row("isEnabled") = False
                row("Key") = "http://www.google.com/calendar/feeds/swedish__en@holiday.calendar.google.com/public/full"
                row("SortID") = 36
                oDs.Tables("Rules").Rows.Add(row)

                row = oDs.Tables("Rules").NewRow()
                row("Column2") = "Taiwan Holidays"
                row("isEnabled") = False
                row("Key") = "http://www.google.com/calendar/feeds/taiwan__en@holiday.calendar.google.com/public/full"
                row("SortID") = 37
                oDs.Tables("Rules").Rows.Add(row)

                row = oDs.Tables("Rules").NewRow()
                row("Column2") = "Thai Holidays"
                row("isEnabled") = False
                row("Key") = "http://www.google.com/calendar/feeds/thai__en@holiday.calendar.google.com/public/full"
                row("SortID") = 38
                oDs.Tables("Rules").Rows.Add(row)

                row = oDs.Tables("Rules").NewRow()
                row("Column2") = "Vietnamese Holidays"
                row("isEnabled") = False
                row("Key") = "http://www.google.com/calendar/feeds/vietnamese__en@holiday.calendar.google.com/public/full"
                row("SortID") = 39
                oDs.Tables("Rules").Rows.Add(row)
            End If
            ' Polls up to 51 times at 100 ms intervals while the file is in use: x counts each
            ' sleep and the loop exits once x exceeds 50, a wait of about 5.1 seconds at most.
            Dim x As Integer = 0
            While Computer.FileInUse(FileName)
                System.Threading.Thread.Sleep(100)
                x = x + 1
                If x > 50 Then
                    Exit While
                End If
            End While
            ' The write goes ahead only if the file is free after the wait; otherwise it is
            ' skipped without any error and the existing file is read as is.
            If Not Computer.FileInUse(FileName) Then
                oDs.WriteXml(FileName, System.Data.XmlWriteMode.WriteSchema)
            End If
            ' ReadXml merges into the rows already present, so clearing first keeps the reload
            ' from duplicating every entry.
            oDs.Tables("Rules").Rows.Clear()
            oDs.ReadXml(FileName)
            LoadCalendarGoogleFromXML = oDs
        Catch ex As Exception
            LogError.Write(ex, "LoadCalendarGoogleFromXML : " & FileName)
            ' Any failure, such as an unreadable file or a missing table, is logged and jumps to
            ' DefineRules, so callers get an empty Rules dataset instead of an exception.
            GoTo DefineRules
        End Try
        ' Reached only on success, and it keeps that path from falling into DefineRules and
        ' replacing the loaded dataset.
        Exit Function
DefineRules:
        oDs = New Rules
        LoadCalendarGoogleFromXML = oDs
    End Function
    ''' <summary>
    ''' Public entry point that always passes False; the overload below does the work.
    ''' </summary>
    Public Sub SavePreferences()
        SavePreferences(False)
    End Sub
    Private Sub SavePreferences(Refresh As Boolean)
        Try
            ' The two grid layouts are stored under CurrentDatabaseFolder, so each database keeps
            ' its own schedule grid and task list layouts.
            GridExSaveLayouts(PreferencesCVP.CurrentDatabaseFolder & PreferencesCVP.xmlFileNameCurrentLayoutSchedule, usrGridExSchedule.GridEXTasks, ApplicationMode)
            GridExSaveLayouts(PreferencesCVP.CurrentDatabaseFolder & PreferencesCVP.xmlFileNameCurrentLayoutTaskList, GridExTaskList, ApplicationMode)
            ' When the preference reads exactly "TRUE", the current schedule view's name is
            ' appended to the file name, so each view keeps a separate panel arrangement. For
            ' example, a view whose name is Week saves to the base name followed by ".Week". Any
            ' other value makes every view share one file. This path is not prefixed with
            ' CurrentDatabaseFolder.
            If PreferencesCVP.GetValue("Schedule.UniquePanelsPosition") = "TRUE" Then
                PanelSaveLayouts(PreferencesCVP.xmlFileNamePanelLayout & "." & Schedule1.View.ToString, UiPanelManager1)
            Else
                PanelSaveLayouts(PreferencesCVP.xmlFileNamePanelLayout, UiPanelManager1)
            End If
        Catch ex As Exception
            ' Errors are logged and not rethrown, so a failed save leaves the earlier layout files
            ' as they were.
            LogError.Write(ex, "usrViewCalendar:SavePreferences")
        End Try
    End Sub
End Class
