' Works out a date window and filter lists for the task list and fetches the matching activities.
' Alongside this are helpers that bind the filter selectors from preference files and open help,
' map and panel views. GetActivities turns a date-range key into a start and end time. It then
' builds type, priority and user key arrays from the enabled rows of the control's Rules tables.
' These go to a shared activity query, together with the show-cleared, private and timeless flags
' read from PreferencesTLP. Errors are logged and turned into a Nothing result, so callers must
' handle Nothing.
Imports Janus.Windows.UI.Dock
Imports Act.Framework.Activities
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes

Partial Public Class UsrViewTaskList
    Inherits System.Windows.Forms.UserControl

#Region " Internal work functions "
#If False Then ' Repeat of 025's UsrViewTaskList.8.vb GetActivitiesforOpportunity (built there).
    ''' <summary>
    ''' Asks the shared helper for the current opportunity's activities across the whole small-date
    ''' span. Filters come from the control's datasets and PreferencesTLP. On error it logs and
    ''' returns Nothing.
    ''' </summary>
    Friend Function GetActivitiesforOpportunity() As ActivityList
        Try
            Return Gallanex.Common.Classes.Activities.GetActivitiesforOpportunity(Me.HostFramework, Me.HostApplication.ApplicationState.CurrentOpportunity, Me.HostFramework.Activities.MIN_SMALL_DATE_TIME, Me.HostFramework.Activities.MAX_SMALL_DATE_TIME, Me.oDSTasksTypes, Me.oDSTasksPriorities, Me.oDSTasksAvailUsers, (Me.PreferencesTLP.GetValue("Show Cleared Tasks") = "TRUE"), (Me.PreferencesTLP.GetValue("Show Private") = "TRUE"), (Me.PreferencesTLP.GetValue("Only Show Timeless") = "TRUE"), CType(1, FirstInstanceRestriction), Nothing, System.ComponentModel.ListSortDirection.Ascending)
        Catch ex As Exception
            LogError.Write(ex, "usrViewTaskList:GetActivitiesforOpportunity")
            Return Nothing
        End Try
    End Function
#End If

    ''' <summary>
    ''' Returns the task-list activities for a date window. If either date is the default Date
    ''' value, the window comes from the selected date-range key instead. Explicit dates are only
    ''' checked for order. The filter arrays come from the control's own Rules datasets, and the
    ''' flags come from preferences.
    ''' </summary>
    Friend Function GetActivities(ByVal StartDate As Date, ByVal EndDate As Date, ByVal dsTypes As DataSet, ByVal dsPriorities As DataSet, ByVal dsUsers As DataSet, ByVal ShowCleared As Boolean, ByVal ShowPrivate As Boolean, ByVal ShowOnlyTimeless As Boolean) As ActivityList
        Dim drow As DataRow
        Dim itemCount As Long
        ' In VB, comparing a Date with Nothing tests it against the default 1/1/0001. Or evaluates
        ' both sides, so one unset date is enough to switch to key-based ranges.
        If StartDate = Nothing Or EndDate = Nothing Then
            StartDate = Now
            EndDate = Now
            ' With no range chosen, the first row is selected when one exists, so the key lookup
            ' below can read it.
            If GridEXDateRange.SelectedItems.Count = 0 Then
                If GridEXDateRange.RowCount <> 0 Then
                    GridEXDateRange.SelectedItems.Add(0)
                End If
            End If
            Dim strMinSmallDateTime As String = CStr(Me.HostFramework.Activities.MIN_SMALL_DATE_TIME)
            Dim strMaxSmallDateTime As String = CStr(Me.HostFramework.Activities.MAX_SMALL_DATE_TIME)
            ' When the text form has a two-digit year, it is rewritten with four digits so that
            ' Date.Parse gives the same full-range bounds.
            If strMinSmallDateTime = "01/01/00" Then strMinSmallDateTime = "01/01/1900"
            If strMaxSmallDateTime = "06/06/73 11:59:59 PM" Then strMaxSmallDateTime = "06/06/2073"

            ' Stays "Today" when there is no selection and the saved-preference lookup below
            ' throws.
            Dim currentKey As String = "Today"

            If GridEXDateRange.SelectedItems.Count <> 0 Then
                currentKey = GridEXDateRange.SelectedItems(0).GetRow.DataRow.key
            Else

                Try
                    ' Any failure here is swallowed on purpose, which leaves the default key in
                    ' place.
                    currentKey = GridEXDateRange.DataSource(PreferencesTLP.GetValue("CurrentDateRange")).key
                Catch ex As Exception
                End Try


            End If
            Select Case currentKey
                Case "All Dates", ""   'this shoudl never occur
                    StartDate = Date.Parse(strMinSmallDateTime)
                    EndDate = Date.Parse(strMaxSmallDateTime)
                Case "Today"
                    StartDate = Today
                    ' TimeSpan(1) is one tick, so the end falls on the last tick of today rather
                    ' than the next midnight. Later cases use the same pattern.
                    EndDate = Today.AddDays(1).Subtract(New System.TimeSpan(1))
                    ' Only the three single-day ranges reset TaskListLastRefreshTime to 0.
                    Me.TaskListLastRefreshTime = 0
                Case "Tomorrow"
                    StartDate = Today.AddDays(1)
                    EndDate = Today.AddDays(2).Subtract(New System.TimeSpan(1))
                    Me.TaskListLastRefreshTime = 0
                Case "Yesterday"
                    StartDate = Today.AddDays(-1)
                    EndDate = Today.Subtract(New System.TimeSpan(1))
                    Me.TaskListLastRefreshTime = 0
                Case "Past"
                    StartDate = Date.Parse(strMinSmallDateTime)
                    EndDate = Today.Subtract(New System.TimeSpan(1))
                Case "Future"
                    StartDate = Today.AddDays(1)
                    EndDate = Date.Parse(strMaxSmallDateTime)
                Case "Today and Future"
                    StartDate = Today
                    EndDate = Date.Parse(strMaxSmallDateTime)
                Case "Today and Past"
                    StartDate = Date.Parse(strMinSmallDateTime)
                    EndDate = Today.AddDays(1).Subtract(New System.TimeSpan(1))
                Case "Today and Next 7 days"
                    StartDate = Today
                    ' AddDays(8) minus a tick spans today plus seven full days. Starting at
                    ' midnight on day D, the end is the last tick of day D+7, which is eight
                    ' calendar days.
                    EndDate = Today.AddDays(8).Subtract(New System.TimeSpan(1))
                Case "Today and Next 30 days"
                    StartDate = Today
                    EndDate = Today.AddDays(31).Subtract(New System.TimeSpan(1))
                Case "Today and Last 7 days"
                    ' The start is midnight seven days back.
                    StartDate = Today.AddDays(-7)
                    EndDate = Today.AddDays(1).Subtract(New System.TimeSpan(1))
                Case "Today and Last 30 days"
                    StartDate = Today.AddDays(-30)
                    EndDate = Today.AddDays(1).Subtract(New System.TimeSpan(1))
                Case "Last Week"
                    ' CurrentWeek fills both dates through ByRef. The next two lines then move
                    ' that week back by seven days.
                    Me.HostApplication.UIActivityManager.CurrentWeek(StartDate, EndDate) 'Reposition to the same week and subtract 7 days
                    StartDate = StartDate.AddDays(-7)
                    EndDate = EndDate.AddDays(-7)
                Case "Last Month"
                    ' For example, in month 5 the range runs from the first of month 4 to one
                    ' second before the first of month 5. This case steps back by a second, not a
                    ' tick.
                    StartDate = New DateTime(Now.Year, Now.Month, 1).AddMonths(-1)
                    EndDate = New DateTime(Now.Year, Now.Month, 1).AddSeconds(-1)
                Case "Current Week"
                    Me.HostApplication.UIActivityManager.CurrentWeek(StartDate, EndDate) 'Reposition to the same week
                Case "Current Month"
                    Me.HostApplication.UIActivityManager.CurrentMonth(StartDate, EndDate) 'Reposition to the same month

                Case "Next Week"
                    Me.HostApplication.UIActivityManager.CurrentWeek(StartDate, EndDate) 'Reposition to the same week and add 7 days
                    StartDate = StartDate.AddDays(7)
                    EndDate = EndDate.AddDays(7)
                Case "Next Month"
                    ' The year is taken from the same DateAdd result as the month. In month 12,
                    ' the next month is therefore month 1 of the following year.
                    StartDate = New DateTime(Year(DateAdd("m", 1, Today)), Month(DateAdd("m", 1, Today)), 1)
                    EndDate = New DateTime(Year(DateAdd("m", 2, Today)), Month(DateAdd("m", 2, Today)), 1).Subtract(New System.TimeSpan(1))
                Case "Custom..."
                    Try
                        ' And evaluates both preference reads. Both must be non-empty, otherwise
                        ' the full span is used.
                        If Me.PreferencesTLP.GetValue("CurrentDateRangeStart") <> String.Empty And PreferencesTLP.GetValue("CurrentDateRangeEnd") <> String.Empty Then
                            StartDate = Date.Parse(PreferencesTLP.GetValue("CurrentDateRangeStart"))
                            EndDate = Date.Parse(PreferencesTLP.GetValue("CurrentDateRangeEnd"))
                            ' A custom end date is widened to the last tick of that day, so that
                            ' tasks on the end day are included.
                            EndDate = EndDate.AddDays(1).Subtract(New System.TimeSpan(1))
                        Else
                            StartDate = Date.Parse(strMinSmallDateTime)
                            EndDate = Date.Parse(strMaxSmallDateTime)
                        End If
                    Catch ex1 As Exception
                        ' An unparsable saved date falls back to the full span instead of failing
                        ' the fetch.
                        StartDate = Date.Parse(strMinSmallDateTime)
                        EndDate = Date.Parse(strMaxSmallDateTime)
                    End Try
            End Select
        Else
            If StartDate > EndDate Then
                ' This throw happens before the Try, so it reaches the caller instead of being
                ' logged.
                Throw New Exception("End date can not be befre start date")
            End If

        End If
        Try

            Dim aTypes() As Integer
            ' Each filter array is built in two passes. The first counts rows whose isEnabled text
            ' is "TRUE", and the second fills an array of exactly that size.
            For Each drow In Me.oDSTasksTypes.Tables("Rules").Rows
                If drow("isEnabled") = "TRUE" Then
                    itemCount += 1
                End If
            Next

            ' If no rows are enabled, bounds of 0 To -1 give an empty array rather than an error.
            ReDim aTypes(0 To itemCount - 1)
            Dim j As Integer = 0
            For Each drow In Me.oDSTasksTypes.Tables("Rules").Rows
                If drow("isEnabled") = "TRUE" Then
                    aTypes(j) = CInt(drow("Key"))
                    j += 1
                End If
            Next

            itemCount = 0
            For Each drow In Me.oDSTasksPriorities.Tables("Rules").Rows
                If drow("isEnabled") = "TRUE" Then
                    itemCount += 1
                End If
            Next
            Dim aPriorities() As Integer

            ReDim aPriorities(0 To itemCount - 1)
            j = 0
            For Each drow In Me.oDSTasksPriorities.Tables("Rules").Rows
                If drow("isEnabled") = "TRUE" Then
                    aPriorities(j) = CInt(drow("Key"))
                    j += 1
                End If
            Next

            Dim iCount As Integer = 0
            For Each drow In Me.oDSTasksAvailUsers.Tables("Rules").Rows
                If drow("isEnabled") = "TRUE" Then
                    iCount = iCount + 1
                End If
            Next

            Dim aUsers() As System.Guid
            ReDim aUsers(0 To iCount - 1)
            j = 0
            For Each drow In Me.oDSTasksAvailUsers.Tables("Rules").Rows
                If drow("isEnabled") = "TRUE" Then
                    ' User keys are stored as text and turned into Guids. A malformed key throws,
                    ' and the catch below then returns Nothing.
                    aUsers(j) = New System.Guid(drow("Key").ToString)
                    j += 1
                End If
            Next
            ' Results are sorted ascending on the field built from ActivityField 46.
            GetActivities = Gallanex.Common.Classes.Activities.GetActivitiesForTaskList(Me.HostFramework, StartDate, EndDate, aTypes, aPriorities, aUsers, (Me.PreferencesTLP.GetValue("Show Cleared Tasks") = "TRUE"), (Me.PreferencesTLP.GetValue("Show Private") = "TRUE"), (Me.PreferencesTLP.GetValue("Only Show Timeless") = "TRUE"), New ActivityFieldDescriptor(CType(46, ActivityField)), System.ComponentModel.ListSortDirection.Ascending)
        Catch ex As Exception
            ' The log entry includes the selected range key when there is one, to help trace
            ' failures.
            If GridEXDateRange.SelectedItems.Count <> 0 Then
                LogError.Write(ex, "GetActivities - " + GridEXDateRange.SelectedItems(0).GetRow.DataRow.key)
            Else
                LogError.Write(ex, "GetActivities - ")
            End If
            Return Nothing
        End Try
    End Function
#End Region

#If False Then ' Repeats of members 025's UsrViewTaskList.8.vb declares (its copies are the ones built); only GetActivities above is joined from this file.
#Region " Events "

    Private Sub HostApplication_CurrentOpportunityChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' A change of the host's current opportunity triggers a full task-list refresh.
        Me.RefreshTaskList()
    End Sub

#End Region

#Region "For Future Use "

    Private Sub StatusBar1_PanelClick(ByVal sender As Object, ByVal e As System.Windows.Forms.StatusBarPanelClickEventArgs)

        Try
            ' Only a click on the panel at index 1 acts. Its text is passed to Process.Start, and
            ' any error is ignored.
            If e.StatusBarPanel Is Me.StatusBar.Panels(1) Then

                System.Diagnostics.Process.Start(StatusBar.Panels(1).Text)
            End If
        Catch ex As Exception
        End Try
    End Sub

#End Region


#Region "TaskList Command Buttons "

    ''' <summary>
    ''' Returns True when the grid's first child table has at least one visible column. A missing
    ''' root table, no child tables or an error all give False.
    ''' </summary>
    Private Function isHierarchical(ByVal Gridex As Janus.Windows.GridEX.GridEX) As Boolean
        Try
            Dim hasChilden As Boolean = False
            If Gridex.RootTable IsNot Nothing Then
                If Gridex.RootTable.ChildTables.Count <> 0 Then
                    For Each column As Janus.Windows.GridEX.GridEXColumn In Gridex.RootTable.ChildTables(0).Columns
                        If column.Visible Then
                            hasChilden = True
                            Exit For
                        End If
                    Next
                End If
            End If
            Return hasChilden

        Catch ex As Exception
            LogError.Write(ex, "isHierarchical")
            Return False
        End Try
    End Function
#End Region


    Public Sub BindSelectorsFirstTime()
        Try
            ' Any exception escaping the bind steps is logged here.
            BindSelectorsAll()
        Catch ex As Exception
            LogError.Write(ex, "BindSelectorsFirstTime")
        End Try
    End Sub

    ''' <summary>
    ''' Each selector is bound in its own Try, so a bad preference file for one selector does not
    ''' stop the ones after it. The date range is bound last.
    ''' </summary>
    Friend Sub BindSelectorsAll()

        Try
            BindTaskOptions(Me.PreferencesTLP.xmlFileNameTaskOptions)
        Catch ex As Exception
            LogError.Write(ex, "BindTaskOptions:" & Me.PreferencesTLP.xmlFileNameTaskOptions)
        End Try

        Try
            ' The True argument is passed along to the color binding.
            BindColorsGridEx(Me.PreferencesTLP.xmlFileNameColorRules, True)
        Catch ex As Exception
            LogError.Write(ex, "BindColors:" & Me.PreferencesTLP.xmlFileNameColorRules)
        End Try

        Try
            BindPriorities(Me.PreferencesTLP.xmlFileNameTaskPriorities)
        Catch ex As Exception
            LogError.Write(ex, "BindPriorities:" & Me.PreferencesTLP.xmlFileNameTaskPriorities)
        End Try

        Try
            BindTypes(Me.PreferencesTLP.xmlFileNameTaskTypes)
        Catch ex As Exception
            LogError.Write(ex, "BindTypes:" & Me.PreferencesTLP.xmlFileNameTaskTypes)
        End Try

        Try
            BindEvents(Me.PreferencesTLP.xmlFileNameTaskEvents)
        Catch ex As Exception
            LogError.Write(ex, "BindEvetns:" & Me.PreferencesTLP.xmlFileNameTaskEvents)
        End Try

        Try
            BindAvailUsers(Me.PreferencesTLP.xmlFileNameTaskAvailUsers)
        Catch ex As Exception
            LogError.Write(ex, "BindAvailUser:" & Me.PreferencesTLP.xmlFileNameTaskAvailUsers)
        End Try

        Try
            ' The True argument is passed along to the date-range binding.
            BindDateRange(Me.PreferencesTLP.xmlFileNameTaskDates, True)
        Catch ex As Exception
            LogError.Write(ex, "BindDateRange:" & Me.PreferencesTLP.xmlFileNameTaskDates)
        End Try
    End Sub

    Public Sub OpenFilters()
        Try
            ' The only action here is showing a message.
            MessageBox.Show("Not implemeneted yet")
        Catch ex As Exception
            LogError.Write(ex, "OpenFilters")
        End Try
    End Sub

    Public Sub OpenAbout()
        Try
            ' The only action here is saving preferences.
            Me.SavePreferences()
        Catch ex As Exception
            LogError.Write(ex, "OpenAbout")
        End Try
    End Sub

    Private Sub OpenHelp()
        System.Diagnostics.Process.Start("http://www.help.example/Help.aspx")
    End Sub

    Public Sub OpenMapit()
        Try
            ' The contact list is built from the activities grid. The primary contact is the
            ' current user's own record.
            Dim contactsList As Act.Framework.Contacts.ContactList = Gallanex.Common.Classes.Activities.CreateLookupGridEx(Me.HostApplication, Me.HostFramework, False, Me.usrGridEXActivities.GridExActivities, False, False)
            Dim primaryContact As Act.Framework.Contacts.ContactList = Me.HostFramework.Contacts.GetContactAsContactList(Me.HostFramework.Contacts.GetMyRecord())

            Dim frmMapIt As New frmMapit(Me.HostApplication, Me.HostFramework, primaryContact, contactsList, True)
            ' The map form is shown without blocking, and nothing here disposes it.
            frmMapIt.Show()
        Catch ex As Exception
            LogError.Write(ex, "OpenMapit")
        End Try
    End Sub


    Private Sub OpenHelpPDF()
        Dim s As String = Application.StartupPath & "\\Plugins\Gallanex Computing\Impact Suite.PDF"
        ' If the expected PDF is present under the startup folder it opens directly. Otherwise the
        ' user is told and asked to locate it.
        If System.IO.File.Exists(s) Then
            System.Diagnostics.Process.Start(s)
        Else
            Dim failedMessage As String = "Help file named 'Gallanex.UI.Impact.v12.pdf' was not found." & vbCrLf & "Please locate it on the next window."
            MessageBox.Show(failedMessage, "Gallanex.UI.Impact.v12.chm", MessageBoxButtons.OK, MessageBoxIcon.Question)

            Dim dlgOpen As New OpenFileDialog
            dlgOpen.DefaultExt = "pdf"
            ' The dialog starts in the plugin folder with the expected file name filled in.
            dlgOpen.InitialDirectory = Application.StartupPath & "\Plugins\Gallanex Computing\"
            dlgOpen.FileName = "Gallanex.UI.Impact.v12.pdf"
            dlgOpen.Filter = "Help Files|*.PDF|All Files| *.*"
            dlgOpen.Title = "Gallanex.UI.Impact.v12.pdf"

            If dlgOpen.ShowDialog(Me) = DialogResult.OK Then
                System.Diagnostics.Process.Start(dlgOpen.FileName)
            End If
            ' The dialog is disposed whether or not a file was picked.
            dlgOpen.Dispose()
        End If
    End Sub

    Private Sub PanelStates(ByVal Closed As Boolean, ByVal PanelManager As UIPanelManager)
        Try
            ' Every panel of UiPanelManager1 is set to the Closed value passed in.
            For Each panel As Janus.Windows.UI.Dock.UIPanelBase In Me.UiPanelManager1.Panels
                panel.Closed = Closed
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End If
End Class
