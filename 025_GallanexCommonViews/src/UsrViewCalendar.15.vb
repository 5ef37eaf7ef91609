' Loads the calendar view's side-panel lists from XML files, binds them to their grids and handles
' the filter grid's mouse, check-box and double-click events. Users and filters are each read into
' a DataSet field, wrapped row by row by GridExFunctions.GridExBase into an ArrayList, sorted, and
' then bound to their grid. Ticking a filter writes the new state into oDSCalendarFilters, saves
' that DataSet to its XML file, rebinds the grid through BindFiltersCalendar and then refreshes
' the calendar unless Ctrl or Shift is held. The holiday calendar list is created with defaults
' when its file is missing, then written and read back. SavePreferences persists the grid and
' panel layouts.
Imports System.IO
Imports System.Threading
Imports Act.Framework
Imports Act.Framework.Users
Imports Gallanex.Common.Classes
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities
Imports Janus.Windows.GridEX

Partial Public Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' Rebuilds the users grid from the available-users XML file and replaces odsAvailUsers on
    ''' every call. Any exception is logged and swallowed, so after a failure the grid keeps its
    ''' previous binding even though odsAvailUsers may already hold the new load.
    ''' </summary>
    Friend Sub BindAvailUsersCalendar()
        Try

            odsAvailUsers = Gallanex.Common.Classes.Activities.LoadCalendarAvailUsersFromXML(HostFramework, PreferencesCVP.xmlFileNameCalendarAvailUsers)
            Dim aCollect As New ArrayList


            For Each row As DataRow In odsAvailUsers.Tables("Rules").Rows
                ' The preference is read again for each row and compared with the string TRUE.
                ' When it does not match, every row is listed whatever the user's status.
                If Preferences.GetValue("Calendar.OnlyActiveUsers") = "TRUE" Then
                    ' Each row's Key must parse as a Guid naming a user known to the host
                    ' framework. A key that does not parse throws, which the Catch logs, and the
                    ' grid is then not rebound for that call.
                    If HostFramework.Users.GetUser(New Guid(row.Item("Key").ToString)).Status = Act.Framework.Users.Status.Active Then
                        ' The wrapped item carries both the DataRow and the parsed Guid, and the
                        ' sort below reads its Key property.
                        aCollect.Add(GridExFunctions.GridExBase(Me.GridEX_Types, row, 0, "Column2", New Guid(row.Item("Key").ToString)))
                    End If
                Else
                    aCollect.Add(GridExFunctions.GridExBase(Me.GridEX_Types, row, 0, "Column2", New Guid(row.Item("Key").ToString)))
                End If
            Next

            ' Sorts the wrapped items in place by Key over the range 0 to Count-1, so the grid
            ' lists users in key order rather than file order.
            Gallanex.Common.Utilities.Arrays.SortObjectCol(aCollect, 0, aCollect.Count - 1, "Key")

            ' An empty data member makes the ArrayList itself the data source, so each list item
            ' becomes one grid row.
            Me.GridEx_Users.SetDataBinding(aCollect, "")

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "BindAvailUsersCalendar")
        End Try

    End Sub

    ''' <summary>
    ''' Shows the shared filter-panel context menu when the right button is released over the filter
    ''' grid. The menu items are shared, so each one's Tag is set to this grid's name to record
    ''' which grid opened the menu. The two column-layout items are cleared and disabled for this
    ''' grid.
    ''' </summary>
    Public Sub GridEX_Filters_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX_Filters.MouseUp
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                Dim locHitTest As GridArea

                locHitTest = GridEX_Filters.HitTest(e.X, e.Y)

                ' A right-click outside the grid's client area shows no menu.
                If locHitTest = Janus.Windows.GridEX.GridArea.NonClientArea Then
                    Exit Sub
                End If

                Me.mnuSelectAll.Enabled = Janus.Windows.UI.InheritableBoolean.True
                Me.mnuSelectNone.Enabled = Janus.Windows.UI.InheritableBoolean.True
                Me.mnuSelectorRefresh.Enabled = Janus.Windows.UI.InheritableBoolean.True
                Me.mnuSelectAll.Tag = "GridEX_Filters"
                Me.mnuSelectNone.Tag = "GridEX_Filters"
                Me.mnuSelectorRefresh.Tag = "GridEX_Filters"
                ' Empty tags and disabled state keep the column commands from acting on the filter
                ' list.
                Me.mnuMakeUniqColumns.Tag = ""
                Me.mnuMakeSingleColumn.Tag = ""
                Me.mnuMakeUniqColumns.Enabled = Janus.Windows.UI.InheritableBoolean.False
                Me.mnuMakeSingleColumn.Enabled = Janus.Windows.UI.InheritableBoolean.False

                ' The activity manager item is rewritten on every right-click here, with its tag,
                ' image, text and enabled state all set. Any other grid that shows this menu must
                ' set them again for its own use.
                Me.mnuActivityManager.Tag = "GridEX_Filters"
                Me.mnuActivityManager.ImageIndex = 112
                Me.mnuActivityManager.Text = "Manage Filters..."
                Me.mnuActivityManager.Enabled = Janus.Windows.UI.InheritableBoolean.True
                Me.ContextMenuFilterPanels.Show(Me)
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GridEX_Filters_MouseDown")
        End Try
    End Sub

    Private Sub GridEX_Filters_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' A double-click anywhere on the filter grid goes straight to OpenFilter. No row or area is
    ''' checked first.
    ''' </summary>
    Private Sub GridEX_Filters_dblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX_Filters.DoubleClick
        OpenFilter()
    End Sub


    ''' <summary>
    ''' Acts only when the selector (check-box) column changes. It copies the current row's checked
    ''' state into the matching rule rows and saves the rule set. It then rebinds the grid from the
    ''' file and refreshes the calendar or defers the refresh.
    ''' </summary>
    Private Sub GridEX_Filters_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX_Filters.CellValueChanged
        Try

            If e.Column.ActAsSelector = True Then
                Dim isChecked As Boolean = False
                Dim bDisableRefresh As Boolean

                isChecked = False

                ' GetRow returns the grid's current row, which is the row whose check box raised
                ' this event.
                isChecked = GridEX_Filters.GetRow.IsChecked


                ' The bound item is the object GridExBase built, so its Key is read to find the
                ' matching rows in the rule DataSet.
                Dim ID As String = GridEX_Filters.GetRow.DataRow.Key

                ' Every rule row whose Key matches is updated, so duplicate keys all take the same
                ' enabled state.
                For Each row As DataRow In oDSCalendarFilters.Tables("Rules").Rows
                    If row("Key") = ID Then
                        row("isEnabled") = isChecked
                    End If
                Next

                ' bDisableRefresh stays True only when no rule has isEnabled equal to TRUE. With
                ' three rules all unticked it stays True, and the schedule's FilterCondition is
                ' cleared. With one ticked rule the scan stops at that row and the condition is
                ' left alone.
                bDisableRefresh = True
                For Each row As DataRow In oDSCalendarFilters.Tables("Rules").Rows
                    If row("isEnabled") = "TRUE" Then
                        bDisableRefresh = False
                        Exit For
                    End If
                Next

                If bDisableRefresh Then Schedule1.FilterCondition = Nothing


                ' The DataSet is written with its schema, so column types come back intact when
                ' BindFiltersCalendar reloads the file on the next line.
                oDSCalendarFilters.WriteXml(PreferencesCVP.xmlFileNameCalendarFilters, XmlWriteMode.WriteSchema)
                ' Rebinding assigns a freshly loaded set to oDSCalendarFilters, so the set edited
                ' above is no longer referenced after this call.
                BindFiltersCalendar()


                ' ModifierKeys is compared with single keys. Ctrl alone or Shift alone defers the
                ' refresh by setting NeedToRefreshAfterSelectingMultiples, so several filters can
                ' be ticked before one refresh. No modifier, Alt, or a combination such as
                ' Ctrl+Shift (which equals neither single key) refreshes at once.
                If Control.ModifierKeys <> Keys.Control And Control.ModifierKeys <> Keys.Shift Then
                    RefreshCalendar()
                Else
                    NeedToRefreshAfterSelectingMultiples = True
                End If
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GridEX_Filters_CellValueChanged")
        End Try

    End Sub


    Private Sub GridEX_Filters_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_Filters.FormattingRow
    End Sub

    ''' <summary>
    ''' Sets each record row's check box from the Enabled property of its bound item as the grid
    ''' loads rows, so the check marks are restored after every rebind. The cast throws for any
    ''' other bound type, and that is logged once per row.
    ''' </summary>
    Private Sub GridEX_Filters_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_Filters.LoadingRow
        Try
            ' Only record rows have a bound rule item, so group and other row types keep their
            ' default check state.
            If e.Row.RowType = RowType.Record Then
                e.Row.IsChecked = CType(e.Row.DataRow, Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition).Enabled
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GridEX_Filters_LoadingRow")
        End Try
    End Sub


    ''' <summary>
    ''' Loads the filter rules from their XML file into oDSCalendarFilters, wraps each row for the
    ''' grid and binds the list. The check-box handler also calls this after each change, so the
    ''' grid always shows what was just saved.
    ''' </summary>
    Public Sub BindFiltersCalendar()
        Try
            oDSCalendarFilters = Gallanex.Common.Classes.Activities.LoadCalendarFiltersFromXML(HostFramework, PreferencesCVP.xmlFileNameCalendarFilters)
            Dim aCollect As New ArrayList
            For Each row As DataRow In oDSCalendarFilters.Tables("Rules").Rows
                Dim ID As Guid
                aCollect.Add(GridExFunctions.GridExBase(Me.GridEX_Filters, row, 0, "KEY", ID))
            Next
            ' Filters are sorted by SortID rather than Key, which keeps the order stored in the
            ' file.
            Gallanex.Common.Utilities.Arrays.SortObjectCol(aCollect, 0, aCollect.Count - 1, "SortID")
            GridEX_Filters.SetDataBinding(aCollect, "")
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "BindCalendarFilters")
        End Try
    End Sub


    ''' <summary>
    ''' Only loads the holiday calendar rules into oDSCalendarGoogle. No grid is bound here, and a
    ''' failure is logged and leaves the field unchanged.
    ''' </summary>
    Public Sub BindGoogleCalendars()
        Try
            oDSCalendarGoogle = LoadCalendarGoogleFromXML(PreferencesCVP.xmlFileNameCalendarGoogle)
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "BindCalendarFilters")
        End Try
    End Sub


    ''' <summary>
    ''' Returns the holiday calendar rule set stored at FileName. When the file is absent, a default
    ''' list of 39 disabled entries with SortID 1 to 39 is built. In either case the set is written
    ''' back when the file is free, then cleared and read again, so callers get the file's contents.
    ''' No return type is declared, so the result is typed as Object.
    ''' </summary>
    Friend Function LoadCalendarGoogleFromXML(ByVal FileName As String)

        ' Rules is a typed DataSet whose Rules table provides the Column2, isEnabled, Key and
        ' SortID columns filled below.
        Dim ds As New Gallanex.Common.GridEx.Rules

        Try

            If File.Exists(FileName) Then
                ' The set starts empty, so after this read it holds only the rows from the file.
                ds.ReadXml(FileName)

            Else

                'CREATE

                Dim dr As DataRow

                ' Each default row stores a display name in Column2, a feed address in Key,
                ' isEnabled False and a SortID that fixes its place in the list. Every entry
                ' therefore starts unticked until the user enables it.
                dr = ds.Tables("Rules").NewRow
                dr("Column2") = "United States Holidays"
                dr("isEnabled") = False
                dr("Key") = "http://www.google.com/calendar/feeds/usa__en@holiday.calendar.google.com/public/full"
                dr("SortID") = 1
                ds.Tables("Rules").Rows.Add(dr)

                dr = ds.Tables("Rules").NewRow
                dr("Column2") = "United Kingdom Holidays"
                dr("isEnabled") = False
                dr("Key") = "http://www.google.com/calendar/feeds/uk__en@holiday.calendar.google.com/public/full"
                dr("SortID") = 2

                ds.Tables("Rules").Rows.Add(dr)

                dr = ds.Tables("Rules").NewRow
                dr("Column2") = "Canadian Holidays"
                dr("isEnabled") = False
                dr("Key") = "http://www.google.com/calendar/feeds/canadian__en@holiday.calendar.google.com/public/full"
                dr("SortID") = 3

                ds.Tables("Rules").Rows.Add(dr)

                dr = ds.Tables("Rules").NewRow
                dr("Column2") = "French Holidays"
                dr("isEnabled") = False
                dr("Key") = "http://www.google.com/calendar/feeds/french__en@holiday.calendar.google.com/public/full"
                dr("SortID") = 4

                ds.Tables("Rules").Rows.Add(dr)

                dr = ds.Tables("Rules").NewRow
                dr("Column2") = "German Holidays"
                dr("isEnabled") = False
                dr("Key") = "http://www.google.com/calendar/feeds/german__en@holiday.calendar.google.com/public/full"
                dr("SortID") = 5
                ds.Tables("Rules").Rows.Add(dr)


                dr = ds.Tables("Rules").NewRow
                dr("Column2") = "Australian Holidays"
                dr("isEnabled") = False
                dr("Key") = "http://www.google.com/calendar/feeds/australian__en@holiday.calendar.google.com/public/full"
                dr("SortID") = 6
                ds.Tables("Rules").Rows.Add(dr)


                dr = ds.Tables("Rules").NewRow
                dr("Column2") = "Austrian Holidays"
                dr("isEnabled") = False
                dr("Key") = "http://www.google.com/calendar/feeds/austrian__en@holiday.calendar.google.com/public/full"
                dr("SortID") = 7
                ds.Tables("Rules").Rows.Add(dr)


                dr = ds.Tables("Rules").NewRow
                dr("Column2") = "Brazilian Holidays"
                dr("isEnabled") = False
                dr("Key") = "http://www.google.com/calendar/feeds/brazilian__en@holiday.calendar.google.com/public/full"
                dr("SortID") = 8
                ds.Tables("Rules").Rows.Add(dr)

                dr = ds.Tables("Rules").NewRow
                dr("Column2") = "China Holidays"
                dr("isEnabled") = False
                dr("Key") = "http://www.google.com/calendar/feeds/china__en@holiday.calendar.google.com/public/full"
                dr("SortID") = 9
                ds.Tables("Rules").Rows.Add(dr)


                dr = ds.Tables("Rules").NewRow
                dr("Column2") = "Christian Holidays"
                dr("isEnabled") = False
                dr("Key") = "http://www.google.com/calendar/feeds/christian__en@holiday.calendar.google.com/public/full"
                dr("SortID") = 10
                ds.Tables("Rules").Rows.Add(dr)

                dr = ds.Tables("Rules").NewRow
                dr("Column2") = "Danish Holidays"
                dr("isEnabled") = False
                dr("Key") = "http://www.google.com/calendar/feeds/danish__en@holiday.calendar.google.com/public/full"
                dr("SortID") = 11
                ds.Tables("Rules").Rows.Add(dr)


                dr = ds.Tables("Rules").NewRow
                dr("Column2") = "Dutch Holidays"
                dr("isEnabled") = False
                dr("Key") = "http://www.google.com/calendar/feeds/dutch__en@holiday.calendar.google.com/public/full"
                dr("SortID") = 12
                ds.Tables("Rules").Rows.Add(dr)


                dr = ds.Tables("Rules").NewRow
                dr("Column2") = "Finnish Holidays"
                dr("isEnabled") = False
                dr("Key") = "http://www.google.com/calendar/feeds/finnish__en@holiday.calendar.google.com/public/full"
                dr("SortID") = 13
                ds.Tables("Rules").Rows.Add(dr)


                dr = ds.Tables("Rules").NewRow
                dr("Column2") = "Greek Holidays"
                dr("isEnabled") = False
                dr("Key") = "http://www.google.com/calendar/feeds/greek__en@holiday.calendar.google.com/public/full"
                dr("SortID") = 14
                ds.Tables("Rules").Rows.Add(dr)


                dr = ds.Tables("Rules").NewRow
                dr("Column2") = "Hong Kong (C) Holidays"
                dr("isEnabled") = False
                dr("Key") = "http://www.google.com/calendar/feeds/hong_kong_c__en@holiday.calendar.google.com/public/full"
                dr("SortID") = 15
                ds.Tables("Rules").Rows.Add(dr)


                dr = ds.Tables("Rules").NewRow
                dr("Column2") = "Hong Kong Holidays"
                dr("isEnabled") = False
                dr("Key") = "http://www.google.com/calendar/feeds/hong_kong__en@holiday.calendar.google.com/public/full"
                dr("SortID") = 16
                ds.Tables("Rules").Rows.Add(dr)

                dr = ds.Tables("Rules").NewRow
                dr("Column2") = "Indian Holidays"
                dr("isEnabled") = False
                dr("Key") = "http://www.google.com/calendar/feeds/indian__en@holiday.calendar.google.com/public/full"
                dr("SortID") = 17
                ds.Tables("Rules").Rows.Add(dr)


                dr = ds.Tables("Rules").NewRow
                dr("Column2") = "Indonesian Holidays"
                dr("isEnabled") = False
                dr("Key") = "http://www.google.com/calendar/feeds/indonesian__en@holiday.calendar.google.com/public/full"
                dr("SortID") = 18
                ds.Tables("Rules").Rows.Add(dr)


                dr = ds.Tables("Rules").NewRow
                dr("Column2") = "Irish Holidays"
                dr("isEnabled") = False
                dr("Key") = "http://www.google.com/calendar/feeds/irish__en@holiday.calendar.google.com/public/full"
                dr("SortID") = 19
                ds.Tables("Rules").Rows.Add(dr)


                dr = ds.Tables("Rules").NewRow
                dr("Column2") = "Islamic Holidays"
                dr("isEnabled") = False
                dr("Key") = "http://www.google.com/calendar/feeds/islamic__en@holiday.calendar.google.com/public/full"
                dr("SortID") = 20
                ds.Tables("Rules").Rows.Add(dr)


                dr = ds.Tables("Rules").NewRow
                dr("Column2") = "Italian Holidays"
                dr("isEnabled") = False
                dr("Key") = "http://www.google.com/calendar/feeds/italian__en@holiday.calendar.google.com/public/full"
                dr("SortID") = 21
                ds.Tables("Rules").Rows.Add(dr)

                dr = ds.Tables("Rules").NewRow
                dr("Column2") = "Japanese Holidays"
                dr("isEnabled") = False
                dr("Key") = "http://www.google.com/calendar/feeds/japanese__en@holiday.calendar.google.com/public/full"
                dr("SortID") = 22
                ds.Tables("Rules").Rows.Add(dr)


                dr = ds.Tables("Rules").NewRow
                dr("Column2") = "Jewish Holidays"
                dr("isEnabled") = False
                dr("Key") = "http://www.google.com/calendar/feeds/jewish__en@holiday.calendar.google.com/public/full"
                dr("SortID") = 23
                ds.Tables("Rules").Rows.Add(dr)


                dr = ds.Tables("Rules").NewRow
                dr("Column2") = "Malaysian Holidays"
                dr("isEnabled") = False
                dr("Key") = "http://www.google.com/calendar/feeds/malaysia__en@holiday.calendar.google.com/public/full"
                dr("SortID") = 24
                ds.Tables("Rules").Rows.Add(dr)


                dr = ds.Tables("Rules").NewRow
                dr("Column2") = "Mexican Holidays"
                dr("isEnabled") = False
                dr("Key") = "http://www.google.com/calendar/feeds/mexican__en@holiday.calendar.google.com/public/full"
                dr("SortID") = 25
                ds.Tables("Rules").Rows.Add(dr)


                dr = ds.Tables("Rules").NewRow
                dr("Column2") = "New Zealand Holidays"
                dr("isEnabled") = False
                dr("Key") = "http://www.google.com/calendar/feeds/new_zealand__en@holiday.calendar.google.com/public/full"
                dr("SortID") = 26
                ds.Tables("Rules").Rows.Add(dr)

                dr = ds.Tables("Rules").NewRow
                dr("Column2") = "Norwegian Holidays"
                dr("isEnabled") = False
                dr("Key") = "http://www.google.com/calendar/feeds/norwegian__en@holiday.calendar.google.com/public/full"
                dr("SortID") = 27
                ds.Tables("Rules").Rows.Add(dr)



                dr = ds.Tables("Rules").NewRow
                dr("Column2") = "Philippines Holidays"
                dr("isEnabled") = False
                dr("Key") = "http://www.google.com/calendar/feeds/philippines__en@holiday.calendar.google.com/public/full"
                dr("SortID") = 28
                ds.Tables("Rules").Rows.Add(dr)


                dr = ds.Tables("Rules").NewRow
                dr("Column2") = "Polish Holidays"
                dr("isEnabled") = False
                dr("Key") = "http://www.google.com/calendar/feeds/polish__en@holiday.calendar.google.com/public/full"
                dr("SortID") = 29
                ds.Tables("Rules").Rows.Add(dr)

                dr = ds.Tables("Rules").NewRow
                dr("Column2") = "Portuguese Holidays"
                dr("isEnabled") = False
                dr("Key") = "http://www.google.com/calendar/feeds/portuguese__en@holiday.calendar.google.com/public/full"
                dr("SortID") = 30
                ds.Tables("Rules").Rows.Add(dr)

                dr = ds.Tables("Rules").NewRow
                dr("Column2") = "Russian Holidays"
                dr("isEnabled") = False
                dr("Key") = "http://www.google.com/calendar/feeds/russian__en@holiday.calendar.google.com/public/full"
                dr("SortID") = 31
                ds.Tables("Rules").Rows.Add(dr)

                dr = ds.Tables("Rules").NewRow
                dr("Column2") = "Singapore Holidays"
                dr("isEnabled") = False
                dr("Key") = "http://www.google.com/calendar/feeds/singapore__en@holiday.calendar.google.com/public/full"
                dr("SortID") = 32
                ds.Tables("Rules").Rows.Add(dr)

                dr = ds.Tables("Rules").NewRow
                dr("Column2") = "South Africa Holidays"
                dr("isEnabled") = False
                dr("Key") = "http://www.google.com/calendar/feeds/sa__en@holiday.calendar.google.com/public/full"
                dr("SortID") = 33
                ds.Tables("Rules").Rows.Add(dr)


                dr = ds.Tables("Rules").NewRow
                dr("Column2") = "South Korean Holidays"
                dr("isEnabled") = False
                dr("Key") = "http://www.google.com/calendar/feeds/south_korea__en@holiday.calendar.google.com/public/full"
                dr("SortID") = 34
                ds.Tables("Rules").Rows.Add(dr)

                dr = ds.Tables("Rules").NewRow
                dr("Column2") = "Spain Holidays"
                dr("isEnabled") = False
                dr("Key") = "http://www.google.com/calendar/feeds/spain__en@holiday.calendar.google.com/public/full"
                dr("SortID") = 35
                ds.Tables("Rules").Rows.Add(dr)

                dr = ds.Tables("Rules").NewRow
                dr("Column2") = "Swedish Holidays"
                dr("isEnabled") = False
                dr("Key") = "http://www.google.com/calendar/feeds/swedish__en@holiday.calendar.google.com/public/full"
                dr("SortID") = 36
                ds.Tables("Rules").Rows.Add(dr)

                dr = ds.Tables("Rules").NewRow
                dr("Column2") = "Taiwan Holidays"
                dr("isEnabled") = False
                dr("Key") = "http://www.google.com/calendar/feeds/taiwan__en@holiday.calendar.google.com/public/full"
                dr("SortID") = 37
                ds.Tables("Rules").Rows.Add(dr)

                dr = ds.Tables("Rules").NewRow
                dr("Column2") = "Thai Holidays"
                dr("isEnabled") = False
                dr("Key") = "http://www.google.com/calendar/feeds/thai__en@holiday.calendar.google.com/public/full"
                dr("SortID") = 38
                ds.Tables("Rules").Rows.Add(dr)

                dr = ds.Tables("Rules").NewRow
                dr("Column2") = "Vietnamese Holidays"
                dr("isEnabled") = False
                dr("Key") = "http://www.google.com/calendar/feeds/vietnamese__en@holiday.calendar.google.com/public/full"
                dr("SortID") = 39
                ds.Tables("Rules").Rows.Add(dr)

            End If

            'Check is File is Locked

            Dim Counter As Int32 = 0
            ' Polls every 100 ms while the file is in use. Counter passes 50 after the 51st sleep,
            ' so the wait gives up after about 5.1 seconds.
            Do Until Computer.FileInUse(FileName) = False
                Thread.Sleep(100)
                Counter += 1
                If Counter > 50 Then Exit Do
            Loop

            ' If the file is still in use, the write is skipped but the reread below still runs.
            ' For a newly built default list, that means the defaults are not saved and the reread
            ' depends on the file.
            If Computer.FileInUse(FileName) Then
            Else
                ds.WriteXml(FileName, XmlWriteMode.WriteSchema)
            End If

            ' Clearing first means the set ends with only the rows read from the file and no
            ' copies of the rows already in memory.
            ds.Tables("Rules").Rows.Clear()

            ds.ReadXml(FileName)

            Return ds
        Catch ex As Exception
            ' Any failure, including a file that cannot be read at the reread, is logged with the
            ' file name and returns a new empty Rules set. Both paths in this function therefore
            ' return a Rules set.
            LogError.Write(ex, "LoadCalendarGoogleFromXML : " & FileName)
            Return New Gallanex.Common.GridEx.Rules
        End Try

    End Function

    ''' <summary>
    ''' Saves the layouts through the private overload, passing False.
    ''' </summary>
    Public Sub SavePreferences()
        SavePreferences(False)
    End Sub

    ''' <summary>
    ''' Saves the schedule grid and task list layouts under the current database folder, then the
    ''' panel manager layout. The panel file path is used as it stands, with no database folder
    ''' prefix.
    ''' </summary>
    Private Sub SavePreferences(ByVal Refresh As Boolean)
        Try
            Gallanex.Common.GridEx.GridExFunctions.GridExSaveLayouts(PreferencesCVP.CurrentDatabaseFolder & PreferencesCVP.xmlFileNameCurrentLayoutSchedule, Me.usrGridExSchedule.GridEXTasks)
            Gallanex.Common.GridEx.GridExFunctions.GridExSaveLayouts(PreferencesCVP.CurrentDatabaseFolder & PreferencesCVP.xmlFileNameCurrentLayoutTaskList, GridExTaskList)

            ' With Schedule.UniquePanelsPosition equal to TRUE, a dot and the schedule's current
            ' view name are appended to the panel file name, so each view keeps its own panel
            ' arrangement. Any other value saves one shared panel layout for all views.
            If PreferencesCVP.GetValue("Schedule.UniquePanelsPosition") = "TRUE" Then
                Gallanex.Common.GridEx.PanelFunctions.PanelSaveLayouts(PreferencesCVP.xmlFileNamePanelLayout & "." & Me.Schedule1.View.ToString(), Me.UiPanelManager1)
            Else
                Gallanex.Common.GridEx.PanelFunctions.PanelSaveLayouts(PreferencesCVP.xmlFileNamePanelLayout, Me.UiPanelManager1)
            End If
        Catch ex As Exception
            LogError.Write(ex, "usrViewCalendar:SavePreferences")
        End Try
    End Sub


End Class
