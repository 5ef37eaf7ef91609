' Turns user-chosen filters into Act framework activity queries and returns the resulting
' ActivityList. Filter choices for types, priorities and users come in one of two forms. The first
' is DataSets whose "Rules" table marks rows with isEnabled = "TRUE". The DataSet forms collect
' the enabled Key values into arrays and then build the same kinds of criteria that the array form
' builds. GetActivityList sends a date-range criterion plus those filters to GetTaskListItems,
' while GetActivitiesForACTEntity and its four thin wrappers pass the dates as separate arguments
' to the framework call for a contact, company, group or opportunity. Both GetActivityList
' overloads rethrow exceptions, whereas GetActivitiesForACTEntity logs them and returns Nothing.
Imports System
Imports System.Data
Imports Microsoft.VisualBasic

Imports Gallanex.Common.Utilities

Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.Users
Imports Act.Framework.Groups
Imports Act.Framework.Globalization
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Opportunities


Partial Public Class Activities

#Region "Activity List Retrieval"

    ''' <summary>
    ''' Given a starting and ending date, gets a list of activities
    ''' </summary>
    ''' <param name="HostFramework">ActFramework object for the running act user</param>
    ''' <param name="ActivityDateFieldDescriptor">ActivityField to use as a 
    ''' base for the Start and End Dates. If Nothing is passed into the param, it defaults to the Actvity Date</param>
    ''' <param name="StartDate">Start date to retrieve from. Time demention must zero out.
    ''' 11/1/2002 12:00am.</param>
    ''' <param name="EndDate">End date of the list. Time demention must go up to 11:59pm.
    ''' 12/1/2002 11:59pm.</param>
    ''' <param name="dsTypes">Dataset object holding a standard type table.</param>
    ''' <param name="dsPriorities">Dataset object holding a standard priority table</param>
    ''' <param name="dsUsers">Dataset object holding a standard user table</param>
    ''' <param name="bShowClearedTasks">Show Cleard tasks</param>
    ''' <returns>A prefilled ActivityList object.</returns>
    Public Shared Function GetActivityList(ByVal HostFramework As ActFramework, _
                                           ByVal ActivityDateFieldDescriptor As ActivityFieldDescriptor, _
                                           ByVal StartDate As DateTime, _
                                           ByVal EndDate As DateTime, _
                                           ByVal dsTypes As DataSet, _
                                           ByVal dsPriorities As DataSet, _
                                           ByVal dsUsers As DataSet, _
                                           ByVal bShowClearedTasks As Boolean, _
                                           ByVal bShowPrivate As Boolean, _
                                           ByVal bOnlyShowTimeless As Boolean, _
                                           ByVal bShowOutlookTasks As Boolean, _
                                           ByVal iFirstOccuranceRestriction As FirstInstanceRestriction, _
                                           ByVal ActivitySortFieldDescriptor As ActivityFieldDescriptor, _
                                           ByVal ListSortDirection As System.ComponentModel.ListSortDirection) As ActivityList
        ' Any exception from reading the DataSets or from the query below is rethrown to the
        ' caller. Nothing here logs it, and no Nothing result stands in for an error, unlike
        ' GetActivitiesForACTEntity.
        Try

            ' Each Rules table is read in two passes. The first counts the enabled rows so the
            ' array can be sized exactly, and the second fills it. Only rows whose isEnabled
            ' equals the text "TRUE" count. The table must not change between the passes, or the
            ' fill index could run past the array or leave slots at their default value.
            Dim iTypeCount As Integer
            For Each dr As DataRow In dsTypes.Tables("Rules").Rows
                If dr("isEnabled") = "TRUE" Then iTypeCount = iTypeCount + 1
            Next

            ' With N enabled rows the upper bound is N - 1, so 3 rows give indices 0 to 2. With
            ' none the bound is -1, which in Visual Basic yields a zero-length array rather than
            ' Nothing. That empty array is what later makes the Array overload return Nothing.
            Dim iTypeGuids(iTypeCount - 1) As System.Int32
            Dim i As Integer
            ' The second pass visits rows in table order, so the keys land in the array in the
            ' same order as their enabled rows. The counter i starts at 0 and ends equal to
            ' iTypeCount.
            For Each dr As DataRow In dsTypes.Tables("Rules").Rows
                If dr("isEnabled") = "TRUE" Then
                    ' Key is converted to Int32 on assignment. A Key that cannot be converted to
                    ' an integer throws, and the exception leaves through the Catch below.
                    iTypeGuids(i) = dr.Item("Key")
                    i = i + 1
                End If
            Next

            ' Priority keys follow the same count-then-fill pattern. They use their own counter
            ' i_, so the type index is not reused.
            Dim iPriorityCount As Integer
            For Each dr As DataRow In dsPriorities.Tables("Rules").Rows
                If dr("isEnabled") = "TRUE" Then iPriorityCount = iPriorityCount + 1
            Next

            ' Sized to the enabled priority count, and zero-length when no priority row is
            ' enabled.
            Dim iPriorityGuids(iPriorityCount - 1) As System.Int32
            Dim i_ As Integer
            For Each dr As DataRow In dsPriorities.Tables("Rules").Rows
                If dr("isEnabled") = "TRUE" Then
                    iPriorityGuids(i_) = dr.Item("Key")
                    i_ = i_ + 1
                End If
            Next

            ' Users are collected the same way, but their keys become Guid values, because the
            ' owner filter compares against OwnerId.
            Dim iUserCount As Integer
            For Each dr As DataRow In dsUsers.Tables("Rules").Rows
                If dr("isEnabled") = "TRUE" Then iUserCount = iUserCount + 1
            Next

            Dim gUserGuids(iUserCount - 1) As System.Guid
            Dim i__ As Integer
            For Each dr As DataRow In dsUsers.Tables("Rules").Rows
                If dr("isEnabled") = "TRUE" Then
                    ' Key is read as text and parsed as a Guid. Text that is not in a Guid format
                    ' throws FormatException, which leaves through the Catch below.
                    gUserGuids(i__) = New Guid(dr.Item("Key").ToString)
                    i__ = i__ + 1
                End If
            Next


            ' The typed Int32 and Guid arrays are passed where the parameters are declared as
            ' Array, so this call binds to the Array overload below, which builds the criteria and
            ' runs the query. All other arguments pass through unchanged.
            Return Activities.GetActivityList(HostFramework, _
                                             ActivityDateFieldDescriptor, _
                                             StartDate, _
                                             EndDate, _
                                             iTypeGuids, _
                                             iPriorityGuids, _
                                             gUserGuids, _
                                             bShowClearedTasks, _
                                             bShowPrivate, _
                                             bOnlyShowTimeless, _
                                             bShowOutlookTasks, _
                                             iFirstOccuranceRestriction, _
                                             ActivitySortFieldDescriptor, _
                                             ListSortDirection)

        Catch ex As Exception

            ' Rethrows so that the caller sees the failure.
            Throw ex

        End Try

    End Function


    ''' <summary>
    ''' Array-based form used by the DataSet overload and usable directly. For each of type,
    ''' priority and user, a Nothing array means no filter for that dimension. A non-empty array
    ''' becomes an IN criterion on Category, LabelId or OwnerId respectively. A zero-length array
    ''' makes the whole function return Nothing.
    ''' </summary>
    Public Shared Function GetActivityList(ByVal HostFramework As ActFramework, _
                                           ByVal ActivityDateFieldDescriptor As ActivityFieldDescriptor, _
                                           ByVal StartDate As DateTime, _
                                           ByVal EndDate As DateTime, _
                                           ByVal TypeGuids As Array, _
                                           ByVal PriorityGuids As Array, _
                                           ByVal UserGuids As Array, _
                                           ByVal bShowClearedTasks As Boolean, _
                                           ByVal bShowPrivate As Boolean, _
                                           ByVal bOnlyShowTimeless As Boolean, _
                                           ByVal bShowOutlookTasks As Boolean, _
                                           ByVal iFirstOccuranceRestriction As FirstInstanceRestriction, _
                                           ByVal ActivitySortFieldDescriptor As ActivityFieldDescriptor, _
                                           ByVal ListSortDirection As System.ComponentModel.ListSortDirection) As ActivityList

        Try

            ' When no sort field is given, ListSortDirection is ignored and the list is sorted by
            ' ActivityDate ascending.
            Dim ActivitySortCriteria As ActivitySortCriteria = Nothing
            If ActivitySortFieldDescriptor Is Nothing = False Then
                ActivitySortCriteria = New ActivitySortCriteria(ActivitySortFieldDescriptor, ListSortDirection)
            Else
                ActivitySortCriteria = New ActivitySortCriteria(New ActivityFieldDescriptor(ActivityField.ActivityDate), System.ComponentModel.ListSortDirection.Ascending)
            End If

            Dim Criterias As New ArrayList

            ' This is the date field that the StartDate to EndDate range is applied to. Nothing
            ' falls back to ActivityDate, and a caller can filter on another date field by passing
            ' that field's descriptor instead.
            Dim ActivityDateGeneralFieldDescriptorval As ActivityFieldDescriptor = Nothing
            If ActivityDateFieldDescriptor Is Nothing = False Then
                ActivityDateGeneralFieldDescriptorval = ActivityDateFieldDescriptor
            Else
                ActivityDateGeneralFieldDescriptorval = New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.ActivityDate)
            End If

            Dim TypeDescript As New ActivityFieldDescriptor(ActivityField.Category)
            Dim PriorityDescript As New ActivityFieldDescriptor(ActivityField.LabelId)
            Dim UserDescript As New ActivityFieldDescriptor(ActivityField.OwnerId)
            ' These four descriptors name the fields that the comparison criteria below test,
            ' against 0 or against "1".
            Dim PrivateDescript As New ActivityFieldDescriptor(ActivityField.Private)
            Dim TimelessDescript As New ActivityFieldDescriptor(ActivityField.Timeless)
            Dim ClearedDescript As New ActivityFieldDescriptor(ActivityField.Cleared)
            Dim OutlookDescript As New ActivityFieldDescriptor(ActivityField.IsTaskActivity)

            ' The date criterion is added first and on every call. So every query is bounded by
            ' StartDate and EndDate on the chosen date field, and the criteria list is never empty
            ' when it is copied to the array.
            Dim DateCriteria As New ActivityDateFilterCriteria(ActivityDateGeneralFieldDescriptorval, StartDate, EndDate)
            Criterias.Add(DateCriteria)

            ' A non-empty array adds the Category filter here. An empty array adds nothing here
            ' and is turned into a Nothing result further down. Example: TypeGuids {3, 7} keeps
            ' only activities whose Category is 3 or 7.
            If TypeGuids Is Nothing = False Then
                If TypeGuids.Length > 0 Then
                    Dim TypeCriteria As New Act.Framework.Activities.ActivityInFilterCriteria(New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.Category), TypeGuids)
                    Criterias.Add(TypeCriteria)
                End If
            End If

            ' Same rule for priorities, matched against LabelId. Example: {2} keeps only
            ' activities whose LabelId is 2.
            If PriorityGuids Is Nothing = False Then
                If PriorityGuids.Length > 0 Then
                    Dim PriorityCriteria As New Act.Framework.Activities.ActivityInFilterCriteria(New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.LabelId), PriorityGuids)
                    Criterias.Add(PriorityCriteria)
                End If
            End If

            ' Same rule for users. The Guid values are matched against OwnerId, so only activities
            ' owned by one of the listed users remain.
            If UserGuids Is Nothing = False Then
                If UserGuids.Length > 0 Then
                    Dim UserCriteria As New Act.Framework.Activities.ActivityInFilterCriteria(New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.OwnerId), UserGuids)
                    Criterias.Add(UserCriteria)
                End If
            End If

            ' With bShowPrivate True, no Private criterion is added. With False, only Private = 0
            ' is kept, as GetActivitiesForACTEntity does when ShowPrivate is False.
            If bShowPrivate = False Then
                Dim PrivateCriteria As New Act.Framework.Activities.ActivityComparisonFilterCriteria(PrivateDescript, Act.Framework.ComparisonFilterCriteria.Operation.Equal, 0)
                Criterias.Add(PrivateCriteria)
            End If

            ' Keeps only activities whose Timeless field is greater than or equal to the string
            ' operand "1". When the flag is False, timed and timeless activities both pass.
            ' GetActivitiesForACTEntity tests Timeless with Equal and the integer 1 instead.
            If bOnlyShowTimeless = True Then
                Dim TimelessCriteria As New Act.Framework.Activities.ActivityComparisonFilterCriteria(TimelessDescript, Act.Framework.ComparisonFilterCriteria.Operation.GreaterThanOrEqual, "1")
                Criterias.Add(TimelessCriteria)
            End If

            ' With bShowClearedTasks False, only items with Cleared = 0 remain. True adds no
            ' criterion, so cleared and uncleared items both come back.
            If bShowClearedTasks = False Then
                Dim ShowClearedCriteria As New Act.Framework.Activities.ActivityComparisonFilterCriteria(ClearedDescript, Act.Framework.ComparisonFilterCriteria.Operation.Equal, 0)
                Criterias.Add(ShowClearedCriteria)
            End If

            ' Unless Outlook tasks are requested, items whose IsTaskActivity is not 0 are
            ' excluded here.
            If bShowOutlookTasks = False Then
                Dim OutlookCriteria As New Act.Framework.Activities.ActivityComparisonFilterCriteria(OutlookDescript, Act.Framework.ComparisonFilterCriteria.Operation.Equal, 0)
                Criterias.Add(OutlookCriteria)
            End If

            ' The filter API takes a typed IActivityFilterCriteria array, so the ArrayList is
            ' copied into one sized to its count. Here the count is at least 1, because the date
            ' criterion is always added.
            Dim aCriteria(Criterias.Count - 1) As IActivityFilterCriteria
            ' CopyTo keeps the order in which the criteria were added, starting with the date
            ' criterion. An element that is not an IActivityFilterCriteria would make it throw
            ' InvalidCastException.
            Criterias.CopyTo(aCriteria)

            ' An empty type, priority or user array returns Nothing instead of a list, while a
            ' Nothing array just drops its filter. When the DataSet overload finds no enabled rows
            ' it passes empty arrays, and this check is where that case ends.
            If (TypeGuids IsNot Nothing AndAlso TypeGuids.Length = 0) Or (PriorityGuids IsNot Nothing AndAlso PriorityGuids.Length = 0) Or (UserGuids IsNot Nothing AndAlso UserGuids.Length = 0) Then
                Return Nothing
            End If

            ' StartDate and EndDate are round-tripped through a current-culture string.
            ' DateTime.ToString() with no format keeps whole seconds only, so 23:59:59.999 arrives
            ' as 23:59:59. The first-instance restriction is the one the caller passed.
            Return HostFramework.Activities.GetTaskListItems(ActivitySortCriteria, CType(aCriteria, Act.Framework.Activities.IActivityFilterCriteria()), CDate(StartDate.ToString), CDate(EndDate.ToString), iFirstOccuranceRestriction, False)


        Catch ex As Exception

            ' Same rethrow as in the DataSet overload, so callers must handle failures themselves.
            Throw ex

        End Try

    End Function


#End Region

#Region "RETRIEVERS BY ENTITY"

#Region "Activity List Retrieval by type"

    ''' <summary>
    ''' Gets a list of all activities for a contact
    ''' </summary>
    ''' <param name="HostFramework">Act framework object of the running user.</param>
    ''' <param name="Contact">Contact to get activities for</param>
    ''' <param name="StartDate">Start date of the range</param>
    ''' <param name="EndDate">End date of t he range</param>
    ''' <param name="dsTypes">DataSet of activity types</param>
    ''' <param name="dsPriorities">DataSet of activity priorities</param>
    ''' <param name="dsUsers">DataSet of activity users</param>
    ''' <param name="ShowCleared">Infdicates if cleared items should be shown</param>
    ''' <returns>Act.Framework.Activities.ActivityList object populated to requested 
    ''' criteria for the Contact.</returns>
    Public Shared Function GetActivitiesForContact(ByVal HostFramework As Act.Framework.ActFramework, _
                                                  ByVal Contact As Contact, _
                                                  ByVal StartDate As DateTime, _
                                                  ByVal EndDate As DateTime, _
                                                  ByVal dsTypes As DataSet, _
                                                  ByVal dsPriorities As DataSet, _
                                                  ByVal dsUsers As DataSet, _
                                                  ByVal ShowCleared As Boolean, _
                                                  ByVal ShowPrivate As Boolean, _
                                                  ByVal ShowOnlyTimeless As Boolean, _
                                                  ByVal iFirstOccuranceRestriction As FirstInstanceRestriction, _
                                                  ByVal ActivitySortFieldDescriptor As ActivityFieldDescriptor, _
                                                  ByVal ListSortDirection As System.ComponentModel.ListSortDirection) As Act.Framework.Activities.ActivityList

        ' Only Contact is set, so the dispatch in GetActivitiesForACTEntity takes its contact
        ' branch. Errors there come back as Nothing, not as an exception.
        Return GetActivitiesForACTEntity(HostFramework, _
                                                 Contact, _
                                                 Nothing, _
                                                 Nothing, _
                                                 Nothing, _
                                                 StartDate, _
                                                 EndDate, _
                                                 dsTypes, _
                                                 dsPriorities, _
                                                 dsUsers, _
                                                 ShowCleared, _
                                                 ShowPrivate, _
                                                 ShowOnlyTimeless, _
                                                 iFirstOccuranceRestriction, _
                                                 ActivitySortFieldDescriptor, _
                                                 ListSortDirection)

    End Function

    ''' <summary>
    ''' Gets a list of all activities for a company, including contacts.
    ''' </summary>
    ''' <param name="Company">Company to get activities for</param>
    ''' <param name="StartDate">Start date of the range</param>
    ''' <param name="EndDate">End date of t he range</param>
    ''' <param name="dsTypes">DataSet of activity types</param>
    ''' <param name="dsPriorities">DataSet of activity priorities</param>
    ''' <param name="dsUsers">DataSet of activity users</param>
    ''' <param name="ShowCleared">Infdicates if cleared items should be shown</param>
    ''' <returns>Act.Framework.Activities.ActivityList object populated to requested 
    ''' criteria for the Conpany.</returns>
    Public Shared Function GetActivitiesforCompany(ByVal HostFramework As Act.Framework.ActFramework, _
                                                  ByVal Company As Act.Framework.Companies.Company, _
                                                  ByVal StartDate As DateTime, _
                                                  ByVal EndDate As DateTime, _
                                                  ByVal dsTypes As DataSet, _
                                                  ByVal dsPriorities As DataSet, _
                                                  ByVal dsUsers As DataSet, _
                                                  ByVal ShowCleared As Boolean, _
                                                  ByVal ShowPrivate As Boolean, _
                                                  ByVal ShowOnlyTimeless As Boolean, _
                                                  ByVal iFirstOccuranceRestriction As FirstInstanceRestriction, _
                                                  ByVal ActivitySortFieldDescriptor As ActivityFieldDescriptor, _
                                                  ByVal ListSortDirection As System.ComponentModel.ListSortDirection) As Act.Framework.Activities.ActivityList

        ' Only Company is set, so the company branch runs. It queries the activities of the
        ' company's contacts through GetActivitiesForCompanyContacts.
        Return GetActivitiesForACTEntity(HostFramework, _
                                                 Nothing, _
                                                 Company, _
                                                 Nothing, _
                                                 Nothing, _
                                                 StartDate, _
                                                 EndDate, _
                                                 dsTypes, _
                                                 dsPriorities, _
                                                 dsUsers, _
                                                 ShowCleared, _
                                                 ShowPrivate, _
                                                 ShowOnlyTimeless, _
                                                 iFirstOccuranceRestriction, _
                                                 ActivitySortFieldDescriptor, _
                                                 ListSortDirection)

    End Function

    ''' <summary>
    ''' Gets a list of all activities for the contacts of the given group.
    ''' </summary>
    ''' <param name="Group">Group to get activities for</param>
    ''' <param name="StartDate">Start date of the range</param>
    ''' <param name="EndDate">End date of t he range</param>
    ''' <param name="dsTypes">DataSet of activity types</param>
    ''' <param name="dsPriorities">DataSet of activity priorities</param>
    ''' <param name="dsUsers">DataSet of activity users</param>
    ''' <param name="ShowCleared">Infdicates if cleared items should be shown</param>
    ''' <returns>Act.Framework.Activities.ActivityList object populated to requested 
    ''' criteria for the Group.</returns>
    Public Shared Function GetActivitiesforGroup(ByVal HostFramework As Act.Framework.ActFramework, _
                                                  ByVal Group As Act.Framework.Groups.Group, _
                                                  ByVal StartDate As DateTime, _
                                                  ByVal EndDate As DateTime, _
                                                  ByVal dsTypes As DataSet, _
                                                  ByVal dsPriorities As DataSet, _
                                                  ByVal dsUsers As DataSet, _
                                                  ByVal ShowCleared As Boolean, _
                                                  ByVal ShowPrivate As Boolean, _
                                                  ByVal ShowOnlyTimeless As Boolean, _
                                                  ByVal iFirstOccuranceRestriction As FirstInstanceRestriction, _
                                                  ByVal ActivitySortFieldDescriptor As ActivityFieldDescriptor, _
                                                  ByVal ListSortDirection As System.ComponentModel.ListSortDirection) As Act.Framework.Activities.ActivityList

        ' Only Group is set, so the group branch calls GetActivitiesForAllGroupContacts with these
        ' filters.
        Return GetActivitiesForACTEntity(HostFramework, _
                                                 Nothing, _
                                                 Nothing, _
                                                 Group, _
                                                 Nothing, _
                                                 StartDate, _
                                                 EndDate, _
                                                 dsTypes, _
                                                 dsPriorities, _
                                                 dsUsers, _
                                                 ShowCleared, _
                                                 ShowPrivate, _
                                                 ShowOnlyTimeless, _
                                                 iFirstOccuranceRestriction, _
                                                 ActivitySortFieldDescriptor, _
                                                 ListSortDirection)

    End Function

    ''' <summary>
    ''' Gets a list of all activities for an opportunity
    ''' </summary>
    ''' <param name="Opportunity">Opportunity to get activities for</param>
    ''' <param name="StartDate">Start date of the range</param>
    ''' <param name="EndDate">End date of t he range</param>
    ''' <param name="dsTypes">DataSet of activity types</param>
    ''' <param name="dsPriorities">DataSet of activity priorities</param>
    ''' <param name="dsUsers">DataSet of activity users</param>
    ''' <param name="ShowCleared">Infdicates if cleared items should be shown</param>
    ''' <returns>Act.Framework.Activities.ActivityList object populated to requested 
    ''' criteria for the Opportunity.</returns>
    Public Shared Function GetActivitiesforOpportunity(ByVal HostFramework As Act.Framework.ActFramework, _
                                                     ByVal Opportunity As Act.Framework.Opportunities.Opportunity, _
                                                     ByVal StartDate As DateTime, _
                                                     ByVal EndDate As DateTime, _
                                                     ByVal dsTypes As DataSet, _
                                                     ByVal dsPriorities As DataSet, _
                                                     ByVal dsUsers As DataSet, _
                                                     ByVal ShowCleared As Boolean, _
                                                     ByVal ShowPrivate As Boolean, _
                                                     ByVal ShowOnlyTimeless As Boolean, _
                                                     ByVal iFirstOccuranceRestriction As FirstInstanceRestriction, _
                                                     ByVal ActivitySortFieldDescriptor As ActivityFieldDescriptor, _
                                                     ByVal ListSortDirection As System.ComponentModel.ListSortDirection) As Act.Framework.Activities.ActivityList

        ' Only Opportunity is set, so the fourth branch is used, which calls
        ' GetActivitiesForOpportunities.
        Return GetActivitiesForACTEntity(HostFramework, _
                                                 Nothing, _
                                                 Nothing, _
                                                 Nothing, _
                                                 Opportunity, _
                                                 StartDate, _
                                                 EndDate, _
                                                 dsTypes, _
                                                 dsPriorities, _
                                                 dsUsers, _
                                                 ShowCleared, _
                                                 ShowPrivate, _
                                                 ShowOnlyTimeless, _
                                                 iFirstOccuranceRestriction, _
                                                 ActivitySortFieldDescriptor, _
                                                 ListSortDirection)

    End Function

    ''' <summary>
    ''' Gets a list of activities for the Group, company, opportunity or contact selected.
    ''' </summary>
    ''' <param name="HostFramework">Act framework object of the running user.</param>
    ''' <param name="Contact">Contact to get activities for</param>
    ''' <param name="Company">Company to get activities for</param>
    ''' <param name="Group">Group to get activities for</param>
    ''' <param name="Opportunity">Opportunity to get activities for</param>
    ''' <param name="StartDate">Start date of the range</param>
    ''' <param name="EndDate">End date of t he range</param>
    ''' <param name="dsTypes">DataSet of activity types</param>
    ''' <param name="dsPriorities">DataSet of activity priorities</param>
    ''' <param name="dsUsers">DataSet of activity users</param>
    ''' <param name="ShowCleared">Infdicates if cleared items should be shown</param>
    ''' <returns>Act.Framework.Activities.ActivityList object populated to requested 
    ''' criteria for the Group or specified entity.</returns>
    Public Shared Function GetActivitiesForACTEntity(ByVal HostFramework As Act.Framework.ActFramework, _
                                                  ByVal Contact As Contact, _
                                                  ByVal Company As Act.Framework.Companies.Company, _
                                                  ByVal Group As Act.Framework.Groups.Group, _
                                                  ByVal Opportunity As Act.Framework.Opportunities.Opportunity, _
                                                  ByVal StartDate As DateTime, _
                                                  ByVal EndDate As DateTime, _
                                                  ByVal dsTypes As DataSet, _
                                                  ByVal dsPriorities As DataSet, _
                                                  ByVal dsUsers As DataSet, _
                                                  ByVal ShowCleared As Boolean, _
                                                  ByVal ShowPrivate As Boolean, _
                                                  ByVal ShowOnlyTimeless As Boolean, _
                                                  ByVal iFirstOccuranceRestriction As FirstInstanceRestriction, _
                                                  ByVal ActivitySortFieldDescriptor As ActivityFieldDescriptor, _
                                                  ByVal ListSortDirection As System.ComponentModel.ListSortDirection) As Act.Framework.Activities.ActivityList

        ' This block catches every failure below, including the two argument checks and bad Key
        ' values. Each one is logged and turned into a Nothing result, so callers never receive
        ' these exceptions.
        Try

            ' Comparing a DateTime with Nothing tests for its default value, midnight of 1 January
            ' of year 1. An unset date is therefore rejected, while any other date, however early,
            ' passes. Or evaluates both sides, which is harmless for these two comparisons.
            If StartDate = Nothing Or EndDate = Nothing Then
                Throw New System.Exception("Start Date and/or End Date cannot be empty")
            End If

            ' Equal start and end dates are allowed; only a start strictly after the end is
            ' rejected. The exception goes to the Catch below.
            If StartDate > EndDate Then
                Throw New System.Exception("End date cannot be before start date")
            End If

            Dim TypeDescript As New ActivityFieldDescriptor(ActivityField.Category)

            Dim Criterias As New ArrayList
            Dim ActivityStatus As Boolean = True

            ' This is the same count-then-fill collection as in the DataSet GetActivityList, with
            ' one difference. Here a dimension with no enabled rows yields an empty array that
            ' simply drops its filter, instead of the whole result becoming Nothing. Example: if
            ' every user row is disabled, activities of all owners are returned.
            Dim iTypeCount As Integer
            For Each dr As DataRow In dsTypes.Tables("Rules").Rows
                If dr("isEnabled") = "TRUE" Then iTypeCount = iTypeCount + 1
            Next

            ' Zero enabled rows give a bound of -1 and a zero-length array, which the Length check
            ' below treats as "no type filter".
            Dim iTypeGuids(iTypeCount - 1) As System.Int32
            Dim i As Integer
            For Each dr As DataRow In dsTypes.Tables("Rules").Rows
                If dr("isEnabled") = "TRUE" Then
                    iTypeGuids(i) = dr.Item("Key")
                    i = i + 1
                End If
            Next

            ' Priorities are counted and filled the same way, into Int32 keys matched later
            ' against LabelId.
            Dim iPriorityCount As Integer
            For Each dr As DataRow In dsPriorities.Tables("Rules").Rows
                If dr("isEnabled") = "TRUE" Then iPriorityCount = iPriorityCount + 1
            Next

            Dim iPriorityGuids(iPriorityCount - 1) As System.Int32
            Dim i_ As Integer
            For Each dr As DataRow In dsPriorities.Tables("Rules").Rows
                If dr("isEnabled") = "TRUE" Then
                    iPriorityGuids(i_) = dr.Item("Key")
                    i_ = i_ + 1
                End If
            Next

            ' Users are counted here and then filled as Guid values for the OwnerId filter.
            Dim iUserCount As Integer
            For Each dr As DataRow In dsUsers.Tables("Rules").Rows
                If dr("isEnabled") = "TRUE" Then iUserCount = iUserCount + 1
            Next

            Dim gUserGuids(iUserCount - 1) As System.Guid
            Dim i__ As Integer
            For Each dr As DataRow In dsUsers.Tables("Rules").Rows
                If dr("isEnabled") = "TRUE" Then
                    ' Each enabled Key must be text in a Guid format. Otherwise New Guid throws,
                    ' and the method logs the error and returns Nothing.
                    gUserGuids(i__) = New Guid(dr.Item("Key").ToString)
                    i__ = i__ + 1
                End If
            Next

            ' Each array was created by Dim with explicit bounds, so the Length test is what
            ' decides whether the filter is added. A non-empty array adds a Category IN criterion.
            If iTypeGuids Is Nothing = False Then
                If iTypeGuids.Length > 0 Then
                    Dim TypeCriteria As New Act.Framework.Activities.ActivityInFilterCriteria(New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.Category), iTypeGuids)
                    Criterias.Add(TypeCriteria)
                End If
            End If

            ' A non-empty priority array adds a LabelId IN criterion.
            If iPriorityGuids Is Nothing = False Then
                If iPriorityGuids.Length > 0 Then
                    Dim PriorityCriteria As New Act.Framework.Activities.ActivityInFilterCriteria(New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.LabelId), iPriorityGuids)
                    Criterias.Add(PriorityCriteria)
                End If
            End If

            ' A non-empty user array adds an OwnerId IN criterion.
            If gUserGuids Is Nothing = False Then
                If gUserGuids.Length > 0 Then
                    Dim UserCriteria As New Act.Framework.Activities.ActivityInFilterCriteria(New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.OwnerId), gUserGuids)
                    Criterias.Add(UserCriteria)
                End If
            End If

            ' Only activities with Cleared = 0 are kept, unless ShowCleared requested cleared ones
            ' too.
            If ShowCleared = False Then
                Dim ShowClearedCriteria As New Act.Framework.Activities.ActivityComparisonFilterCriteria(New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.Cleared), Act.Framework.ComparisonFilterCriteria.Operation.Equal, 0)
                Criterias.Add(ShowClearedCriteria)
            End If

            ' ShowPrivate True adds nothing, so private and public activities both pass. False
            ' keeps only Private = 0.
            If ShowPrivate = True Then

            Else
                Dim NotPrivateCriteria As New Act.Framework.Activities.ActivityComparisonFilterCriteria(New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.Private), Act.Framework.ComparisonFilterCriteria.Operation.Equal, 0)
                Criterias.Add(NotPrivateCriteria)
            End If

            ' Timeless is matched here with Equal and the integer 1, so only activities whose
            ' Timeless value is exactly 1 remain.
            If ShowOnlyTimeless = True Then
                Dim TimelessCriteria As New Act.Framework.Activities.ActivityComparisonFilterCriteria(New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.Timeless), Act.Framework.ComparisonFilterCriteria.Operation.Equal, 1)
                Criterias.Add(TimelessCriteria)
            End If

            ' The date range is not one of these criteria; it goes to the framework call as
            ' separate arguments, so the list can be empty. Example: all three arrays empty,
            ' ShowCleared and ShowPrivate True, and ShowOnlyTimeless False give a count of 0. The
            ' bound is then -1, and a zero-length criteria array is passed on.
            Dim aCriteria(Criterias.Count - 1) As IActivityFilterCriteria
            Criterias.CopyTo(aCriteria)

            ' The sort defaults to ActivityDate ascending when no sort descriptor is given, the
            ' same default as GetActivityList.
            Dim CurrentSortCriteria As ActivitySortCriteria = Nothing
            If ActivitySortFieldDescriptor Is Nothing = False Then
                CurrentSortCriteria = New ActivitySortCriteria(ActivitySortFieldDescriptor, ListSortDirection)
            Else
                CurrentSortCriteria = New ActivitySortCriteria(New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.ActivityDate), System.ComponentModel.ListSortDirection.Ascending)
            End If

            Dim ListToFill As Act.Framework.Activities.ActivityList

            ' The entities are tried in the order Contact, Company, Group, Opportunity, and the
            ' first one that is not Nothing decides the query. Any others passed along with it are
            ' ignored. With all four Nothing, no branch runs and the function ends at the final
            ' Return Nothing.
            If Contact Is Nothing = False Then
                ' The dates are passed as given, without the string round trip that
                ' GetActivityList applies, so fractional seconds are kept.
                ListToFill = HostFramework.Activities.GetActivitiesForContact(CurrentSortCriteria, _
                                                                        aCriteria, _
                                                                        Contact, _
                                                                        StartDate, _
                                                                        EndDate, _
                                                                        iFirstOccuranceRestriction)

                Return ListToFill

            ElseIf Company Is Nothing = False Then
                ' Queries the activities of the company's contacts with the same criteria, dates
                ' and first-instance restriction.
                ListToFill = HostFramework.Activities.GetActivitiesForCompanyContacts(CurrentSortCriteria, _
                                                                        aCriteria, _
                                                                        Company, _
                                                                        StartDate, _
                                                                        EndDate, _
                                                                        iFirstOccuranceRestriction, _
                                                                        False)

                Return ListToFill

            ElseIf Group Is Nothing = False Then
                ' Queries the activities of all contacts in the group with the same criteria,
                ' dates and restriction.
                ListToFill = HostFramework.Activities.GetActivitiesForAllGroupContacts(CurrentSortCriteria, _
                                                                        aCriteria, _
                                                                        Group, _
                                                                        StartDate, _
                                                                        EndDate, _
                                                                        iFirstOccuranceRestriction, _
                                                                        False)

                Return ListToFill

            ElseIf Opportunity Is Nothing = False Then
                ' Queries the activities linked to the opportunity with the same criteria, dates
                ' and restriction.
                ListToFill = HostFramework.Activities.GetActivitiesForOpportunities(CurrentSortCriteria, _
                                                                        aCriteria, _
                                                                        Opportunity, _
                                                                        StartDate, _
                                                                        EndDate, _
                                                                        iFirstOccuranceRestriction, _
                                                                        False)

                Return ListToFill

            End If

        Catch ex As Exception

            ' The method name is passed as context for the log entry. After logging, control falls
            ' through to the Return Nothing below.
            LogError.Write(ex, "Activities:GetActivitiesForACTEntity")

        End Try

        ' Reached after a logged error, or when no entity was supplied. Callers must therefore
        ' test the result for Nothing.
        Return Nothing

    End Function


