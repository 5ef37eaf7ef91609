Option Explicit On 

Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports Act.Framework.Users
Imports Act.Framework.ComponentModel
Imports Act.UI
Imports Act.UI.UIHelpers
Imports System.Windows.Forms
Imports System.Threading
Imports bcParser
Imports Janus.Windows.GridEX
Imports System.Collections.Generic

Partial Public Class Activities

    'Added for clear an Activity event handlers
#Region " ClearActivity Event Code "

#End Region

#Region " Clear Activites "

    ''' <summary>
    ''' Clear an activity.
    ''' </summary>
    ''' <param name="HostApplication">The host ACT Application object.</param>
    ''' <param name="HostFramework">The host ACT Framework object.</param>
    ''' <param name="Activity">The activity to clear.</param>
    ''' <param name="cGrantor">The Grantor object</param>
    ''' <param name="cEditStyle">The Edit Style to Clear with</param>
    ''' <returns>DialogResult OK if successful.</returns>
    ''' <remarks>None.</remarks>
    Public Shared Function ClearActivity(ByRef HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal Activity As Activity, ByVal cGrantor As CalendarDelegates.CalendarDelegateGrantor, ByVal cEditStyle As EditStyle) As DialogResult
        Dim bResult As DialogResult
        Dim cActivity As Activity

        Try
            If (cGrantor Is Nothing) Then
                ' With no grantor supplied, the grantor is resolved from the calendar delegates
                ' using the activity's organizer user id.
                cGrantor = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(Activity.OrganizeUserId)
            End If
            Select Case cEditStyle
                Case EditStyle.ACT
                    ' The dialog is requested by interface name. TryCast gives Nothing when the
                    ' host returns nothing or a different type, and the function then returns None
                    ' without showing anything.
                    Dim cDialog As IClearActivityDialog = TryCast(HostApplication.GetDialog("Act.UI.IClearActivityDialog"), IClearActivityDialog)
                    If Not cDialog Is Nothing Then
                        cDialog.Activity = Activity
                        cDialog.GrantorContext = cGrantor

                        bResult = DialogResult.None
                        bResult = cDialog.ShowDialog(HostApplication)
                        If bResult = DialogResult.OK Then
                            ' A Nothing result for the activity's Guid means the clear removed it,
                            ' so listeners are told it was deleted.
                            If GetActivityByGuid(HostFramework, Activity.ActivityId, FirstInstanceRestriction.MostRecent, True) Is Nothing Then
                                RaiseEvent EventAfterDelete(Activity)
                            ElseIf Activity.RecurSpec.Period Then
                                cActivity = GetActivityByGuid(HostFramework, Activity.ActivityId, FirstInstanceRestriction.NextUpcoming, True) ' The Activity data.
                                ' Is compares object references, so the event fires whenever the
                                ' lookup returns any object other than the one passed in. The
                                ' event argument is always the original Activity, not the
                                ' re-fetched one.
                                If Not cActivity Is Activity Then
                                    RaiseEvent EventAfterDelete(Activity)
                                End If
                            End If
                        End If
                        ' The dialog's own result is returned. In this branch a Cancel raises no
                        ' event.
                        Return bResult
                    Else
                        Return DialogResult.None
                    End If
                Case EditStyle.Gallanex
                    Dim cDialog As IClearActivityDialog = TryCast(HostApplication.GetDialog("Act.UI.IClearActivityDialog"), IClearActivityDialog)
                    If Not cDialog Is Nothing Then
                        cDialog.Activity = Activity
                        cDialog.GrantorContext = cGrantor
                        bResult = DialogResult.None
                        bResult = cDialog.ShowDialog(HostApplication)
                        ' As in the ACT branch, this deletion check runs only when the dialog
                        ' returned OK.
                        If bResult = DialogResult.OK Then
                        If GetActivityByGuid(HostFramework, Activity.ActivityId, FirstInstanceRestriction.MostRecent, True) Is Nothing Then
                            RaiseEvent EventAfterDelete(Activity)
                        ElseIf Activity.RecurSpec.Period Then
                            cActivity = GetActivityByGuid(HostFramework, Activity.ActivityId, FirstInstanceRestriction.NextUpcoming, True) ' The Activity data.
                            If Not cActivity Is Activity Then
                                RaiseEvent EventAfterDelete(Activity)
                            End If
                        End If
                        End If
                        Return bResult
                    Else
                        Return DialogResult.None
                    End If
                ' This branch has no Return, so an unrecognised EditStyle ends the function with
                ' the default DialogResult, which is None, and no dialog is shown.
                Case Else

            End Select

        Catch ex As Exception
            ' Any exception, whether from the dialog or from the lookups, is reported as Abort
            ' instead of propagating.
            Return DialogResult.Abort
        End Try


    End Function

    ''' <summary>
    ''' Clear multiple activities.
    ''' </summary>
    ''' <param name="HostApplication">The host ACT Application object.</param>
    ''' <param name="HostFramework">The host ACT Framework object.</param>
    ''' <param name="cActivities">The array of activities to clear.</param>
    ''' <returns>DialogResult OK if successful.</returns>
    ''' <remarks>None.</remarks>
    Public Shared Function ClearActivities(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal cActivities() As Activity) As DialogResult ' The array of selected activities.
        Dim bResult As DialogResult
        Dim cActivity As Activity

        Try
            ' The host shows its own bulk-clear interface. Per-activity delete events are raised
            ' only when it returns OK.
            bResult = HostApplication.UIActivityManager.ClearMultipleActivities(cActivities) ' The integer result.
            If bResult = DialogResult.OK Then

                ' Each activity is looked up again after the bulk clear. Only those no longer
                ' found, or recurring ones whose lookup returns a different object, raise
                ' EventAfterDelete, at most once each.
                For Each cActivity In cActivities
                    If GetActivityByGuid(HostFramework, cActivity.ActivityId, FirstInstanceRestriction.MostRecent, True) Is Nothing Then
                        RaiseEvent EventAfterDelete(cActivity)
                    ElseIf cActivity.RecurSpec.Period Then
                        Dim cRecurActivity As Activity = GetActivityByGuid(HostFramework, cActivity.ActivityId, FirstInstanceRestriction.NextUpcoming, True)     ' The Activity data.
                        If Not cRecurActivity Is cActivity Then
                            RaiseEvent EventAfterDelete(cActivity)
                        End If
                    End If
                Next
            End If
            Return bResult

        Catch ex As Exception
            ' Any failure, including one inside the event handlers raised above, is reported as
            ' Abort.
            Return DialogResult.Abort
        End Try


    End Function

    ''' <summary>
    ''' Unclear an activity.
    ''' </summary>
    ''' <param name="HostApplication">The host ACT Application object.</param>
    ''' <param name="cActivity">The activity to unclear.</param>
    ''' <returns>DialogResult OK if successful.</returns>
    ''' <remarks>None.</remarks>
    Public Shared Function UnClearActivity(ByRef HostApplication As ActApplication, ByVal cActivity As Activity) As DialogResult
        Try
            ' Pass-through to the host. No EventAfterDelete is raised when an activity is
            ' uncleared, and any exception becomes Abort.
            Return HostApplication.UIActivityManager.UnClearActivity(cActivity)
        Catch objException As Exception
            Return DialogResult.Abort
        End Try

    End Function

    Public Function GetTaskListItems(ByVal sortCriteria As ActivitySortCriteria, ByVal filterCriteria As IActivityFilterCriteria, ByVal startRange As Date, ByVal endRange As Date, ByVal showFirstRestiction As FirstInstanceRestriction, ByVal deferInitialLoad As Boolean) As ActivityList
        Return Nothing
    End Function

#End Region

#Region "Get Activities"

    Public Shared Function GetActivityListExample2(ByVal HostFramework As ActFramework) As ActivityList              ' Added for checking failure of phone scheduler, ACTMobile.dll
        Dim cFilters() As ActivityDateFilterCriteria
        Dim cList As ActivityList = Nothing
        Dim cSortCriteria As ActivitySortCriteria

        Dim cDateFieldDescriptor As ActivityFieldDescriptor

        Try

            ' The same OccurDate descriptor is used both to sort the list and to bound the date
            ' filter.
            cDateFieldDescriptor = New ActivityFieldDescriptor(ActivityField.OccurDate)
            cSortCriteria = New ActivitySortCriteria(cDateFieldDescriptor, System.ComponentModel.ListSortDirection.Ascending)

            ReDim cFilters(0)
            ' The range spans the framework's smallest to largest small-date-time values, so the
            ' date criterion admits any activity whose date lies within that range.
            cFilters(0) = New ActivityDateFilterCriteria(cDateFieldDescriptor, HostFramework.Activities.MIN_SMALL_DATE_TIME, HostFramework.Activities.MAX_SMALL_DATE_TIME)

            cList = HostFramework.Activities.GetTaskListItems(cSortCriteria, cFilters, HostFramework.Activities.MIN_SMALL_DATE_TIME, HostFramework.Activities.MAX_SMALL_DATE_TIME, FirstInstanceRestriction.NextUpcoming, False)

            Return cList

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Get's a list of Activities based on the filter criteria
    ''' </summary>
    ''' <param name="HostFramework">The ACT framework.</param>
    ''' <param name="ActivityDateFieldDescriptor">The field descriptor for the date criteria</param>
    ''' <param name="StartDate">The start date for the query</param>
    ''' <param name="EndDate">The end date for the query.</param>
    ''' <param name="TypeGuids">Activity type guids to filter by.</param>
    ''' <param name="PriorityGuids">Priorities to filter by.</param>
    ''' <param name="UserGuids">Users to filter by.</param>
    ''' <param name="bShowClearedTasks">Show Cleared Tasks.</param>
    ''' <param name="bShowPrivate">Show private activities.</param>
    ''' <param name="bOnlyShowTimeless">Show timeless only activities.</param>
    ''' <param name="iFirstOccuranceRestriction">If the activity from a recurring series is first, do we include it, exclude it, or only return those activities that don't start at a timeless time.</param>
    ''' <param name="ActivitySortFieldDescriptor">The sort field desciptor.</param>
    ''' <param name="ListSortDirection">The sort direction for the list.</param>
    ''' <returns>An ActivityList collection.</returns>
    Public Shared Function GetActivityList(ByVal HostFramework As ActFramework, ByVal ActivityDateFieldDescriptor As ActivityFieldDescriptor, ByVal StartDate As Date, ByVal EndDate As Date, ByVal TypeGuids As Array, ByVal PriorityGuids As Array, ByVal UserGuids As Array, ByVal bShowClearedTasks As Boolean, ByVal bShowPrivate As Boolean, ByVal bOnlyShowTimeless As Boolean, ByVal bShowOutlookTasks As Boolean, ByVal iFirstOccuranceRestriction As FirstInstanceRestriction, ByVal ActivitySortFieldDescriptor As ActivityFieldDescriptor, ByVal ListSortDirection As System.ComponentModel.ListSortDirection) As ActivityList
        Dim IsPrivateComparisonCriteria As ActivityComparisonFilterCriteria      ' The IsPrivate comparison criteria.   
        Dim ActivityDateFilterCriteria As ActivityDateFilterCriteria            ' The filter criteria for the Activity.
        Dim ActivityFilterCrtieria() As IActivityFilterCriteria                 ' The array of filter criteria in this query.
        Dim ActivitySortCriteria As ActivitySortCriteria                        ' The Sort Criteria for the query.
        Dim ActivityTypeFieldDescriptor As ActivityFieldDescriptor              ' The field descriptor for the activity type.
        Dim ActivityPriorityFieldDescriptor As ActivityFieldDescriptor          ' The field descriptor for the priority.
        Dim ActivityUserFieldDescriptor As ActivityFieldDescriptor              ' The field descriptor for the user.
        Dim ActivityStartWithFieldDescriptor As ActivityFieldDescriptor         ' The Activity field descriptor
        Dim ActivityDateFieldDescriptorLocal As ActivityFieldDescriptor         ' The Activity Date field descriptor.
        Dim ActivityFilterArray As ArrayList                                    ' The Array of Activity filter criteria.
        Dim ActivityIsClearedFieldDescriptor As ActivityFieldDescriptor         ' The Field descriptor for the IsCleared Field.
        Dim ActivityIsPrivateFieldDescriptor As ActivityFieldDescriptor         ' The Private field descriptor
        Dim ActivityIsTimelessFieldDescriptor As ActivityFieldDescriptor        ' The field descriptor for is timeless field.
        Dim ActivityDurationFieldDescriptor As ActivityFieldDescriptor          ' The field descriptor for the duration.
        Dim ClearedCriteria As ActivityComparisonFilterCriteria                 ' The Cleared Criteria.
        Dim LogicalFilterCriteria As ActivityComparisonFilterCriteria

        Try

            ActivitySortCriteria = Nothing
            ' With no sort descriptor, results are ordered by OccurDate ascending regardless of
            ' ListSortDirection.
            If Not ActivitySortFieldDescriptor Is Nothing Then

                ActivitySortCriteria = New ActivitySortCriteria(ActivitySortFieldDescriptor, ListSortDirection)      ' The Activity Sort criteria.

            Else

                ActivitySortCriteria = New ActivitySortCriteria(New ActivityFieldDescriptor(ActivityField.OccurDate), ListSortDirection.Ascending) ' The Activity Sort criteria.

            End If

            ActivityFilterArray = New ArrayList   ' The Array of Activity Filter Criteria.

            ActivityDateFieldDescriptorLocal = Nothing
            ' A Nothing date descriptor makes the range filter apply to OccurDate.
            If Not ActivityDateFieldDescriptor Is Nothing Then

                ActivityDateFieldDescriptorLocal = ActivityDateFieldDescriptor

            Else

                ActivityDateFieldDescriptorLocal = New ActivityFieldDescriptor(ActivityField.OccurDate)

            End If

            ' Define all the field descriptors used in the query.
            ActivityTypeFieldDescriptor = New ActivityFieldDescriptor(ActivityField.Type)
            ActivityPriorityFieldDescriptor = New ActivityFieldDescriptor(ActivityField.Priority)
            ActivityUserFieldDescriptor = New ActivityFieldDescriptor(ActivityField.OrganizeUserId)
            ActivityIsPrivateFieldDescriptor = New ActivityFieldDescriptor(ActivityField.IsPrivate)
            ActivityIsTimelessFieldDescriptor = New ActivityFieldDescriptor(ActivityField.IsTimeless)
            ActivityIsClearedFieldDescriptor = New ActivityFieldDescriptor(ActivityField.IsCleared)
            ActivityStartWithFieldDescriptor = New ActivityFieldDescriptor(ActivityField.OccurTime)
            ActivityDurationFieldDescriptor = New ActivityFieldDescriptor(ActivityField.Duration)

            ' Setup the date range criteria.
            ActivityDateFilterCriteria = New ActivityDateFilterCriteria(ActivityDateFieldDescriptorLocal, StartDate, EndDate) ' The Start and End Date criteria.
            ActivityFilterArray.Add(ActivityDateFilterCriteria)

            ' Setup the array of activity types.
            If Not TypeGuids Is Nothing Then
                If TypeGuids.Length > 0 Then
                    ActivityFilterArray.Add(New ActivityInFilterCriteria(New ActivityFieldDescriptor(ActivityField.Type), TypeGuids))
                End If
            End If

            ' Setup the array of activity priorities.
            If Not PriorityGuids Is Nothing Then
                If PriorityGuids.Length > 0 Then
                    ActivityFilterArray.Add(New ActivityInFilterCriteria(New ActivityFieldDescriptor(ActivityField.Priority), PriorityGuids))
                End If
            End If

            ' Setup the array of users.
            If Not UserGuids Is Nothing Then
                If UserGuids.Length > 0 Then
                    ActivityFilterArray.Add(New ActivityInFilterCriteria(New ActivityFieldDescriptor(ActivityField.OrganizeUserId), UserGuids))
                End If
            End If

            ' Setup the private activities criteria.
            If Not bShowPrivate Then
                IsPrivateComparisonCriteria = New ActivityComparisonFilterCriteria(ActivityIsPrivateFieldDescriptor, ComparisonFilterCriteria.Operation.EqualTo, "0")
                ActivityFilterArray.Add(IsPrivateComparisonCriteria)
            End If

            ' With bOnlyShowTimeless set, only rows whose IsTimeless equals "1" pass this
            ' criterion.
            If (bOnlyShowTimeless) Then
                ' Setup the Timeless
                Dim availableTimeLessCriteria As ActivityComparisonFilterCriteria
                availableTimeLessCriteria = New ActivityComparisonFilterCriteria(ActivityIsTimelessFieldDescriptor, ComparisonFilterCriteria.Operation.EqualTo, "1")
                ActivityFilterArray.Add(availableTimeLessCriteria)
            End If

            ' Setup the cleared criteria.
            If Not bShowClearedTasks Then
                ' Setup the Cleared Criteria.
                ClearedCriteria = New ActivityComparisonFilterCriteria(ActivityIsClearedFieldDescriptor, ComparisonFilterCriteria.Operation.EqualTo, 0)
                ActivityFilterArray.Add(ClearedCriteria)
            End If

            ' This criterion is added on every call: only activities whose Duration equals 0 pass,
            ' whatever the other flags are.
            LogicalFilterCriteria = New ActivityComparisonFilterCriteria(ActivityDurationFieldDescriptor, ComparisonFilterCriteria.Operation.EqualTo, 0)
            ActivityFilterArray.Add(LogicalFilterCriteria)

            ' The array is sized to the exact criteria count. There are always at least two
            ' criteria, date and duration, so the upper bound is never below 1. Example: types and
            ' users given with cleared hidden gives date, type, user, cleared and duration, which
            ' is 5 items, so the array is sized with ReDim to 4.
            ReDim ActivityFilterCrtieria(ActivityFilterArray.Count - 1)
            ActivityFilterArray.CopyTo(ActivityFilterCrtieria)

            ' Returns Nothing, not an empty list, when an empty activity type, priority or user
            ' list is passed, even though the filter array above has already been built. Callers
            ' must check for Nothing before iterating.
            If (TypeGuids IsNot Nothing AndAlso TypeGuids.Length = 0) Or (PriorityGuids IsNot Nothing AndAlso PriorityGuids.Length = 0) Or (UserGuids IsNot Nothing AndAlso UserGuids.Length = 0) Then
                Return Nothing
            End If

            ' The date range is passed twice, once inside the filter array and once as separate
            ' start and end arguments.
            Return HostFramework.Activities.GetTaskListItems(ActivitySortCriteria, ActivityFilterCrtieria, StartDate, EndDate, iFirstOccuranceRestriction, False)

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Get the activities for a given contact.
    ''' </summary>
    ''' <param name="HostFramework">The ACT framework.</param>
    ''' <param name="Contact">The contact object to search by.</param>
    ''' <param name="StartDate">The start date for the query</param>
    ''' <param name="EndDate">The end date for the query.</param>
    ''' <param name="dsTypes">The activity types dataset to filter by.</param>
    ''' <param name="dsPriorities">The priorities types dataset to filter by.</param>
    ''' <param name="dsUsers">The users types dataset to filter by.</param>
    ''' <param name="ShowCleared">Show Cleared Tasks.</param>
    ''' <param name="ShowPrivate">Show private activities.</param>
    ''' <param name="ShowOnlyTimeless">Show timeless only activities.</param>
    ''' <param name="iFirstOccuranceRestriction">If the activity from a recurring series is first, do we include it, exclude it, or only return those activities that don't start at a timeless time.</param>
    ''' <param name="ActivitySortFieldDescriptor">The sort field desciptor.</param>
    ''' <param name="ListSortDirection">The sort direction for the list.</param>
    ''' <returns>ActivityList object.</returns>
    Public Shared Function GetActivitiesForContact(ByVal HostFramework As ActFramework, ByVal Contact As Contact, ByVal StartDate As Date, ByVal EndDate As Date, ByVal dsTypes As DataSet, ByVal dsPriorities As DataSet, ByVal dsUsers As DataSet, ByVal ShowCleared As Boolean, ByVal ShowPrivate As Boolean, ByVal ShowOnlyTimeless As Boolean, ByVal iFirstOccuranceRestriction As FirstInstanceRestriction, ByVal ActivitySortFieldDescriptor As ActivityFieldDescriptor, ByVal ListSortDirection As System.ComponentModel.ListSortDirection) As ActivityList

        ' Exactly one entity argument is filled. The positional order is contact, company, group,
        ' opportunity, and all four wrappers must keep that order.
        Return GetActivitiesForACTEntity(HostFramework, Contact, Nothing, Nothing, Nothing, StartDate, EndDate, dsTypes, dsPriorities, dsUsers, ShowCleared, ShowPrivate, ShowOnlyTimeless, iFirstOccuranceRestriction, ActivitySortFieldDescriptor, ListSortDirection)

    End Function

    ''' <summary>
    ''' Get the activities for a given company.
    ''' </summary>
    ''' <param name="HostFramework">The ACT framework.</param>
    ''' <param name="Company">The company object to search by.</param>
    ''' <param name="StartDate">The start date for the query</param>
    ''' <param name="EndDate">The end date for the query.</param>
    ''' <param name="dsTypes">The activity types dataset to filter by.</param>
    ''' <param name="dsPriorities">The priorities types dataset to filter by.</param>
    ''' <param name="dsUsers">The users types dataset to filter by.</param>
    ''' <param name="ShowCleared">Show Cleared Tasks.</param>
    ''' <param name="ShowPrivate">Show private activities.</param>
    ''' <param name="ShowOnlyTimeless">Show timeless only activities.</param>
    ''' <param name="iFirstOccuranceRestriction">If the activity from a recurring series is first, do we include it, exclude it, or only return those activities that don't start at a timeless time.</param>
    ''' <param name="ActivitySortFieldDescriptor">The sort field desciptor.</param>
    ''' <param name="ListSortDirection">The sort direction for the list.</param>
    Public Shared Function GetActivitiesforCompany(ByVal HostFramework As ActFramework, ByVal Company As Company, ByVal StartDate As Date, ByVal EndDate As Date, ByVal dsTypes As DataSet, ByVal dsPriorities As DataSet, ByVal dsUsers As DataSet, ByVal ShowCleared As Boolean, ByVal ShowPrivate As Boolean, ByVal ShowOnlyTimeless As Boolean, ByVal iFirstOccuranceRestriction As FirstInstanceRestriction, ByVal ActivitySortFieldDescriptor As ActivityFieldDescriptor, ByVal ListSortDirection As System.ComponentModel.ListSortDirection) As ActivityList

        Return GetActivitiesForACTEntity(HostFramework, Nothing, Company, Nothing, Nothing, StartDate, EndDate, dsTypes, dsPriorities, dsUsers, ShowCleared, ShowPrivate, ShowOnlyTimeless, iFirstOccuranceRestriction, ActivitySortFieldDescriptor, ListSortDirection)

    End Function

    ''' <summary>
    ''' Get the activities for a given group.
    ''' </summary>
    ''' <param name="HostFramework">The ACT framework.</param>
    ''' <param name="Group">The group object to search by.</param>
    ''' <param name="StartDate">The start date for the query</param>
    ''' <param name="EndDate">The end date for the query.</param>
    ''' <param name="dsTypes">The activity types dataset to filter by.</param>
    ''' <param name="dsPriorities">The priorities types dataset to filter by.</param>
    ''' <param name="dsUsers">The users types dataset to filter by.</param>
    ''' <param name="ShowCleared">Show Cleared Tasks.</param>
    ''' <param name="ShowPrivate">Show private activities.</param>
    ''' <param name="ShowOnlyTimeless">Show timeless only activities.</param>
    ''' <param name="iFirstOccuranceRestriction">If the activity from a recurring series is first, do we include it, exclude it, or only return those activities that don't start at a timeless time.</param>
    ''' <param name="ActivitySortFieldDescriptor">The sort field desciptor.</param>
    ''' <param name="ListSortDirection">The sort direction for the list.</param>
    ''' <returns>ActivityList object.</returns>
    Public Shared Function GetActivitiesforGroup(ByVal HostFramework As ActFramework, ByVal Group As Group, ByVal StartDate As Date, ByVal EndDate As Date, ByVal dsTypes As DataSet, ByVal dsPriorities As DataSet, ByVal dsUsers As DataSet, ByVal ShowCleared As Boolean, ByVal ShowPrivate As Boolean, ByVal ShowOnlyTimeless As Boolean, ByVal iFirstOccuranceRestriction As FirstInstanceRestriction, ByVal ActivitySortFieldDescriptor As ActivityFieldDescriptor, ByVal ListSortDirection As System.ComponentModel.ListSortDirection) As ActivityList

        Return GetActivitiesForACTEntity(HostFramework, Nothing, Nothing, Group, Nothing, StartDate, EndDate, dsTypes, dsPriorities, dsUsers, ShowCleared, ShowPrivate, ShowOnlyTimeless, iFirstOccuranceRestriction, ActivitySortFieldDescriptor, ListSortDirection)

    End Function

    ''' <summary>
    ''' Get the activities for a given Opportunity.
    ''' </summary>
    ''' <param name="HostFramework">The ACT framework.</param>
    ''' <param name="Opportunity">The opportunity object to search by.</param>
    ''' <param name="StartDate">The start date for the query</param>
    ''' <param name="EndDate">The end date for the query.</param>
    ''' <param name="dsTypes">The activity types dataset to filter by.</param>
    ''' <param name="dsPriorities">The priorities types dataset to filter by.</param>
    ''' <param name="dsUsers">The users types dataset to filter by.</param>
    ''' <param name="ShowCleared">Show Cleared Tasks.</param>
    ''' <param name="ShowPrivate">Show private activities.</param>
    ''' <param name="ShowOnlyTimeless">Show timeless only activities.</param>
    ''' <param name="iFirstOccuranceRestriction">If the activity from a recurring series is first, do we include it, exclude it, or only return those activities that don't start at a timeless time.</param>
    ''' <param name="ActivitySortFieldDescriptor">The sort field desciptor.</param>
    ''' <param name="ListSortDirection">The sort direction for the list.</param>
    ''' <returns>ActivityList object.</returns>
    Public Shared Function GetActivitiesforOpportunity(ByVal HostFramework As ActFramework, ByVal Opportunity As Opportunity, ByVal StartDate As Date, ByVal EndDate As Date, ByVal dsTypes As DataSet, ByVal dsPriorities As DataSet, ByVal dsUsers As DataSet, ByVal ShowCleared As Boolean, ByVal ShowPrivate As Boolean, ByVal ShowOnlyTimeless As Boolean, ByVal iFirstOccuranceRestriction As FirstInstanceRestriction, ByVal ActivitySortFieldDescriptor As ActivityFieldDescriptor, ByVal ListSortDirection As System.ComponentModel.ListSortDirection) As ActivityList

        Return GetActivitiesForACTEntity(HostFramework, Nothing, Nothing, Nothing, Opportunity, StartDate, EndDate, dsTypes, dsPriorities, dsUsers, ShowCleared, ShowPrivate, ShowOnlyTimeless, iFirstOccuranceRestriction, ActivitySortFieldDescriptor, ListSortDirection)

    End Function

    ''' <summary>
    ''' Get the activities for a given Todo list.
    ''' </summary>
    ''' <param name="HostFramework">The ACT framework.</param>
    ''' <param name="StartDate">The start date for the query</param>
    ''' <param name="EndDate">The end date for the query.</param>
    ''' <param name="TypeGuids">Activity type guids to filter by.</param>
    ''' <param name="PriorityGuids">Priorities to filter by.</param>
    ''' <param name="UserGuids">Users to filter by.</param>
    ''' <param name="ShowCleared">Show Cleared Tasks.</param>
    ''' <param name="ShowPrivate">Show private activities.</param>
    ''' <param name="ShowOnlyTimeless">Show timeless only activities.</param>
    ''' <param name="ActivitySortFieldDescriptor">The sort field desciptor.</param>
    ''' <param name="ListSortDirection">The sort direction for the list.</param>
    ''' <returns>ActivityList object.</returns>
    Public Shared Function GetActivitiesForTaskList(ByVal HostFramework As ActFramework, ByVal StartDate As Date, ByVal EndDate As Date, ByVal TypeGuids As Array, ByVal PriorityGuids As Array, ByVal UserGuids As Array, ByVal ShowCleared As Boolean, ByVal ShowPrivate As Boolean, ByVal ShowOnlyTimeless As Boolean, ByVal ActivitySortFieldDescriptor As ActivityFieldDescriptor, ByVal ListSortDirection As System.ComponentModel.ListSortDirection) As ActivityList

        Return GetActivities(HostFramework, StartDate, EndDate, TypeGuids, PriorityGuids, UserGuids, ShowCleared, ShowPrivate, ShowOnlyTimeless, FirstInstanceRestriction.NextUpcoming, ActivitySortFieldDescriptor, ListSortDirection)     ' For showing recurring activity in task list

    End Function

    ''' <summary>
    ''' Get the activities for the calendar control.
    ''' </summary>
    ''' <param name="HostFramework">The ACT framework.</param>
    ''' <param name="StartDate">The start date for the query</param>
    ''' <param name="EndDate">The end date for the query.</param>
    ''' <param name="TypeGuids">Activity type guids to filter by.</param>
    ''' <param name="PriorityGuids">Priorities to filter by.</param>
    ''' <param name="UserGuids">Users to filter by.</param>
    ''' <param name="ShowCleared">Show Cleared Tasks.</param>
    ''' <param name="ShowPrivate">Show private activities.</param>
    ''' <param name="ShowOnlyTimeless">Show timeless only activities.</param>
    ''' <returns>ActivityList object.</returns>
    Public Shared Function GetActivitiesForCalendar(ByVal HostFramework As ActFramework, ByVal StartDate As Date, ByVal EndDate As Date, ByVal TypeGuids As Array, ByVal PriorityGuids As Array, ByVal UserGuids As Array, ByVal ShowCleared As Boolean, ByVal ShowPrivate As Boolean, ByVal ShowOnlyTimeless As Boolean) As ActivityList

        ' The calendar always uses All with OccurDate ascending, so callers cannot change the
        ' restriction or the sort.
        Return GetActivities(HostFramework, StartDate, EndDate, TypeGuids, PriorityGuids, UserGuids, ShowCleared, ShowPrivate, ShowOnlyTimeless, FirstInstanceRestriction.All, New ActivityFieldDescriptor(ActivityField.OccurDate), System.ComponentModel.ListSortDirection.Ascending)

    End Function

    ''' <summary>
    ''' Get the activities as a DataTable.
    ''' </summary>
    ''' <param name="HostFramework">The ACT framework.</param>
    ''' <param name="StartDate">The start date for the query</param>
    ''' <param name="EndDate">The end date for the query.</param>
    ''' <param name="TypeGuids">Activity type guids to filter by.</param>
    ''' <param name="PriorityGuids">Priorities to filter by.</param>
    ''' <param name="UserGuids">Users to filter by.</param>
    ''' <param name="ShowCleared">Show Cleared Tasks.</param>
    ''' <param name="ShowPrivate">Show private activities.</param>
    ''' <param name="ShowOnlyTimeless">Show timeless only activities.</param>
    ''' <param name="iFirstOccuranceRestriction">If the activity from a recurring series is first, do we include it, exclude it, or only return those activities that don't start at a timeless time.</param>
    ''' <param name="ActivityFieldDescriptors">The Arraylist of activity field descriptors to include in the result.</param>
    ''' <returns>A DataTable of the activities.</returns>
    Public Shared Function GetActivitiesAsDataTable(ByVal HostFramework As ActFramework, ByVal StartDate As Date, ByVal EndDate As Date, ByVal TypeGuids As Array, ByVal PriorityGuids As Array, ByVal UserGuids As Array, ByVal ShowCleared As Boolean, ByVal ShowPrivate As Boolean, ByVal ShowOnlyTimeless As Boolean, ByVal iFirstOccuranceRestriction As FirstInstanceRestriction, ByVal ActivityFieldDescriptors As ArrayList, ByVal ActivitySortFieldDescriptor As ActivityFieldDescriptor, ByVal ListSortDirection As System.ComponentModel.ListSortDirection) As DataTable

        Dim cActivityList As ActivityList           ' The activity lists to put into the table.
        Dim cDataTable As DataTable                 ' The datatable to put the data intop.
        Dim cColumnHeader As String                 ' The column header.
        Dim Activity As Activity                    ' The activity object.
        Dim Row As DataRow                          ' The data row to add.
        Dim cFieldDescriptor As DBFieldDescriptor

        Try

            ' The table's columns come from this call, and every column name written below must
            ' exist in it.
            cDataTable = GetDataTableFromFieldDescriptors(HostFramework, "Activities") ' The new data table.

            ' Getting the activities data.
            cActivityList = Activities.GetActivities(HostFramework, StartDate, EndDate, TypeGuids, PriorityGuids, UserGuids, ShowCleared, ShowPrivate, ShowOnlyTimeless, iFirstOccuranceRestriction, ActivitySortFieldDescriptor, ListSortDirection)

            ' When the query returns Nothing, an empty table with all its columns is still
            ' returned.
            If Not cActivityList Is Nothing Then

                cColumnHeader = String.Empty

                ' Each activity yields exactly one row, so the row count equals the number of
                ' activities in the list.
                For Each Activity In cActivityList
                    Row = cDataTable.NewRow
                    ' These writes and the fixed columns after the loop sit outside the inner Try.
                    ' A missing column, or a Nothing Organizer, throws and fails the whole call.
                    Row("ACTIVITY ACTIVITYID") = Activity.ActivityId
                    Row("ACTIVITY Organizer") = Activity.Organizer.Name

                    ' Every item in ActivityFieldDescriptors must be a DBFieldDescriptor. Any
                    ' other type fails the cast here, outside the inner Try.
                    For Each cFieldDescriptor In ActivityFieldDescriptors

                        ' Comparing a String to Nothing with = is also True for an empty string,
                        ' so a blank display name falls back to the column name. Example:
                        ' ColumnName "IS_CLEARED" with no display name gives the header "ACTIVITY
                        ' IS_CLEARED", which matches no case below and is skipped.
                        If cFieldDescriptor.DisplayName = Nothing Then
                            cColumnHeader = "ACTIVITY " & cFieldDescriptor.ColumnName
                        Else
                            cColumnHeader = "ACTIVITY " & cFieldDescriptor.DisplayName
                        End If

                        ' A failure while reading or storing one field is swallowed, so the rest
                        ' of the row is still filled and only that column is left unset.
                        Try

                            Select Case cColumnHeader
                                Case "ACTIVITY Create Date"
                                    Row("ACTIVITY CREATE_DATE") = cFieldDescriptor.GetValue(Activity)
                                Case "ACTIVITY Cleared"
                                    ' The value is written only when the descriptor's field type
                                    ' is Boolean. Otherwise the column is left unset.
                                    If cFieldDescriptor.ACTFieldType = Database.FieldDataType.Boolean Then
                                        Row("ACTIVITY IS_CLEARED") = cFieldDescriptor.GetValue(Activity)
                                    End If
                                Case "ACTIVITY Edit Date"
                                    Row("ACTIVITY EDIT_DATE") = cFieldDescriptor.GetValue(Activity)

                                Case "ACTIVITY Occur End Time"
                                    Row("ACTIVITY END_DATE_TIME") = cFieldDescriptor.GetValue(Activity)
                                Case "ACTIVITY Date"
                                    Row("ACTIVITY START_DATE_TIME") = cFieldDescriptor.GetValue(Activity)
                                Case "ACTIVITY Private"
                                    Row("ACTIVITY IS_PRIVATE") = cFieldDescriptor.GetValue(Activity)
                                    '' ===============    Changes For Hide Regarding Field General    =================================================================================================================
                                Case "ACTIVITY Timeless"
                                Case "ACTIVITY Location"
                                Case "ACTIVITY Priority"
                                Case "ACTIVITY Regarding"
                                    '' ================      Changes Ends Here     ==============================================================================================================================
                                Case "ACTIVITY Scheduled For"
                                    ' The Scheduled For value goes into the ORGANIZER column, and
                                    ' the Scheduled By value goes into RECORD_CREATOR below.
                                    Row("ACTIVITY ORGANIZER") = cFieldDescriptor.GetValue(Activity)

                                Case "ACTIVITY Scheduled By"
                                    Row("ACTIVITY RECORD_CREATOR") = cFieldDescriptor.GetValue(Activity)
                                Case "ACTIVITY Type"
                                    Row("ACTIVITY ACTIVITY_TYPE") = cFieldDescriptor.GetValue(Activity)
                                Case "ACTIVITY Is Alarmed"
                                    ' As with Cleared, a non-Boolean descriptor leaves the alarm
                                    ' column unset.
                                    If cFieldDescriptor.ACTFieldType = Database.FieldDataType.Boolean Then
                                        Row("ACTIVITY ALARMED") = cFieldDescriptor.GetValue(Activity)
                                    End If
                                Case "Unknown"
                                    Row("ACTIVITY CLEARED_DATES") = cFieldDescriptor.GetValue(Activity)
                                Case "Unknown"
                                    Row("ACTIVITY DURATION") = cFieldDescriptor.GetValue(Activity)
                                Case "Unknown"
                                    Row("ACTIVITY LAST_EDITED_BY") = cFieldDescriptor.GetValue(Activity)
                                Case Else

                            End Select
                        Catch ex As Exception

                        End Try
                    Next

                    ' These unprefixed columns are filled from the activity's own properties for
                    ' every row, whichever descriptors were requested.
                    Row("START_DATE_TIME") = Activity.OccurTime
                    Row("PRIORITY") = Activity.PriorityName
                    Row("ACTIVITY_TYPE") = Activity.TypeName
                    Row("CREATE_DATE") = Activity.CreateDate
                    Row("EDIT_DATE") = Activity.EditDate
                    Row("END_DATE_TIME") = Activity.OccurEndTime
                    Row("IS_CLEARED") = Activity.IsCleared
                    Row("TIMELESS") = Activity.IsTimeless
                    ' LAST_EDITED_BY receives ScheduledFor and RECORD_CREATOR receives
                    ' ScheduledBy, so the column names do not match the properties one to one.
                    Row("LAST_EDITED_BY") = Activity.ScheduledFor
                    Row("ORGANIZER") = Activity.Organizer
                    Row("IS_PRIVATE") = Activity.IsPrivate
                    Row("RECORD_CREATOR") = Activity.ScheduledBy

                    cDataTable.Rows.Add(Row)

                Next

            End If

            ' AcceptChanges marks every added row as Unchanged, so a later GetChanges or data
            ' adapter Update sees no pending inserts.
            cDataTable.AcceptChanges()
            Return cDataTable

        Catch ex As Exception
            Throw ex
        End Try

    End Function

#End Region

End Class
