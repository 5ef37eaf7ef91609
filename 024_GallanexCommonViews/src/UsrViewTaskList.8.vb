' Works out the date window for the task list, fetches the matching activities, binds the selector
' grids from XML files named in the task list preferences, and handles toolbar and menu actions
' such as settings, map, help and print. GetActivities turns a range key, taken from the selected
' date range row or the stored preference, into start and end times, then passes them with the
' filter data sets to GetActivitiesForTaskList. BindSelectorsAll fills each selector from its own
' file, and the settings dialog leads back into it. Most handlers log their errors through
' LogError.Write and carry on rather than letting exceptions reach the host.
Imports Act.Framework.Activities
Imports Act.Framework.Contacts
Imports Gallanex.Common.Classes.Activities
Imports Gallanex.Common.Utilities
Partial Public Class UsrViewTaskList
    Inherits System.Windows.Forms.UserControl

#Region "Private Functions"

    ''' <summary>
    ''' Returns Nothing when anything fails, after logging, so callers must handle a missing list.
    ''' The cleared, private and timeless flags passed to the query are read from PreferencesTLP and
    ''' compared with "TRUE", not taken from the matching parameters.
    ''' </summary>
    Friend Function GetActivities(ByVal StartDate As Date, ByVal EndDate As Date, ByVal dsTypes As DataSet, ByVal dsPriorities As DataSet, ByVal dsUsers As DataSet, ByVal ShowCleared As Boolean, ByVal ShowPrivate As Boolean, ByVal ShowOnlyTimeless As Boolean) As Act.Framework.Activities.ActivityList
        Dim RangeKey As String
        Dim RangeCmjEndDate As String
        Dim RangeCmjStartDate As String

        Try

            ' A Date compared to Nothing is its default value, midnight of year 1, so the range is
            ' worked out only when either bound is unset. Dates that are both given skip the key
            ' lookup and go straight to the order check.
            If StartDate = Nothing Or EndDate = Nothing Then

                ' Placeholders: a key that matches no Case leaves both bounds at the same instant,
                ' which gives a zero-length window instead of an error.
                StartDate = Date.Now
                EndDate = Date.Now

                ' Selects the first date range row when none is selected, so a non-empty grid
                ' always supplies the key below.
                If Me.GridEXDateRange.SelectedItems.Count = 0 Then
                    If Me.GridEXDateRange.RowCount <> 0 Then Me.GridEXDateRange.SelectedItems.Add(0)
                End If

                RangeCmjStartDate = "1/1/1753 12:00:00 AM"
                RangeCmjEndDate = "1/1/9999 11:59:59 PM"
                ' Fallback key, kept only when the grid is empty and the stored preference lookup
                ' below fails.
                RangeKey = "Today"

                If Me.GridEXDateRange.SelectedItems.Count <> 0 Then
                    RangeKey = Me.GridEXDateRange.SelectedItems(0).GetRow().DataRow.key 'the selected row in the gridex
                Else

                    Try
                        ' The stored "CurrentDateRange" preference is used as an index into the
                        ' grid's data source, and its row's key is read late-bound. Any failure
                        ' here, such as a bad index, is swallowed and leaves "Today".
                        RangeKey = Me.GridEXDateRange.DataSource.Item(Me.PreferencesTLP.GetValue("CurrentDateRange")).key

                    Catch ex As Exception

                    End Try

                End If

                Select Case RangeKey
                    ' An empty key is treated like "All Dates" and spans the full pair of bounds
                    ' above.
                    Case "All Dates", ""
                        StartDate = CDate(RangeCmjStartDate)
                        EndDate = CDate(RangeCmjEndDate)

                    Case "Today"
                        StartDate = Date.Today
                        ' TimeSpan(1) is one tick (100 ns), so the end is 23:59:59.9999999 of the
                        ' same day and the whole day is included without reaching the next
                        ' midnight.
                        EndDate = (Date.Today.AddDays(1) - New System.TimeSpan(1))
                        ' Only the single-day keys (Today, Tomorrow, Yesterday) reset
                        ' TaskListLastRefreshTime; the other ranges leave it as it was.
                        Me.TaskListLastRefreshTime = 0

                    Case "Tomorrow"
                        StartDate = Date.Today.AddDays(1)
                        EndDate = (Date.Today.AddDays(2) - New System.TimeSpan(1))
                        Me.TaskListLastRefreshTime = 0

                    Case "Yesterday"
                        StartDate = Date.Today.AddDays(-1)
                        EndDate = (Date.Today - New System.TimeSpan(1))
                        Me.TaskListLastRefreshTime = 0

                    Case "Past"
                        StartDate = CDate(RangeCmjStartDate)
                        ' Ends exactly at today's midnight, so only activities stamped at 00:00
                        ' today fall inside; the rest of today is left out.
                        EndDate = Date.Today

                    Case "Future"
                        ' Starts at tomorrow's midnight, so it does not overlap "Today".
                        StartDate = Date.Today.AddDays(1)
                        EndDate = CDate(RangeCmjEndDate)

                    Case "Today and Future"
                        StartDate = Date.Today
                        EndDate = CDate(RangeCmjEndDate)

                    Case "Today and Past"
                        StartDate = CDate(RangeCmjStartDate)
                        EndDate = (Date.Today.AddDays(1) - New System.TimeSpan(1))

                    Case "Today and Next 7 days"
                        StartDate = Date.Today
                        ' AddDays(8) minus one tick covers today plus seven full days after it,
                        ' eight calendar days in all; the 30-day case below works the same way and
                        ' covers 31.
                        EndDate = (Date.Today.AddDays(8) - New System.TimeSpan(1))

                    Case "Today and Next 30 days"
                        StartDate = Date.Today
                        EndDate = (Date.Today.AddDays(31) - New System.TimeSpan(1))

                    Case "Today and Last 7 days"
                        ' Starts at 00:00 seven days back.
                        StartDate = Date.Today.AddDays(-7)
                        EndDate = (Date.Today.AddDays(1) - New System.TimeSpan(1))
                    Case "Today and Last 30 days"
                        StartDate = Date.Today.AddDays(-30)
                        EndDate = (Date.Today.AddDays(1) - New System.TimeSpan(1))
                    Case "Last Week"
                        'start date and end of the week
                        HostApplication.UIActivityManager.CurrentWeek(StartDate, EndDate)

                        'going to past
                        StartDate = StartDate.AddDays(-7)
                        EndDate = EndDate.AddDays(-7)

                    Case "Last Month"
                        ' AddMonths(-1) on the 1st of this month crosses the year in January,
                        ' giving December 1 of the year before. The end is one second, not one
                        ' tick, before this month's 1st, so it stops at 23:59:59.
                        StartDate = New Date(Date.Now.Year, Date.Now.Month, 1).AddMonths(-1)
                        EndDate = New Date(Date.Now.Year, Date.Now.Month, 1).AddSeconds(-1)

                    Case "Current Week"
                        ' The host's UIActivityManager fills both bounds directly. No shift is
                        ' applied, unlike the week cases around it.
                        HostApplication.UIActivityManager.CurrentWeek(StartDate, EndDate)

                    Case "Current Month"
                        HostApplication.UIActivityManager.CurrentMonth(StartDate, EndDate)

                    Case "Next Week"

                        'start date and end of the week
                        HostApplication.UIActivityManager.CurrentWeek(StartDate, EndDate)
                        'going to the future
                        StartDate = StartDate.AddDays(7)
                        EndDate = EndDate.AddDays(7)

                    Case "Next Month"
                        ' Start is the 1st of next month and end is one tick before the 1st of the
                        ' month after, both built from the 1st of this month.
                        StartDate = New Date(Date.Today.Year, Date.Today.Month, 1).AddMonths(1)
                        EndDate = New Date(Date.Today.Year, Date.Today.Month, 1).AddMonths(2) - New System.TimeSpan(1)

                    Case "Custom..."
                        Try
                            ' Both stored bounds must be non-empty, or the full range is used. A
                            ' value that CDate cannot parse is caught below and also falls back to
                            ' the full range.
                            If Me.PreferencesTLP.GetValue("CurrentDateRangeStart") <> String.Empty And Me.PreferencesTLP.GetValue("CurrentDateRangeEnd") <> String.Empty Then
                                StartDate = CDate(Me.PreferencesTLP.GetValue("CurrentDateRangeStart"))
                                EndDate = CDate(Me.PreferencesTLP.GetValue("CurrentDateRangeEnd"))
                                ' Moves the end to the last tick of the stored end day, so a
                                ' custom range that starts and ends on the same day covers that
                                ' whole day.
                                EndDate = EndDate.AddDays(1) - New System.TimeSpan(1)
                            Else
                                StartDate = CDate(RangeCmjStartDate)
                                EndDate = CDate(RangeCmjEndDate)
                            End If
                        Catch ex As Exception
                            StartDate = CDate(RangeCmjStartDate)
                            EndDate = CDate(RangeCmjEndDate)

                        End Try
                End Select

            End If

            ' This is thrown inside the Try, so the Catch below logs it and the method returns
            ' Nothing. A custom range whose end day comes before its start day ends up here.
            If StartDate > EndDate Then
                Throw New Exception("End date can not be befre start date")
            End If

            Return Gallanex.Common.Classes.Activities.GetActivitiesForTaskList(HostFramework, StartDate, EndDate, dsTypes, dsPriorities, dsUsers, Me.PreferencesTLP.GetValue("Show Cleared Tasks") = "TRUE", Me.PreferencesTLP.GetValue("Show Private") = "TRUE", Me.PreferencesTLP.GetValue("Only Show Timeless") = "TRUE")

        Catch ex As Exception
            ' Adds the selected range key to the log entry when a row is selected, to show which
            ' range failed.
            If Me.GridEXDateRange.SelectedItems.Count <> 0 Then
                LogError.Write(ex, "GetActivities - " & Me.GridEXDateRange.SelectedItems(0).GetRow().DataRow.key)
            Else
                LogError.Write(ex, "GetActivities")
            End If
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Reloads the task list whenever the host reports that the current opportunity changed.
    ''' </summary>
    Private Sub HostApplication_CurrentOpportunityChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.RefreshTaskList()
    End Sub

    Private Sub StatusBar1_PanelClick(ByVal sender As Object, ByVal e As System.Windows.Forms.StatusBarPanelClickEventArgs)
        Try
            ' Only the second status bar panel reacts. Its text is passed to Process.Start as a
            ' path or address, and any launch failure is silently ignored.
            If e.StatusBarPanel Is Me.StatusBar.Panels(1) Then
                Process.Start(Me.StatusBar.Panels(1).Text)
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' True only when the root table exists, has at least one child table, and the first child
    ''' table has a visible column. Any other child tables are not checked, and errors are logged
    ''' and give False.
    ''' </summary>
    Private Function isHierarchical(ByVal Gridex As Janus.Windows.GridEX.GridEX) As Boolean
        Try
            Dim HasVisibleColumns As Boolean
            HasVisibleColumns = False

            If Not Gridex.RootTable Is Nothing Then
                If Gridex.RootTable.ChildTables.Count <> 0 Then
                    For Each Ocolumn As Janus.Windows.GridEX.GridEXColumn In Gridex.RootTable.ChildTables(0).Columns
                        If Ocolumn.Visible Then
                            HasVisibleColumns = True
                            Exit For
                        End If
                    Next
                End If
            End If

            isHierarchical = HasVisibleColumns
        Catch ee As Exception
            LogError.Write(ee, "isHierarchical")
            isHierarchical = False
        End Try

    End Function

#End Region

#Region "Bind Drop downs"

    ''' <summary>
    ''' Entry point for the first binding; any exception that escapes BindSelectorsAll is logged
    ''' here.
    ''' </summary>
    Public Sub BindSelectorsFirstTime()


        Try
            Me.BindSelectorsAll()
        Catch ex As Exception
            LogError.Write(ex, "BindSelectorsFirstTime")
        End Try

    End Sub
    ''' <summary>
    ''' Each binding has its own Try, so a missing or bad XML file is logged with its file name and
    ''' the remaining selectors are still bound. The date range grid, which GetActivities reads, is
    ''' bound last.
    ''' </summary>
    Friend Sub BindSelectorsAll()

        'Binds drop downs with the oRules
        Try
            Me.BindTaskOptions(Me.PreferencesTLP.xmlFileNameTaskOptions)
        Catch ex As Exception
            LogError.Write(ex, "BindTaskOptions:" & Me.PreferencesTLP.xmlFileNameTaskOptions)
        End Try

        Try
            Me.BindColorsGridEx(Me.PreferencesTLP.xmlFileNameColorRules, True)
        Catch ex As Exception
            LogError.Write(ex, "BindColors:" & Me.PreferencesTLP.xmlFileNameColorRules)
        End Try

        Try
            Me.BindPriorities(Me.PreferencesTLP.xmlFileNameTaskPriorities)
        Catch ex As Exception
            LogError.Write(ex, "BindPriorities:" & Me.PreferencesTLP.xmlFileNameTaskPriorities)
        End Try

        Try
            Me.BindTypes(Me.PreferencesTLP.xmlFileNameTaskTypes)
        Catch ex As Exception
            LogError.Write(ex, "BindTypes:" & Me.PreferencesTLP.xmlFileNameTaskTypes)
        End Try

        Try
            Me.BindEvents(Me.PreferencesTLP.xmlFileNameTaskEvents)
        Catch ex As Exception
            LogError.Write(ex, "BindEvetns:" & Me.PreferencesTLP.xmlFileNameTaskEvents)
        End Try

        Try
            Me.BindAvailUsers(Me.PreferencesTLP.xmlFileNameTaskAvailUsers)
        Catch ex As Exception
            LogError.Write(ex, "BindAvailUser:" & Me.PreferencesTLP.xmlFileNameTaskAvailUsers)

        End Try


        Try
            Me.BindDateRange(Me.PreferencesTLP.xmlFileNameTaskDates, True)
        Catch ex As Exception
            LogError.Write(ex, "BindDateRange:" & Me.PreferencesTLP.xmlFileNameTaskDates)
        End Try

    End Sub

