' Partial class of a task-list user control that keeps its activity grid in step with the host
' application's activity events and builds the date-range and activity queries behind the list.
' ActivityCleared works on the grid's current row: it either repopulates it through the Classes
' helpers or drops it from the Tasks table, and otherwise defers or triggers a full refresh.
' GetEvents turns the key of the selected date-range row into a start and end time for an
' annual-event contact lookup. The GetActivities wrappers share the string preferences in
' PreferencesTLP, where only the exact text "TRUE" counts as on, along with the type, priority and
' user data sets.
Imports Janus.Windows.GridEX
Imports Act.Shared
Imports Act.Framework
Imports Act.UI
Imports Act.Framework.Activities
Imports Act.Framework.Contacts
Imports Act.Framework.CustomEntities
Imports Janus.Windows.TimeLine
Imports GExtension.GridEXExporter
Imports Act.Framework.Lookups
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Gallanex.UI.Designer

Partial Public Class UsrViewTaskList
    Inherits System.Windows.Forms.UserControl

#Region "Preferences For Task List Plus"
#End Region

    ''' <summary>
    ''' The three entity managers are passed to the project and extended sub-entity lookups and to
    ''' the row populator when a cleared or changed activity is redrawn.
    ''' </summary>
    Friend Property EntityManagerRelation() As CustomSubEntityManager(Of Classes.CustomSubEntityGallanex)
    Friend Property EntityManagerExtended() As CustomSubEntityManager(Of Classes.CustomSubEntityGallanex)
    Friend Property EntityManagerProject() As CustomSubEntityManager(Of Classes.CustomSubEntityGallanex)
    ''' <summary>
    ''' Passed through to PopulateActivityRowGridEx when a row is rebuilt.
    ''' </summary>
    Friend Property HourFormat() As Integer


#Region "Events"
#Region "ActMainForm Events "

    ''' <summary>
    ''' The row updated or removed is whichever row is current in GridExActivities, not one looked
    ''' up from Activity, so the activity must be on the current row when this runs.
    ''' </summary>
    Friend Sub ActivityCleared(ByVal Activity As IActivity)
        Try

            If Me.HostApplication IsNot Nothing Then
                If HostApplication.CurrentViewName = "Act.UI.ITaskView" OrElse loFormFloat = True Then

                    ' Preferences are strings, so each flag is True only for an exact "TRUE". This
                    ' flag is read from the color-rules preference and passed as the
                    ' description-append argument.
                    Dim AppendDescriptionField As Boolean = IIf(PreferencesTLP.GetValue("Use ACT's Internal Color Rules") = "TRUE", True, False)
                    Dim pullContactFields As Boolean = IIf(PreferencesTLP.GetValue("PullContactFields") = "TRUE", True, False)

                    Dim oProjectSubEntity As Classes.CustomSubEntityGallanex

                    ' A cleared task stays visible and is redrawn only while "Show Cleared Tasks"
                    ' is on; otherwise its row leaves the list.
                    If Activity.IsCleared = True Then
                        If PreferencesTLP.GetValue("Show Cleared Tasks") = "TRUE" Then
                            oProjectSubEntity = Classes.CustomSubEntityRelations.getProjectSubEntity(HostFramework, EntityDataMode, EntityManagerProject, Activity)
                            Dim oExtendedSubEntity As Classes.CustomSubEntityGallanex = Classes.CustomSubEntityRelations.setActivityExtenedEntity(HostFramework, EntityDataMode, Activity, EntityManagerExtended, EntityManagerRelation)
                            Classes.Activities.PopulateActivityRowGridEx(Me.HostFramework, usrGridEXActivities.GridExActivities.GetRow(usrGridEXActivities.GridExActivities.Row).DataRow.Row, Activity, AppendDescriptionField, usrGridEXActivities.GridExActivities, GetDataMembersColorRule, pullContactFields, oProjectSubEntity, EntityManagerProject, oExtendedSubEntity, EntityManagerExtended, RTFTextBox, HourFormat, False, False)
                        Else
                            ' Removing the DataRow from the bound Tasks table removes it from the
                            ' grid without a full reload.
                            Me.oDSTasks.Tables("Tasks").Rows.Remove(usrGridEXActivities.GridExActivities.GetRow(usrGridEXActivities.GridExActivities.Row).DataRow.Row)
                        End If

                    Else
                        oProjectSubEntity = Classes.CustomSubEntityRelations.getProjectSubEntity(HostFramework, EntityDataMode, EntityManagerProject, Activity)
                        Dim oExtendedSubEntity As Classes.CustomSubEntityGallanex = Classes.CustomSubEntityRelations.setActivityExtenedEntity(HostFramework, EntityDataMode, Activity, EntityManagerExtended, EntityManagerRelation)
                        Classes.Activities.PopulateActivityRowGridEx(Me.HostFramework, usrGridEXActivities.GridExActivities.GetRow(usrGridEXActivities.GridExActivities.Row).DataRow.Row, Activity, AppendDescriptionField, usrGridEXActivities.GridExActivities, GetDataMembersColorRule, pullContactFields, oProjectSubEntity, EntityManagerProject, oExtendedSubEntity, EntityManagerExtended, RTFTextBox, HourFormat, False, False)
                    End If
                Else
                    ' Another view is active, so the rebuild is deferred by flag instead of
                    ' touching a grid that is not shown.
                    Me.NeedToRefreshTaskListPlus = True
                End If
            Else
                ' With no host application there is no view to check, so the whole list is
                ' rebuilt.
                Me.RefreshTaskListPlus()
            End If

        Catch ex As Exception
            ' Errors are logged under this handler's name and not rethrown, so the host event
            ' source never sees them.
            LogError.Write(ex, "ACTAPP_ActivityCleared")
        End Try
    End Sub

    Friend Sub ActivityChanged(ByVal activity As Act.Framework.Activities.IActivity)
    End Sub

#End Region

#Region "Other ACT Events"

    ''' <summary>
    ''' Returns Nothing when the date-range grid has no rows or when any step throws; otherwise
    ''' returns the contacts whose annual-event field falls in the chosen range.
    ''' </summary>
    Friend Function GetEvents(ByVal cFieldDescrip As ContactFieldDescriptor, ByVal lAnnualEvent As Boolean) As Act.Framework.Contacts.ContactList
        Dim StartDate As DateTime
        Dim AEvents As AnnualEventLookup
        Dim EndDate As DateTime
        Dim cFieldDescrips() As ContactFieldDescriptor
        Try
            StartDate = Date.Now
            EndDate = Date.Now
            ' With nothing selected, the first range row is selected so the lookup has a key to
            ' read, and the selection stays for later calls.
            If Me.GridEXDateRange.SelectedItems.Count = 0 Then
                If Me.GridEXDateRange.RowCount <> 0 Then
                    Me.GridEXDateRange.SelectedItems.Add(0)
                Else
                    Return Nothing
                End If
            End If
            ' These bounds stand in for an open start or end on ranges such as All Dates, Past and
            ' Future.
            Dim lowDateCause As String = "1/1/1753 12:00:00 AM"
            Dim highDateCause As String = "1/1/9999 11:59:59 PM"
            Dim selected As Object = Me.GridEXDateRange.SelectedItems(0).GetRow.DataRow.key
            ' An empty key is handled like All Dates.
            If selected = "All Dates" OrElse selected = "" Then
                StartDate = DateTime.Parse(lowDateCause)
                EndDate = DateTime.Parse(highDateCause)

            ElseIf selected = "Today" Then
                ' Ends one tick before the next midnight, so the whole of today is covered and
                ' tomorrow is not.
                StartDate = DateTime.Today : EndDate = DateTime.Today.AddDays(1).Subtract(New TimeSpan(1))
            ElseIf selected = "Tomorrow" Then
                StartDate = DateTime.Today.AddDays(1) : EndDate = DateTime.Today.AddDays(2).Subtract(New TimeSpan(1))
            ElseIf selected = "Yesterday" Then
                StartDate = DateTime.Today.AddDays(-1) : EndDate = DateTime.Today.Subtract(New TimeSpan(1))
            ElseIf selected = "Past" Then
                ' Past ends at today's 00:00, so any time later today falls outside it.
                StartDate = DateTime.Parse(lowDateCause) : EndDate = DateTime.Today
            ElseIf selected = "Future" Then
                ' Future starts at tomorrow's midnight, leaving today out.
                StartDate = DateTime.Today.AddDays(1)
                EndDate = DateTime.Parse(highDateCause)
            ElseIf selected = "Today and Future" Then
                StartDate = DateTime.Today : EndDate = DateTime.Parse(highDateCause)
            ElseIf selected = "Today and Past" Then
                StartDate = DateTime.Parse(lowDateCause)
                EndDate = DateTime.Today.AddDays(1).Subtract(New TimeSpan(1))
            ElseIf selected = "Today and Next 7 days" Then
                ' AddDays(8) less a tick makes the end the last tick of day 7 after today, e.g. on
                ' day 10 of a month the end is day 17 at 23:59:59.9999999.
                StartDate = DateTime.Today : EndDate = DateTime.Today.AddDays(8).Subtract(New TimeSpan(1))
            ElseIf selected = "Today and Next 30 days" Then
                ' Same shape as the 7-day case: on day 1 of a 31-day month the end is the last
                ' tick of day 31.
                StartDate = DateTime.Today : EndDate = DateTime.Today.AddDays(31).Subtract(New TimeSpan(1))
            ElseIf selected = "Today and Last 7 days" Then
                ' The start is midnight seven days back: today 10 March gives a start of 3 March
                ' 00:00.
                StartDate = DateTime.Today.AddDays(-7) : EndDate = DateTime.Today.AddDays(1).Subtract(New TimeSpan(1))
            ElseIf selected = "Today and Last 30 days" Then
                ' The start is midnight 30 days back and the end is the last tick of today.
                StartDate = DateTime.Today.AddDays(-30) : EndDate = DateTime.Today.AddDays(1).Subtract(New TimeSpan(1))
            ElseIf selected = "Last Week" Then
                ' CurrentWeek fills both variables with the current week's bounds, which are then
                ' moved back seven days.
                HostApplication.UIActivityManager.CurrentWeek(StartDate, EndDate)
                StartDate = StartDate.AddDays(-7) : EndDate = EndDate.AddDays(-7)
            ElseIf selected = "Last Month" Then
                ' Runs from the first of the previous month at 00:00 to one second before the
                ' first of this month, e.g. any day in March gives 1 February 00:00 to the last
                ' second of February.
                StartDate = New DateTime(DateTime.Now.Year, DateTime.Now.Month, 1).AddMonths(-1) : EndDate = New DateTime(DateTime.Now.Year, DateTime.Now.Month, 1).AddSeconds(-1)
            ElseIf selected = "Current Week" Then
                HostApplication.UIActivityManager.CurrentWeek(StartDate, EndDate)
            ElseIf selected = "Current Month" Then
                HostApplication.UIActivityManager.CurrentMonth(StartDate, EndDate)
            ElseIf selected = "Next Week" Then
                ' The current week's bounds shifted forward seven days.
                HostApplication.UIActivityManager.CurrentWeek(StartDate, EndDate) : StartDate = StartDate.AddDays(7) : EndDate = EndDate.AddDays(7)
            ElseIf selected = "Next Month" Then
                ' The first of next month through one tick before the first of the month after.
                StartDate = New DateTime(DateTime.Today.Year, DateTime.Today.Month, 1).AddMonths(1)
                EndDate = New DateTime(DateTime.Today.Year, DateTime.Today.Month, 1).AddMonths(2).Subtract(New TimeSpan(1))
            ElseIf selected = "Custom..." Then
                Try
                    ' Both stored custom bounds must be non-empty; otherwise the range falls back
                    ' to all dates.
                    If CBool(Not PreferencesTLP.GetValue("CurrentDateRangeStart") = String.Empty And Not PreferencesTLP.GetValue("CurrentDateRangeEnd") = String.Empty) Then
                        StartDate = DateTime.Parse(PreferencesTLP.GetValue("CurrentDateRangeStart"))
                        EndDate = DateTime.Parse(PreferencesTLP.GetValue("CurrentDateRangeEnd"))
                    Else
                        StartDate = DateTime.Parse(lowDateCause)
                        EndDate = DateTime.Parse(highDateCause)
                    End If
                Catch ex As Exception
                    StartDate = DateTime.Parse(lowDateCause)
                    EndDate = DateTime.Parse(highDateCause)
                End Try
            End If
            ' The lookup takes an array, so the single field descriptor is wrapped in a
            ' one-element array.
            cFieldDescrips = New ContactFieldDescriptor() {cFieldDescrip}
            ' The result is set through the function name, and GetContacts(Nothing) turns the
            ' event lookup into the contact list returned.
            AEvents = HostFramework.Lookups.LookupAnnualEvent(cFieldDescrips, StartDate, EndDate) : GetEvents = AEvents.GetContacts(Nothing)
        Catch ex As Exception
            ' The selected key is added to the log text so a failing range can be identified.
            LogError.Write(ex, "GetEvents - " + Me.GridEXDateRange.SelectedItems(0).GetRow.DataRow.key)
            GetEvents = Nothing
        End Try
    End Function

#End Region
#End Region

#Region "Resolve"
    ''' <summary>
    ''' Delegates to the full overload with Nothing for its first two arguments and the current
    ''' type, priority and user sets, turning the three visibility preferences into Booleans.
    ''' </summary>
    Friend Function GetActivities() As ActivityList
        Return GetActivities(Nothing, Nothing, oDSTasksTypes, oDSTasksPriorities, oDSTasksAvailUsers, PreferencesTLP.GetValue("Show Cleared Tasks") = "TRUE", PreferencesTLP.GetValue("Show Private") = "TRUE", PreferencesTLP.GetValue("Only Show Timeless") = "TRUE")
    End Function

#End Region

#Region "GetActivities borrow from classes"

    ''' <summary>
    ''' No return type is declared, so the result is Object. Activities for the current contact are
    ''' fetched across the full date span with the shared visibility flags, and Nothing is returned
    ''' if the call throws.
    ''' </summary>
    Friend Function GetActivitiesforContact()
        Try
            Return Classes.Activities.GetActivitiesForContact(Me.HostFramework, Me.HostApplication.ApplicationState.CurrentContact, Date.Parse("1/1/1753 12:00:00 AM"), Date.Parse("1/1/9999 11:59:59 PM"), Me.oDSTasksTypes, Me.oDSTasksPriorities, Me.oDSTasksAvailUsers, (Me.PreferencesTLP.GetValue("Show Cleared Tasks") = "TRUE"), (Me.PreferencesTLP.GetValue("Show Private") = "TRUE"), (Me.PreferencesTLP.GetValue("Only Show Timeless") = "TRUE"), FirstInstanceRestriction.First)
        Catch ex As Exception
            LogError.Write(ex, "usrViewTaskList:GetActivitiesforContacts")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Same pattern as the contact version, for the current company.
    ''' </summary>
    Friend Function GetActivitiesforCompany()
        Try
            Return Classes.Activities.GetActivitiesforCompany(Me.HostFramework, Me.HostApplication.ApplicationState.CurrentCompany, Date.Parse("1/1/1753 12:00:00 AM"), Date.Parse("1/1/9999 11:59:59 PM"), Me.oDSTasksTypes, Me.oDSTasksPriorities, Me.oDSTasksAvailUsers, (Me.PreferencesTLP.GetValue("Show Cleared Tasks") = "TRUE"), (Me.PreferencesTLP.GetValue("Show Private") = "TRUE"), (Me.PreferencesTLP.GetValue("Only Show Timeless") = "TRUE"), FirstInstanceRestriction.First)
        Catch ex As Exception
            LogError.Write(ex, "usrViewTaskList:GetActivitiesforCompany")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Same pattern, for the current group.
    ''' </summary>
    Friend Function GetActivitiesforGroup()
        Try
            Return Classes.Activities.getActivitiesforGroup(Me.HostFramework, Me.HostApplication.ApplicationState.CurrentGroup, Date.Parse("1/1/1753 12:00:00 AM"), Date.Parse("1/1/9999 11:59:59 PM"), Me.oDSTasksTypes, Me.oDSTasksPriorities, Me.oDSTasksAvailUsers, (Me.PreferencesTLP.GetValue("Show Cleared Tasks") = "TRUE"), (Me.PreferencesTLP.GetValue("Show Private") = "TRUE"), (Me.PreferencesTLP.GetValue("Only Show Timeless") = "TRUE"), FirstInstanceRestriction.First)
        Catch ex As Exception
            LogError.Write(ex, "usrViewTaskList:GetActivitiesforGroup")
        End Try
        Return Nothing
    End Function


    ''' <summary>
    ''' Same pattern, for the current opportunity; a failure is logged and yields Nothing.
    ''' </summary>
    Friend Function GetActivitiesforOpportunity()
        Try
            Return Classes.Activities.getActivitiesforOpportunity(Me.HostFramework, Me.HostApplication.ApplicationState.CurrentOpportunity, Date.Parse("1/1/1753 12:00:00 AM"), Date.Parse("1/1/9999 11:59:59 PM"), Me.oDSTasksTypes, Me.oDSTasksPriorities, Me.oDSTasksAvailUsers, (Me.PreferencesTLP.GetValue("Show Cleared Tasks") = "TRUE"), (Me.PreferencesTLP.GetValue("Show Private") = "TRUE"), (Me.PreferencesTLP.GetValue("Only Show Timeless") = "TRUE"), FirstInstanceRestriction.First)
        Catch ex As Exception
            LogError.Write(ex, "usrViewTaskList:GetActivitiesforOpportunity")
        End Try
        Return Nothing
    End Function


#End Region
End Class
