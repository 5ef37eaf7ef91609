' Retrieves activity lists from the host framework's activity store, using date-range, type,
' priority, owner and status filters. The first GetActivities overload turns a named range such as
' "Today" or "Next Week" into concrete start and end dates. It collects the enabled keys from
' three rule DataSets into arrays and passes everything to GetActivitiesForTaskList. The second
' overload builds filter criteria from arrays and flags, then picks a sort and a framework query.
' The two ByGuid methods apply a fixed filter set over the widest date span the framework allows.
' Every method logs any exception and returns Nothing, so callers must handle a Nothing result.
Imports Act.Framework
Imports Act.Framework.Activities
Imports System.ComponentModel

Imports Gallanex.Common.Utilities

Partial Public Class Activities

    ''' <summary>
    ''' This function returns a list of activities based on specified values specified in the arguments.
    ''' It ultimately calls GetActivitiesForTaskList(ActFramework, Date, Date, ...) to do its dirty work.
    ''' It mostly converts text dumps of dates to actual valid dates (beginning/end of week) 
    ''' if they were specified by the user.
    ''' </summary>
    ''' <param name="HostApplication">The HOST application</param>
    ''' <param name="HostFramework">The framework to use for the connection</param>
    ''' <param name="DateRange">A description of the range for activities
    ''' note: if this is a dynamic range, valid start and end dates are
    ''' calculated    </param>
    ''' <param name="StartDate">The start date of the range.
    ''' note: if a dynamic range is specified, this value will be ignored</param>
    ''' <param name="EndDate">The end date of the range.
    ''' note: if a dynamic range is specified, this value will be ignored</param>
    ''' <returns>An ActivityList containing the Activities specified in the range</returns>
    Public Overloads Shared Function GetActivities(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As ActFramework, ByVal DateRange As String, _
        ByVal StartDate As Date, ByVal EndDate As Date, _
        ByVal dsTypes As DataSet, ByVal dsPriorities As DataSet, ByVal dsUsers As DataSet, _
        ByVal ShowCleared As Boolean, ByVal ShowPrivate As Boolean, ByVal ShowOnlyTimeless As Boolean, _
        ByVal ActivitySortFieldDescriptor As ActivityFieldDescriptor, ByVal ListSortDirection As ListSortDirection) As ActivityList

        ' Any exception below, including the date-order check, is caught at the end, logged with
        ' the range name, and turns into a Nothing result.
        Try
            '''''''''''''''''''''''''
            '   CONVERSIONS 
            '''''''''''''''''''''''''
            If StartDate = DateTime.MinValue Or _
                EndDate = DateTime.MinValue Then

                ' Both dates start as now, so a DateRange that matches no Case (there is no Case
                ' Else) leaves the range as the single instant of now.
                StartDate = DateTime.Now
                EndDate = DateTime.Now

                ' The framework's smallest and largest supported dates come back as text here and
                ' are parsed later only by the open-ended ranges.
                Dim dMinSmallDateTimeString As String = HostFramework.Activities.MIN_SMALL_DATE_TIME
                Dim dMaxSmallDateTimeString As String = HostFramework.Activities.MAX_SMALL_DATE_TIME

                ' When the bounds arrive with two-digit years, they are replaced with their
                ' four-digit forms, so Date.Parse does not have to settle the century itself.
                If dMinSmallDateTimeString = "01/01/00" Then dMinSmallDateTimeString = "01/01/1900"
                If dMaxSmallDateTimeString = "06/06/73 11:59:59 PM" Then dMaxSmallDateTimeString = "06/06/2073"


                ' DateRange is matched against exact display strings, including the trailing dots
                ' of "Custom...", so a caller must pass the text exactly as written here.
                Select Case DateRange
                    Case "All Dates", ""
                        StartDate = Date.Parse(dMinSmallDateTimeString)
                        EndDate = Date.Parse(dMaxSmallDateTimeString)
                    Case "Today"
                        StartDate = Date.Today
                        ' Day ranges end one tick before the next midnight, so the whole last day
                        ' is included. For example, today 10 March gives 10 March 00:00 through 10
                        ' March 23:59:59.9999999.
                        EndDate = Date.Today.AddDays(1).Subtract(New TimeSpan(1))
                    Case "Tomorrow"
                        StartDate = Date.Today.AddDays(1)
                        EndDate = Date.Today.AddDays(2).Subtract(New TimeSpan(1))
                    Case "Yesterday"
                        StartDate = Date.Today.AddDays(-1)
                        ' Yesterday runs from the previous midnight to one tick before today's
                        ' midnight.
                        EndDate = Date.Today.Subtract(New TimeSpan(1))
                    Case "Past"
                        StartDate = Date.Parse(dMinSmallDateTimeString)
                        ' Past and Future both leave out today: Past stops one tick before today
                        ' starts, and Future starts at tomorrow's midnight.
                        EndDate = Date.Today.Subtract(New TimeSpan(1))
                    Case "Future"
                        StartDate = Date.Today.AddDays(1)
                        EndDate = Date.Parse(dMaxSmallDateTimeString)
                    Case "Today and Future"
                        StartDate = Date.Today
                        EndDate = Date.Parse(dMaxSmallDateTimeString)
                    Case "Today and Past"
                        StartDate = Date.Parse(dMinSmallDateTimeString)
                        EndDate = Date.Today.AddDays(1).Subtract(New TimeSpan(1))
                    Case "Today and Next 7 days"
                        StartDate = Date.Today
                        ' AddDays(8) minus one tick covers today plus seven more whole days. For
                        ' example, 10 March gives 10 March 00:00 through 17 March
                        ' 23:59:59.9999999; the 30-day case works the same way with 31.
                        EndDate = Date.Today.AddDays(8).Subtract(New TimeSpan(1))
                    Case "Today and Next 30 days"
                        StartDate = Date.Today
                        EndDate = Date.Today.AddDays(31).Subtract(New TimeSpan(1))
                    Case "Today and Last 7 days"
                        StartDate = Date.Today.AddDays(-7).Subtract(New TimeSpan(1))
                        EndDate = Date.Today.AddDays(1).Subtract(New TimeSpan(1))
                    Case "Today and Last 30 days"
                        StartDate = Date.Today.AddDays(-30).Subtract(New TimeSpan(1))
                        EndDate = Date.Today.AddDays(1).Subtract(New TimeSpan(1))
                    Case "Last Week"
                        ' The week bounds come from the host UI's activity manager, and both are
                        ' then moved back seven days; Next Week moves them forward seven days in
                        ' the same way.
                        HostApplication.UIActivityManager.CurrentWeek(StartDate, EndDate)
                        StartDate = StartDate.AddDays(-7)
                        EndDate = EndDate.AddDays(-7)
                    Case "Last Month"
                        ' Both bounds are built from the first of the current month. For example,
                        ' in March the range is 1 February 00:00 through 28 or 29 February
                        ' 23:59:59; this end is one second early, not one tick like the other
                        ' ranges.
                        StartDate = New Date(DateTime.Now.Year, DateTime.Now.Month, 1).AddMonths(-1)
                        EndDate = New Date(DateTime.Now.Year, DateTime.Now.Month, 1).AddSeconds(-1)
                    Case "Current Week"
                        HostApplication.UIActivityManager.CurrentWeek(StartDate, EndDate)
                    Case "Current Month"
                        HostApplication.UIActivityManager.CurrentMonth(StartDate, EndDate)
                    Case "Next Week"
                        HostApplication.UIActivityManager.CurrentWeek(StartDate, EndDate)
                        StartDate = StartDate.AddDays(7)
                        EndDate = EndDate.AddDays(7)
                    Case "Next Month"
                        ' The start is the first of next month. The end is one tick before the
                        ' first of the month after next.
                        StartDate = New Date(Date.Today.Year, Date.Today.Month, 1).AddMonths(1)
                        EndDate = New Date(Date.Today.Year, Date.Today.Month, 1).AddMonths(2).Subtract(New TimeSpan(1))
                    ' "Custom..." reaches this branch only when a date was left empty, and it then
                    ' falls back to the full supported span, the same as "All Dates".
                    Case "Custom..."
                        StartDate = Date.Parse(dMinSmallDateTimeString)
                        EndDate = Date.Parse(dMaxSmallDateTimeString)
                End Select

            Else
                ' Dates that were both supplied are used as given, and only their order is
                ' checked.
                If StartDate > EndDate Then
                    Throw New Exception("End date cannot be before start date")
                End If
            End If

            '''''''''''''''''''''''''''''
            '   ARRAYS
            '''''''''''''''''''''''''''''
            Dim iTypeGuidsSelectedCount As Integer = 0
            ' A first pass counts the enabled rule rows so the key array can be sized exactly; the
            ' second pass then fills it in the same row order.
            For Each sAdded As DataRow In dsTypes.Tables("Rules").Rows
                ' isEnabled is compared as the text "TRUE", so any other spelling or casing in the
                ' data counts as disabled.
                If sAdded("isEnabled") = "TRUE" Then
                    iTypeGuidsSelectedCount = iTypeGuidsSelectedCount + 1
                End If
            Next
            ' VB array bounds are upper indexes, so Count - 1 gives Count elements; with no
            ' enabled rows the bound is -1 and the array is empty.
            Dim TypeGuids(iTypeGuidsSelectedCount - 1) As Integer
            Dim iTypeGuidCount As Integer = 0
            For Each sAdded As DataRow In dsTypes.Tables("Rules").Rows
                If sAdded("isEnabled") = "TRUE" Then
                    ' Key is converted implicitly to Integer, so a non-numeric key throws and ends
                    ' in the logged Nothing result.
                    TypeGuids(iTypeGuidCount) = sAdded("Key")
                    iTypeGuidCount = iTypeGuidCount + 1
                End If
            Next

            Dim iPrioritiesGuidsSelectedCount As Integer = 0
            For Each sAdded As DataRow In dsPriorities.Tables("Rules").Rows
                If sAdded("isEnabled") = "TRUE" Then
                    iPrioritiesGuidsSelectedCount = iPrioritiesGuidsSelectedCount + 1
                End If
            Next
            ' Priority keys follow the same count-then-fill pattern and are also stored as
            ' Integer.
            Dim PriorityGuids(iPrioritiesGuidsSelectedCount - 1) As Integer
            Dim iPrioritiesGuidCount As Integer = 0
            For Each sAdded As DataRow In dsPriorities.Tables("Rules").Rows
                If sAdded("isEnabled") = "TRUE" Then
                    PriorityGuids(iPrioritiesGuidCount) = sAdded("Key")
                    iPrioritiesGuidCount = iPrioritiesGuidCount + 1
                End If
            Next

            Dim iUserGuidsSelectedCount As Integer = 0
            For Each sAdded As DataRow In dsUsers.Tables("Rules").Rows
                If sAdded("isEnabled") = "TRUE" Then
                    iUserGuidsSelectedCount = iUserGuidsSelectedCount + 1
                End If
            Next
            Dim UserGuids(iUserGuidsSelectedCount - 1) As Guid
            Dim iUserGuidsCount As Integer = 0
            For Each sAdded As DataRow In dsUsers.Tables("Rules").Rows
                If sAdded("isEnabled") = "TRUE" Then
                    ' User keys are parsed as Guid text, so a malformed key throws and is logged
                    ' like any other failure.
                    UserGuids(iUserGuidsCount) = New Guid(sAdded("Key").ToString)
                    iUserGuidsCount = iUserGuidsCount + 1
                End If
            Next

            '''''''''''''''''''''''''''''
            '   FUNCTION CALL
            '''''''''''''''''''''''''''''
            Return GetActivitiesForTaskList(HostFramework, StartDate, EndDate, TypeGuids, PriorityGuids, UserGuids, ShowCleared, ShowPrivate, ShowOnlyTimeless, ActivitySortFieldDescriptor, ListSortDirection)
        Catch ex As Exception
            ' The logged context includes the range name, which helps trace failed conversions
            ' back to the user's choice.
            LogError.Write(ex, "GetActivities" & " - " & DateRange)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' This function returns a list of activities based on specified values specified in the arguments.
    ''' </summary>
    ''' <param name="HostFramework">The framework to use for the connection</param>
    ''' <param name="StartDate">The start date of the range.</param>
    ''' <param name="EndDate">The end date of the range.</param>
    ''' <returns>An ActivityList containing the Activities specified in the range</returns>
    Public Overloads Shared Function GetActivities(ByVal HostFramework As ActFramework, _
            ByVal StartDate As Date, ByVal EndDate As Date, _
            ByVal TypeGuids As System.Array, ByVal PriorityGuids As System.Array, ByVal UserGuids As System.Array, _
            ByVal ShowCleared As Boolean, ByVal ShowPrivate As Boolean, ByVal ShowOnlyTimeless As Boolean, _
            ByVal iFirstOccuranceRestriction As FirstInstanceRestriction, _
            ByVal ActivitySortFieldDescriptor As ActivityFieldDescriptor, ByVal ListSortDirection As ListSortDirection, _
            ByVal currentGroup As Act.Framework.Groups.Group) As ActivityList

        ' This overload never computes dates, so both dates must be real, ordered values.
        Try
            '''''''''''''''''''''''''''''''''''''''''''''
            '   SANITY CHECK
            '''''''''''''''''''''''''''''''''''''''''''''
            If StartDate = DateTime.MinValue Or _
                EndDate = DateTime.MinValue Then
                ' DateTime.MinValue stands for an unset date here, and it is rejected instead of
                ' being widened.
                Throw New Exception("Start Date and/or End Date cannot be empty")
            End If
            If StartDate > EndDate Then
                Throw New Exception("End date cannot be before start date")
            End If

            '''''''''''''''''''''''''
            '   CRITERIAS
            '''''''''''''''''''''''''
            Dim aFilterCollection As New ArrayList

            ''' TYPES
            If Not (TypeGuids Is Nothing) Then
                ' A Nothing or empty array adds no criterion at all, so every type is matched, not
                ' none; the priority and owner arrays below behave the same way.
                If TypeGuids.Length > 0 Then
                    aFilterCollection.Add(New ActivityInFilterCriteria(New ActivityFieldDescriptor(ActivityField.Type), TypeGuids))
                End If
            End If


            ''' PRIORITIES
            If Not (PriorityGuids Is Nothing) Then
                If PriorityGuids.Length > 0 Then
                    aFilterCollection.Add(New ActivityInFilterCriteria(New ActivityFieldDescriptor(ActivityField.Priority), PriorityGuids))
                End If
            End If


            ''' USERS
            If Not (UserGuids Is Nothing) Then
                If UserGuids.Length > 0 Then
                    ' User keys filter on the Owner field, so the results are restricted by who
                    ' owns each activity.
                    aFilterCollection.Add(New ActivityInFilterCriteria(New ActivityFieldDescriptor(ActivityField.Owner), UserGuids))
                End If
            End If


            ''' REMOVE CLEARED
            ''' take out the ones that have been marked cleared
            If Not ShowCleared Then
                ' Cleared is compared with 0, which keeps only activities not yet cleared.
                aFilterCollection.Add(New ActivityComparisonFilterCriteria(New ActivityFieldDescriptor(ActivityField.Cleared), Act.Framework.ComparisonFilterCriteria.Operation.Equals, 0))
            End If


            ''' PRIVATES
            ''' get all activities including the private ones
            If ShowPrivate Then
            Else
                ' With ShowPrivate off, private activities are excluded here by comparing Private
                ' with 0; with it on, no criterion is added.
                aFilterCollection.Add(New ActivityComparisonFilterCriteria(New ActivityFieldDescriptor(ActivityField.Private), Act.Framework.ComparisonFilterCriteria.Operation.Equals, 0))
            End If


            ''' TIMELESS
            If ShowOnlyTimeless Then
                ' Timeless is compared with 1 only when requested; when the flag is off, timed and
                ' timeless activities both pass.
                aFilterCollection.Add(New ActivityComparisonFilterCriteria(New ActivityFieldDescriptor(ActivityField.Timeless), Act.Framework.ComparisonFilterCriteria.Operation.Equals, 1))
            End If


            ' The ArrayList is copied into a typed array for the framework call; with no criteria
            ' it becomes an empty array.
            Dim aFilter(aFilterCollection.Count() - 1) As IActivityFilterCriteria
            aFilterCollection.CopyTo(aFilter)


            '' ORDER CRITERIAS
            Dim aActivitySortCriteria As ActivitySortCriteria = Nothing

            ' When no sort field is given, the list is sorted by start date ascending, and the
            ' caller's ListSortDirection is ignored in that case.
            If Not ActivitySortFieldDescriptor Is Nothing Then

                aActivitySortCriteria = New ActivitySortCriteria(ActivitySortFieldDescriptor, ListSortDirection)
            Else
                aActivitySortCriteria = New ActivitySortCriteria(New ActivityFieldDescriptor(ActivityField.StartDate), ListSortDirection.Ascending)
            End If

            ' ShowPrivate also chooses the query. The private-inclusive path calls
            ' GetActivityList, which does not take the first-instance restriction.
            If ShowPrivate Then
                Return HostFramework.Activities.GetActivityList(aActivitySortCriteria, aFilter, StartDate, EndDate)
            Else
                ' The first-instance restriction affects only this task-list query.
                Return HostFramework.Activities.GetTaskListItems(aActivitySortCriteria, aFilter, StartDate, EndDate, iFirstOccuranceRestriction, False)
            End If


        Catch ex As Exception
            LogError.Write(ex, "Activities:GetActivities")
            Return Nothing
        End Try

    End Function


    ''' <summary>
    ''' This function returns the activities that belong to the specified activity series.
    ''' </summary>
    ''' <param name="HostFramework">The framework to use for the connection</param>
    ''' <param name="ActivitySeriesAppliedId">The id of the activity series to restrict to</param>
    ''' <returns>An ActivityList containing the Activities of the series</returns>
    Public Overloads Shared Function GetActivitySeriesListByGuid(ByVal HostFramework As ActFramework, ByVal ActivitySeriesAppliedId As Guid) As ActivityList
        Try

            ' The date bounds are converted implicitly to Date, so the query spans the framework's
            ' full supported range and only the series filter limits the result.
            Dim dtStart As Date = HostFramework.Activities.MIN_SMALL_DATE_TIME
            Dim dtEnd As Date = HostFramework.Activities.MAX_SMALL_DATE_TIME

            Dim afdSortField As New ActivityFieldDescriptor(ActivityField.StartDate)
            Dim aActivitySortCriteria As New ActivitySortCriteria(afdSortField, System.ComponentModel.ListSortDirection.Ascending)

            '''''''''''''''''''''''''''''''''''''''''''
            '   FILTERS
            '''''''''''''''''''''''''''''''''''''''''''
            Dim aFilterCollection As New ArrayList

            Dim atTmp As ActivityFieldDescriptor
            Dim aFieldCriteria As ActivityComparisonFilterCriteria

            '' Restrict by original activity id
            atTmp = New ActivityFieldDescriptor(ActivityField.ActivitySeriesId)
            ' One equality criterion on ActivitySeriesId is the only filter, so cleared and
            ' private activities of the series are not excluded here.
            aFieldCriteria = New ActivityComparisonFilterCriteria(atTmp, Act.Framework.ComparisonFilterCriteria.Operation.Equals, ActivitySeriesAppliedId)
            aFilterCollection.Add(aFieldCriteria)

            Dim aFilter(aFilterCollection.Count() - 1) As IActivityFilterCriteria
            aFilterCollection.CopyTo(aFilter)

            ' FirstInstanceRestriction.Any is passed so the task-list query is not limited to
            ' first instances, and results are sorted by start date ascending.
            Return HostFramework.Activities.GetTaskListItems(aActivitySortCriteria, aFilter, dtStart, dtEnd, Act.Framework.Activities.FirstInstanceRestriction.Any, False)

        Catch ex As Exception
            LogError.Write(ex, "GetActivitySeriesListByGuid")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the activity with the given id if it is not cleared and its invitation status is
    ''' anything but Confirmed, searching the full supported date span. The result is an empty or
    ''' single-item list, or Nothing if the query throws.
    ''' </summary>
    Public Overloads Shared Function GetInvitationListByGuid(ByVal HostFramework As ActFramework, ByVal ActivityID As Guid) As ActivityList
        Try

            ' Same full-range bounds as the series lookup, so the date span never excludes the
            ' activity.
            Dim dtStart As Date = HostFramework.Activities.MIN_SMALL_DATE_TIME
            Dim dtEnd As Date = HostFramework.Activities.MAX_SMALL_DATE_TIME

            Dim afdSortField As New ActivityFieldDescriptor(ActivityField.StartDate)
            Dim aActivitySortCriteria As New ActivitySortCriteria(afdSortField, System.ComponentModel.ListSortDirection.Ascending)

            '''''''''''''''''''''''''''''''''''''''''''
            '   FILTERS
            '''''''''''''''''''''''''''''''''''''''''''
            Dim aFilterCollection As New ArrayList

            Dim aFieldCriteria As ActivityComparisonFilterCriteria

            '' Restrict by original activity id  
            Dim atgActivityIds(0) As Guid
            atgActivityIds(0) = ActivityID
            ' The single id is wrapped in a one-element Guid array because the In criterion takes
            ' an array.
            Dim aInFilter As New ActivityInFilterCriteria(New ActivityFieldDescriptor(ActivityField.ActivityId), atgActivityIds)
            aFilterCollection.Add(aInFilter)

            '' Restrict to those not cleared
            aFieldCriteria = New ActivityComparisonFilterCriteria(New ActivityFieldDescriptor(ActivityField.Cleared), Act.Framework.ComparisonFilterCriteria.Operation.Equals, 0)
            aFilterCollection.Add(aFieldCriteria)

            '' Restrict by invitation status
            aFieldCriteria = New ActivityComparisonFilterCriteria(New ActivityFieldDescriptor(ActivityField.InvitationStatus), Act.Framework.ComparisonFilterCriteria.Operation.NotEquals, Act.Framework.Activities.ActivityInvitationStatus.Confirmed)
            ' NotEquals Confirmed keeps pending or declined invitations and any other
            ' non-confirmed status, so an already confirmed activity yields no match.
            aFilterCollection.Add(aFieldCriteria)

            Dim aFilter(aFilterCollection.Count() - 1) As IActivityFilterCriteria
            aFilterCollection.CopyTo(aFilter)

            ' All three criteria must match together, and this uses the same task-list query and
            ' Any restriction as the series lookup.
            Return HostFramework.Activities.GetTaskListItems(aActivitySortCriteria, aFilter, dtStart, dtEnd, Act.Framework.Activities.FirstInstanceRestriction.Any, False)

        Catch ex As Exception
            LogError.Write(ex, "GetInvitationListByGuid")
            Return Nothing
        End Try
    End Function

End Class
