' Builds filtered, sorted activity lists from the Act framework for task-list style views. The
' first GetActivities overload turns a named date range and three "Rules" DataSets into a date
' window and key arrays. It then hands them to GetActivitiesForTaskList. The second overload turns
' explicit dates, key arrays and flags into filter criteria and a sort, then queries the
' framework. The two ByGuid functions use the same criteria-and-sort pattern to query one series
' or one activity across the whole small-date-time range. Every function logs any exception with a
' context label and returns Nothing, so callers must check for Nothing rather than catch.
Imports System.Data.SqlClient
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.UI
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Classes.Toolkit
Imports Gallanex.Common.Utilities
Imports Microsoft.VisualBasic

Partial Public Class Activities

#Region "Activities Methods"


    ''' <summary>
    ''' Resolves the date window, collects the enabled keys from each DataSet, and delegates.
    ''' DateRange is only consulted when StartDate or EndDate is unset; explicit dates bypass it and
    ''' are only checked for order.
    ''' </summary>
    Public Shared Function GetActivities(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, _
                                         ByVal DateRange As String, ByVal StartDate As DateTime, ByVal EndDate As DateTime, _
                                        ByVal dsTypes As DataSet, ByVal dsPriorities As DataSet, ByVal dsUsers As DataSet, _
                                        ByVal ShowCleared As Boolean, ByVal ShowPrivate As Boolean, ByVal ShowOnlyTimeless As Boolean, _
                                        ByVal ActivitySortFieldDescriptor As ActivityFieldDescriptor, ByVal ListSortDirection As ComponentModel.ListSortDirection) As ActivityList

        ' Validation failures thrown below are caught by this same handler, logged with DateRange
        ' appended, and turned into a Nothing result.
        Try
            ' An unassigned DateTime compares equal to Nothing, so either date left at its default
            ' triggers range resolution and both dates are replaced.
            If StartDate = Nothing Or EndDate = Nothing Then
                ' Defaults for a DateRange that matches no Case, which leaves a zero-length window
                ' at the current moment.
                StartDate = DateTime.Now
                EndDate = DateTime.Now

                ' The framework's min and max small-date-time values are held as strings here and
                ' parsed back to DateTime for the open-ended ranges.
                Dim MinDateTime As String = HostFramework.Activities.MIN_SMALL_DATE_TIME
                Dim MaxDateTime As String = HostFramework.Activities.MAX_SMALL_DATE_TIME
                Select Case DateRange
                    Case "All Dates", ""
                        StartDate = DateTime.Parse(MinDateTime)
                        EndDate = DateTime.Parse(MaxDateTime)
                    Case "Today"
                        StartDate = DateTime.Today
                        ' End bounds are one tick before the next midnight, so "Today" covers
                        ' 00:00:00 through 23:59:59.9999999 of the current date.
                        EndDate = DateTime.Today.AddDays(1).Subtract(New TimeSpan(1))
                    Case "Tomorrow"
                        StartDate = DateTime.Today.AddDays(1)
                        EndDate = DateTime.Today.AddDays(2).Subtract(New TimeSpan(1))
                    Case "Yesterday"
                        StartDate = DateTime.Today.AddDays(-1)
                        EndDate = DateTime.Today.Subtract(New TimeSpan(1))
                    Case "Past"
                        StartDate = DateTime.Parse(MinDateTime)
                        ' "Past" stops one tick before today's midnight, so nothing from today is
                        ' included.
                        EndDate = DateTime.Today.Subtract(New TimeSpan(1))
                    Case "Future"
                        StartDate = DateTime.Today.AddDays(1)
                        EndDate = DateTime.Parse(MaxDateTime)
                    Case "Today and Future"
                        StartDate = DateTime.Today
                        EndDate = DateTime.Parse(MaxDateTime)
                    Case "Today and Past"
                        StartDate = DateTime.Parse(MinDateTime)
                        EndDate = DateTime.Today.AddDays(1).Subtract(New TimeSpan(1))
                    Case "Today and Next 7 days"
                        StartDate = DateTime.Today
                        ' AddDays(8) minus a tick makes the window today plus the next seven whole
                        ' days, eight calendar days in all.
                        EndDate = DateTime.Today.AddDays(8).Subtract(New TimeSpan(1))
                    Case "Today and Next 30 days"
                        StartDate = DateTime.Today
                        EndDate = DateTime.Today.AddDays(31).Subtract(New TimeSpan(1))
                    Case "Today and Last 7 days"
                        ' Start is one tick before midnight seven days back, so it reaches into
                        ' the end of the eighth day before today.
                        StartDate = DateTime.Today.AddDays(-7).Subtract(New TimeSpan(1))
                        EndDate = DateTime.Today.AddDays(1).Subtract(New TimeSpan(1))
                    Case "Today and Last 30 days"
                        StartDate = DateTime.Today.AddDays(-30).Subtract(New TimeSpan(1))
                        EndDate = DateTime.Today.AddDays(1).Subtract(New TimeSpan(1))
                    Case "Last Week"
                        ' The bounds left in StartDate and EndDate after CurrentWeek are shifted
                        ' back seven days to give the previous week.
                        HostApplication.UIActivityManager.CurrentWeek(StartDate, EndDate)
                        StartDate = StartDate.AddDays(-7)
                        EndDate = EndDate.AddDays(-7)
                    Case "Last Month"
                        ' From the first of the previous month at midnight to one second before
                        ' the first of the current month, which is the last second of the previous
                        ' month.
                        StartDate = New DateTime(DateTime.Now.Year, DateTime.Now.Month, 1).AddMonths(-1)
                        EndDate = New DateTime(DateTime.Now.Year, DateTime.Now.Month, 1).AddSeconds(-1)
                    Case "Current Week"
                        ' The week bounds left by CurrentWeek are used unchanged.
                        HostApplication.UIActivityManager.CurrentWeek(StartDate, EndDate)

                    Case "Current Month"
                        HostApplication.UIActivityManager.CurrentMonth(StartDate, EndDate)

                    Case "Next Week"
                        HostApplication.UIActivityManager.CurrentWeek(StartDate, EndDate)
                        ' Same week bounds as "Current Week", moved forward seven days.
                        StartDate = StartDate.AddDays(7)
                        EndDate = EndDate.AddDays(7)

                    Case "Next Month"
                        StartDate = New DateTime(DateTime.Today.Year, DateTime.Today.Month, 1).AddMonths(1)
                        ' From the first of next month to one tick before the first of the month
                        ' after. In month M this spans the whole of M+1.
                        EndDate = New DateTime(DateTime.Today.Year, DateTime.Today.Month, 1).AddMonths(2).Subtract(New TimeSpan(1))

                    Case "Custom..."
                        ' "Custom..." falls back to the full small-date-time range, the same as
                        ' "All Dates".
                        StartDate = DateTime.Parse(MinDateTime)
                        EndDate = DateTime.Parse(MaxDateTime)
                End Select
            ElseIf StartDate > EndDate Then
                ' Only reached when both dates were supplied; the exception is logged by the Catch
                ' below and Nothing is returned.
                Throw New Exception("End date cannot be before start date")
            End If

            ' Each DataSet is scanned twice: once to count rows whose isEnabled is "TRUE", then
            ' again to fill an array of exactly that size.
            Dim enumTypes As Integer = 0
            Dim TypeGuids() As Integer
            For Each drType As System.Data.DataRow In dsTypes.Tables("Rules").Rows
                ' Rows are selected by comparing isEnabled with the exact text "TRUE".
                If drType("isEnabled") = "TRUE" Then
                    enumTypes = enumTypes + 1
                End If
            Next
            ' With no enabled rows the upper bound is -1, which gives an empty array rather than
            ' Nothing.
            ReDim TypeGuids(enumTypes - 1)
            Dim countTypes As Integer = 0
            For Each drType As System.Data.DataRow In dsTypes.Tables("Rules").Rows
                If drType("isEnabled") = "TRUE" Then
                    ' Type keys are converted to Integer, so a non-numeric Key throws and the
                    ' whole call returns Nothing.
                    TypeGuids(countTypes) = CInt(drType("Key"))
                    countTypes = countTypes + 1
                End If
            Next

            Dim enumPriorities As Integer = 0
            Dim PriorityGuids() As Integer
            For Each drPriority As System.Data.DataRow In dsPriorities.Tables("Rules").Rows
                If drPriority("isEnabled") = "TRUE" Then
                    enumPriorities = enumPriorities + 1
                End If
            Next
            ' Sized from the priority count; empty when no priority row is enabled.
            ReDim PriorityGuids(enumPriorities - 1)
            Dim countPriorities As Integer = 0
            For Each drPriority As System.Data.DataRow In dsPriorities.Tables("Rules").Rows
                If drPriority("isEnabled") = "TRUE" Then
                    PriorityGuids(countPriorities) = CInt(drPriority("Key"))
                    countPriorities = countPriorities + 1
                End If
            Next

            Dim enumUsers As Integer = 0
            Dim UserGuids() As Guid
            For Each drUser As System.Data.DataRow In dsUsers.Tables("Rules").Rows
                If drUser("isEnabled") = "TRUE" Then
                    enumUsers = enumUsers + 1
                End If
            Next
            ' Sized from the user count; empty when no user row is enabled.
            ReDim UserGuids(enumUsers - 1)
            Dim countUsers As Integer = 0
            For Each drUser As System.Data.DataRow In dsUsers.Tables("Rules").Rows
                If drUser("isEnabled") = "TRUE" Then
                    ' User keys are parsed as Guid text; a malformed Key throws and the call
                    ' returns Nothing.
                    UserGuids(countUsers) = New Guid(drUser("Key").ToString())
                    countUsers = countUsers + 1
                End If
            Next


            ' The key arrays are passed in the same order as the DataSets were read: types,
            ' priorities, then users.
            Return GetActivitiesForTaskList(HostFramework, StartDate, EndDate, _
                                            TypeGuids, PriorityGuids, UserGuids, _
                                            ShowCleared, ShowPrivate, ShowOnlyTimeless, _
                                            ActivitySortFieldDescriptor, ListSortDirection)
        Catch ex As Exception
            ' The date-range label is appended so the log shows which range was being resolved.
            Gallanex.Common.Utilities.LogError.Write(ex, "GetActivities - " & DateRange)
            Return Nothing
        End Try

    End Function


    ''' <summary>
    ''' Builds the criteria list from the arguments and runs the query over the given window. Unlike
    ''' the first overload, an unset date is an error here, not a trigger for range resolution.
    ''' </summary>
    Public Shared Function GetActivities(ByVal HostFramework As ActFramework, _
                                         ByVal StartDate As DateTime, ByVal EndDate As DateTime, _
                                         ByVal TypeGuids As Array, ByVal PriorityGuids As Array, ByVal UserGuids As Array, _
                                         ByVal ShowCleared As Boolean, ByVal ShowPrivate As Boolean, ByVal ShowOnlyTimeless As Boolean, _
                                         ByVal iFirstOccuranceRestriction As FirstInstanceRestriction, _
                                         ByVal ActivitySortFieldDescriptor As ActivityFieldDescriptor, ByVal ListSortDirection As System.ComponentModel.ListSortDirection) As ActivityList


        ' Both validation throws land in this method's own Catch, so callers see Nothing, not an
        ' exception.
        Try
            If StartDate = Nothing Or EndDate = Nothing Then
                Throw New Exception("Start Date and/or End Date cannot be empty")
            ElseIf StartDate > EndDate Then
                Throw New Exception("End date cannot be before start date")
            End If

            ' Criteria are gathered in an untyped ArrayList and copied into a typed array once all
            ' optional filters are known.
            Dim ActivityFilterCriteria As New ArrayList()

            ' A Nothing or empty key array adds no criterion, so that dimension is left
            ' unrestricted rather than matching nothing.
            If Not TypeGuids Is Nothing Then
                If TypeGuids.Length > 0 Then
                    ActivityFilterCriteria.Add(New ActivityInFilterCriteria(New ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.TypeId), TypeGuids))
                End If
            End If

            If Not PriorityGuids Is Nothing Then
                If PriorityGuids.Length > 0 Then
                    ActivityFilterCriteria.Add(New ActivityInFilterCriteria(New ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.PriorityId), PriorityGuids))
                End If
            End If

            If Not UserGuids Is Nothing Then
                If UserGuids.Length > 0 Then
                    ActivityFilterCriteria.Add(New ActivityInFilterCriteria(New ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.UserId), UserGuids))
                End If
            End If

            ' When cleared activities are hidden, only rows whose Status equals 0 pass.
            If Not ShowCleared Then
                ActivityFilterCriteria.Add(New ActivityComparisonFilterCriteria(New ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.Status), Act.Framework.ComparisonFilterCriteria.Operation.Equals, 0))
            End If
            ' 1=shared
            If ShowPrivate Then
            Else
                ' Without ShowPrivate, results are limited to SharedState 1.
                ActivityFilterCriteria.Add(New ActivityComparisonFilterCriteria(New ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.SharedState), Act.Framework.ComparisonFilterCriteria.Operation.Equals, 1))
            End If

            If ShowOnlyTimeless Then
                ' Timeless is restricted only when the flag is set; otherwise timed and timeless
                ' activities both pass.
                ActivityFilterCriteria.Add(New ActivityComparisonFilterCriteria(New ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.Timeless), Act.Framework.ComparisonFilterCriteria.Operation.Equals, 1))
            End If

            ' With no criteria added the bound is -1, so an empty filter array is passed to the
            ' query.
            Dim ActivityFilterList(ActivityFilterCriteria.Count - 1) As IActivityFilterCriteria
            ActivityFilterCriteria.CopyTo(ActivityFilterList)

            Dim ActivitySortDescriptor As ActivitySortCriteria = Nothing

            If Not ActivitySortFieldDescriptor Is Nothing Then
                ActivitySortDescriptor = New ActivitySortCriteria(ActivitySortFieldDescriptor, ListSortDirection)
            Else
                ' Without a caller-supplied field, results are sorted by Title ascending.
                ActivitySortDescriptor = New ActivitySortCriteria(New ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.Title), ComponentModel.ListSortDirection.Ascending)
            End If

            ' Only use the optimized GetTaskList for non-private activities.
            If ShowPrivate Then
                ' The private-including branch uses GetActivityList, which takes no first-instance
                ' restriction, so iFirstOccuranceRestriction is ignored here.
                GetActivities = HostFramework.Activities.GetActivityList(ActivitySortDescriptor, ActivityFilterList, StartDate, EndDate)
            Else
                ' The result is returned by assigning to the function name, and
                ' iFirstOccuranceRestriction applies only on this branch.
                GetActivities = HostFramework.Activities.GetTaskListItems(ActivitySortDescriptor, ActivityFilterList, StartDate, EndDate, iFirstOccuranceRestriction, False)
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "Activities:GetActivities")
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Returns the activities whose SeriesId equals the given Guid, with no status, user or privacy
    ''' filter.
    ''' </summary>
    Public Shared Function GetActivitySeriesListByGuid(ByVal HostFramework As ActFramework, ByVal ActivitySeriesAppliedId As Guid) As ActivityList
        Try
            ' The window spans the framework's full small-date-time range, so no dates restrict
            ' the series.
            Dim StartDate As DateTime = HostFramework.Activities.MIN_SMALL_DATE_TIME
            Dim EndDate As DateTime = HostFramework.Activities.MAX_SMALL_DATE_TIME
            Dim ActivitySortDescriptor As ActivitySortCriteria
            Dim ActivityFilterCriteria As ArrayList
            Dim ActivityFilterList As IActivityFilterCriteria()
            Dim ActivityFieldDescriptor As ActivityFieldDescriptor

            ActivityFieldDescriptor = New ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.Title)
            ActivitySortDescriptor = New ActivitySortCriteria(ActivityFieldDescriptor, ComponentModel.ListSortDirection.Ascending)

            ActivityFilterCriteria = New ArrayList()
            ' The Guid is compared for equality against SeriesId; it is the only criterion.
            Dim ActivityFilterCriteriaSeriesRestriction As New ActivityComparisonFilterCriteria(New ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.SeriesId), Act.Framework.ComparisonFilterCriteria.Operation.Equals, ActivitySeriesAppliedId)
            ActivityFilterCriteria.Add(ActivityFilterCriteriaSeriesRestriction)

            ' The array is sized from the list count, which is one here.
            ActivityFilterList = New IActivityFilterCriteria(ActivityFilterCriteria.Count - 1) {}
            ActivityFilterCriteria.CopyTo(ActivityFilterList)
            ' FirstInstanceRestriction.None is passed, so no first-instance restriction is applied
            ' to the series.
            Return HostFramework.Activities.GetTaskListItems(ActivitySortDescriptor, ActivityFilterList, StartDate, EndDate, _
                                                       Act.Framework.Activities.FirstInstanceRestriction.None, False)

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GetActivitySeriesListByGuid")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Looks up one activity by Id and returns it only if it is not cleared and has an invitation
    ''' status other than Undefined.
    ''' </summary>
    Public Shared Function GetInvitationListByGuid(ByVal HostFramework As ActFramework, ByVal ActivityID As Guid) As ActivityList
        Try
            ' The full small-date-time range is used so the activity's own date never excludes it.
            Dim StartDate As DateTime = HostFramework.Activities.MIN_SMALL_DATE_TIME
            Dim EndDate As DateTime = HostFramework.Activities.MAX_SMALL_DATE_TIME
            Dim ActivitySortDescriptor As ActivitySortCriteria
            Dim ActivityFilterCriteria As ArrayList
            Dim ActivityFilterList As IActivityFilterCriteria()
            Dim ActivityFieldDescriptor As ActivityFieldDescriptor

            ActivityFieldDescriptor = New ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.Title)
            ActivitySortDescriptor = New ActivitySortCriteria(ActivityFieldDescriptor, ComponentModel.ListSortDirection.Ascending)

            ActivityFilterCriteria = New ArrayList()
            ' The in-criterion takes an array, so the single Id is wrapped in a one-element array.
            Dim aActivityIDs(0) As Guid
            aActivityIDs(0) = ActivityID
            Dim ActivityFilterGuids As New ActivityInFilterCriteria(New ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.Id), aActivityIDs)
            ActivityFilterCriteria.Add(ActivityFilterGuids)

            ' Status must equal 0; a cleared activity yields an empty list even when the Id
            ' matches.
            Dim ActivityFilterStatus As New ActivityComparisonFilterCriteria(New ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.Status), Act.Framework.ComparisonFilterCriteria.Operation.Equals, 0)
            ActivityFilterCriteria.Add(ActivityFilterStatus)

            ' Activities whose InvitationStatus is Undefined are excluded.
            Dim ActivityFilterInvitation As New ActivityComparisonFilterCriteria(New ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.InvitationStatus), Act.Framework.ComparisonFilterCriteria.Operation.NotEquals, Act.Framework.Activities.ActivityInvitationStatus.Undefined)
            ActivityFilterCriteria.Add(ActivityFilterInvitation)

            ' Three criteria were added, so the typed array has three elements, and all three are
            ' passed to the query together.
            ActivityFilterList = New IActivityFilterCriteria(ActivityFilterCriteria.Count - 1) {}
            ActivityFilterCriteria.CopyTo(ActivityFilterList)
            Return HostFramework.Activities.GetTaskListItems(ActivitySortDescriptor, ActivityFilterList, StartDate, EndDate, _
                                                        Act.Framework.Activities.FirstInstanceRestriction.None, False)

        Catch ex As Exception
            ' Any failure, including a framework query error, is logged under this method's name
            ' and gives Nothing rather than an empty list.
            Gallanex.Common.Utilities.LogError.Write(ex, "GetInvitationListByGuid")
            Return Nothing
        End Try
    End Function

#End Region

End Class