#End Region

#Region "Actions"

    Public Sub OpenFilters()
        Try
            MessageBox.Show("Not implemeneted yet")
        Catch ex As Exception
            LogError.Write(ex, "OpenFilters")
        End Try
    End Sub

    ''' <summary>
    ''' Saves preferences first so the settings dialog, which is given PreferencesTLP and
    ''' PreferencesDIT, starts from the current state. On OK the selectors are rebound, preferences
    ''' reloaded and the list refreshed, in that order. Cancel changes nothing.
    ''' </summary>
    Public Sub OpenAbout()
        Try
            Me.SavePreferences()
            Using frm As New Global.Gallanex.Common.Views.frmSettingsTaskList(Me.HostApplication, Me.HostFramework, Me.oDSSubEntities, Global.Gallanex.Common.Utilities.GallanexEnumorators.ProductMode.Dealmaker, Global.Gallanex.Common.Utilities.GallanexEnumorators.ApplicationMode.TaskList, String.Empty, String.Empty, Me.PreferencesDIT, Nothing, Me.PreferencesTLP)

                If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                    Me.BindSelectorsAll()
                    Me.LoadPreferences()
                    Me.RefreshTaskList()
                End If
            End Using

        Catch ex As Exception
            LogError.Write(ex, "OpenAbout")
        End Try

    End Sub

    ''' <summary>
    ''' Opens the fixed help page with the shell's default handler.
    ''' </summary>
    Private Sub OpenHelp()
        System.Diagnostics.Process.Start("http://www.helpcenter.example/Help.aspx")
    End Sub

    ''' <summary>
    ''' Builds a contact list from the rows of the activities grid and wraps the user's own record
    ''' as a one-item list, then shows the map dialog with both as a modal dialog.
    ''' </summary>
    Public Sub OpenMapit()
        Dim oContvexMyRecord As ContactList
        Dim xContactList As ContactList

        Try

            xContactList = CreateLookupGridEx(Me.HostFramework, False, Me.usrGridEXActivities.GridExActivities, False, False)
            oContvexMyRecord = Me.HostFramework.Contacts.GetContactAsContactList(Me.HostFramework.Contacts.GetMyRecord)

            Dim ofrm As New frmMapit(Me.HostApplication, Me.HostFramework, oContvexMyRecord, xContactList)
            ofrm.ShowDialog()

        Catch ex As Exception
            LogError.Write(ex, "OpenMapit")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the PDF from the plugins folder when it exists; otherwise it tells the user and offers
    ''' a file dialog to locate it, and opens whatever file they confirm.
    ''' </summary>
    Private Sub OpenHelpPDF()
        Dim StrPdfPath As String = Application.StartupPath & "\Plugins\Gallanex Computing\\Impact Suite.PDF"
        Dim Exists As Boolean
        Exists = System.IO.File.Exists(StrPdfPath)

        If Exists Then
            Process.Start(StrPdfPath)
        Else
            Dim MBoxCaption As String = "Gallanex.UI.Impact.v4.chm"
            Dim MBoxMessage As String = "Help file named 'Gallanex.UI.Impact.v4.pdf' was not found." & vbNewLine _
                                        & "Please locate it on the next window."
            MessageBox.Show(MBoxMessage, MBoxCaption, MessageBoxButtons.OK, MessageBoxIcon.Question)

            'Open the file dialog.
            Dim openFileDialog1 As New OpenFileDialog()

            With openFileDialog1
                .DefaultExt = "pdf"
                .InitialDirectory = Application.StartupPath & "\Plugins\Gallanex Computing\"
                .FileName = "Gallanex.UI.Impact.v4.pdf"
                .Filter = "Help Files|*.PDF|All Files| *.*"
                .Title = "Gallanex.UI.Impact.v4.pdf"
                If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    Process.Start(.FileName)
                End If
            End With
            ' The dialog is disposed once the user has chosen or cancelled.
            openFileDialog1.Dispose()
        End If
    End Sub


    ''' <summary>
    ''' Opens or closes every panel in UiPanelManager1 together. Errors are rethrown to the caller
    ''' rather than logged.
    ''' </summary>
    Private Sub PanelStates(ByVal Closed As Boolean, ByVal PanelManager As Janus.Windows.UI.Dock.UIPanelManager)
        Try

            For Each pp As Janus.Windows.UI.Dock.UIPanelBase In Me.UiPanelManager1.Panels
                pp.Closed = Closed
            Next

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' The options dialog edits PreferencesTLP and has its own date range grid. Its selected row is
    ''' copied back afterwards.
    ''' </summary>
    Private Sub UiBtnMoreOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnMoreOptions.Click
        Try

            Dim frmSelectMultiplesTLP As New Gallanex.Common.Views.frmSelectMultiplesTLP(Me, Me.PreferencesTLP)
            frmSelectMultiplesTLP.ShowDialog()

            ' Assigning a different row is left to refresh the list through the grid's row-change
            ' handling. An unchanged row would not trigger that, so the list is refreshed directly
            ' here.
            If Me.GridEXDateRange.Row = frmSelectMultiplesTLP.GridEX_DateRange.Row Then
                'so the row changed wont redraw
                Me.RefreshTaskListPlus()
            Else
                Me.GridEXDateRange.Row = frmSelectMultiplesTLP.GridEX_DateRange.Row
            End If

        Catch ex As Exception
            LogError.Write(ex, "UiBtnMoreOptions_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Printing goes through the print preview routine with the same sender and arguments, and
    ''' errors are logged under this handler's name.
    ''' </summary>
    Private Sub mnuPrint_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuPrint.Click
        Try
            Me.GridExPrintPreview(sender, e)
        Catch ex As Exception
            LogError.Write(ex, "UsrViewTaskList:mnuPrint_Click")
        End Try
    End Sub

    Private Sub uiACTToolbar_CommandClick(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles uiTaskListToolbarExtended.CommandClick

        Dim KeyCommand As String
        KeyCommand = e.Command.Key

    End Sub

#End Region

End Class