#End Region

#End Region

#Region "GetActivitesForTaskList"

    ''' <summary>
    ''' Task-list form. It fixes the first-instance restriction to AllCompaniesAndContacts and
    ''' passes Nothing for the group argument of GetActivities. Sort field, direction and all filter
    ''' arguments come from the caller unchanged.
    ''' </summary>
    Public Shared Function GetActivitiesForTaskList(ByVal HostFramework As ActFramework, _
                                              ByVal StartDate As Date, _
                                              ByVal EndDate As Date, _
                                              ByVal TypeGuids As Array, _
                                              ByVal PriorityGuids As Array, _
                                              ByVal UserGuids As Array, _
                                              ByVal ShowCleared As Boolean, _
                                              ByVal ShowPrivate As Boolean, _
                                              ByVal ShowOnlyTimeless As Boolean, _
                                              ByVal ActivitySortFieldDescriptor As ActivityFieldDescriptor, _
                                              ByVal ListSortDirection As System.ComponentModel.ListSortDirection) As ActivityList

        Return Activities.GetActivities(HostFramework, _
                                         StartDate, _
                                         EndDate, _
                                         TypeGuids, _
                                         PriorityGuids, _
                                         UserGuids, _
                                         ShowCleared, _
                                         ShowPrivate, _
                                         ShowOnlyTimeless, _
                                         Act.Framework.Activities.FirstInstanceRestriction.AllCompaniesAndContacts, _
                                         ActivitySortFieldDescriptor, _
                                         ListSortDirection, _
                                         Nothing)

    End Function

#End Region

#Region "GetActivitiesForCalendar"

    ''' <summary>
    ''' Calendar form for a group. It fixes the restriction to None and the sort to ActivityDate
    ''' ascending, so callers cannot reorder the list. It passes currentGroup through to
    ''' GetActivities along with the unchanged filters.
    ''' </summary>
    Public Shared Function GetActivitiesForCalendar(ByVal HostFramework As ActFramework, _
                                             ByVal StartDate As Date, _
                                             ByVal EndDate As Date, _
                                             ByVal TypeGuids As Array, _
                                             ByVal PriorityGuids As Array, _
                                             ByVal UserGuids As Array, _
                                             ByVal ShowCleared As Boolean, _
                                             ByVal ShowPrivate As Boolean, _
                                             ByVal ShowOnlyTimeless As Boolean, _
                                             ByVal currentGroup As Act.Framework.Groups.Group) As ActivityList

        Return Activities.GetActivities(HostFramework, _
                                        StartDate, _
                                        EndDate, _
                                        TypeGuids, _
                                        PriorityGuids, _
                                        UserGuids, _
                                        ShowCleared, _
                                        ShowPrivate, _
                                        ShowOnlyTimeless, _
                                        Act.Framework.Activities.FirstInstanceRestriction.None, _
                                        New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.ActivityDate), _
                                        System.ComponentModel.ListSortDirection.Ascending, _
                                        currentGroup)


    End Function

    ''' <summary>
    ''' Same as the group calendar form, with the same fixed restriction and sort, but it passes
    ''' Nothing for the group argument.
    ''' </summary>
    Public Shared Function GetActivitiesForCalendar(ByVal HostFramework As ActFramework, _
                                       ByVal StartDate As Date, _
                                       ByVal EndDate As Date, _
                                       ByVal TypeGuids As Array, _
                                       ByVal PriorityGuids As Array, _
                                       ByVal UserGuids As Array, _
                                       ByVal ShowCleared As Boolean, _
                                       ByVal ShowPrivate As Boolean, _
                                       ByVal ShowOnlyTimeless As Boolean) As ActivityList

        Return Activities.GetActivities(HostFramework, _
                                        StartDate, _
                                        EndDate, _
                                        TypeGuids, _
                                        PriorityGuids, _
                                        UserGuids, _
                                        ShowCleared, _
                                        ShowPrivate, _
                                        ShowOnlyTimeless, _
                                        Act.Framework.Activities.FirstInstanceRestriction.None, _
                                        New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.ActivityDate), _
                                        System.ComponentModel.ListSortDirection.Ascending, _
                                        Nothing)

    End Function


#End Region

End Class
