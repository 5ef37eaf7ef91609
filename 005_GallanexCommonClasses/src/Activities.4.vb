' Builds filtered, sorted activity queries against the Act framework and returns the resulting
' ActivityList. GetActivityList takes ready-made Guid arrays, always adds date and State criteria,
' and runs a task-list query. The four entity wrappers each supply one contact, company, group or
' opportunity to GetActivitiesForACTEntity. That method turns the enabled rows of three DataSets
' into key arrays and dispatches to the matching framework query. The task-list and calendar
' functions forward to GetActivities with a fixed occurrence restriction. No state is shared: each
' call builds its own criteria, but failures differ, since GetActivityList rethrows while
' GetActivitiesForACTEntity logs and returns Nothing.
Imports Gallanex.Common.Utilities

Partial Public Class Activities

#Region "GetActivityList"
    ''' <summary>
    ''' Builds one filter criterion per active restriction, then runs a task-list query over the
    ''' range with the chosen sort and occurrence restriction. Returns Nothing when any of the three
    ''' Guid arrays is supplied but empty. Exceptions go back to the caller instead of being logged.
    ''' </summary>
    Public Shared Function GetActivityList(ByVal HostFramework As Act.Framework.ActFramework,
                                           ByVal ActivityDateFieldDescriptor As Act.Framework.Activities.ActivityFieldDescriptor,
                                           ByVal StartDate As Date, ByVal EndDate As Date,
                                           ByVal TypeGuids As Array, ByVal PriorityGuids As Array, ByVal UserGuids As Array,
                                           ByVal bShowClearedTasks As Boolean, ByVal bShowPrivate As Boolean, ByVal bOnlyShowTimeless As Boolean, ByVal bShowOutlookTasks As Boolean,
                                           ByVal iFirstOccuranceRestriction As Act.Framework.Activities.FirstInstanceRestriction,
                                           ByVal ActivitySortFieldDescriptor As Act.Framework.Activities.ActivityFieldDescriptor,
                                           ByVal ListSortDirection As System.ComponentModel.ListSortDirection) As Act.Framework.Activities.ActivityList

        Try

            'sort ...
            Dim oActivitySortCriteria As Act.Framework.Activities.ActivitySortCriteria = Nothing
            ' A caller-supplied sort field is used with the caller's direction. Without one,
            ' ListSortDirection is ignored and results sort by ActualDate ascending.
            If ActivitySortFieldDescriptor IsNot Nothing Then
                oActivitySortCriteria = New Act.Framework.Activities.ActivitySortCriteria(ActivitySortFieldDescriptor, ListSortDirection)
            Else
                oActivitySortCriteria = New Act.Framework.Activities.ActivitySortCriteria(New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.ActualDate), ComponentModel.ListSortDirection.Ascending)
            End If

            Dim oArrayList As New ArrayList
            'Date filter
            'we need an activity date field descriptor
            Dim oAFD As Act.Framework.Activities.ActivityFieldDescriptor = Nothing
            ' The date range is applied to whichever activity date field the caller names,
            ' defaulting to ActualDate, so the same StartDate and EndDate can bound different date
            ' fields.
            If ActivityDateFieldDescriptor IsNot Nothing Then
                oAFD = ActivityDateFieldDescriptor
            Else
                oAFD = New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.ActualDate)
            End If

            Dim oActivityTypeFieldDescriptor As New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.TypeGuid)
            Dim oActivityPriorityFieldDescriptor As New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.PriorityGuid)
            Dim oActivityUserFieldDescriptor As New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.OwnerGuid)
            Dim oIsPrivateFieldDescriptor As New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.IsPrivate)
            Dim oIsTimeLessFieldDescriptor As New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.IsTimeless)
            Dim oIsClearedFieldDescriptor As New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.TaskStatusGuid)
            Dim oTimeLinkTypeFieldDescriptor As New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.TimelineLinkType)
            'deleted are always retrieved
            'only ever get active records
            Dim oDeletedFieldDescriptor As New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.State)

            'create our date filter
            Dim oActivityDateFilterCriteria As Act.Framework.Activities.ActivityDateFilterCriteria
            ' The date criterion is always the first entry in the list. The same range is passed
            ' again, as text, to the query call below.
            oActivityDateFilterCriteria = New Act.Framework.Activities.ActivityDateFilterCriteria(oAFD, StartDate, EndDate)
            oArrayList.Add(oActivityDateFilterCriteria)

            ' A Nothing array adds no type restriction, so every type passes; an empty one (none
            ' enabled) gives no list, below. The priority and owner checks follow the same rule.
            If TypeGuids IsNot Nothing Then
                If TypeGuids.Length > 0 Then
                    Dim oActivityTypeFilterCriteria As Act.Framework.Activities.ActivityInFilterCriteria = New Act.Framework.Activities.ActivityInFilterCriteria(New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.TypeGuid), TypeGuids)
                    oArrayList.Add(oActivityTypeFilterCriteria)
                End If
            End If
            If PriorityGuids IsNot Nothing Then
                If PriorityGuids.Length > 0 Then
                    Dim oActivityPriorityFilterCriteria As Act.Framework.Activities.ActivityInFilterCriteria = New Act.Framework.Activities.ActivityInFilterCriteria(New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.PriorityGuid), PriorityGuids)
                    oArrayList.Add(oActivityPriorityFilterCriteria)
                End If
            End If
            If UserGuids IsNot Nothing Then
                If UserGuids.Length > 0 Then
                    Dim oActivityUserFilterCriteria As Act.Framework.Activities.ActivityInFilterCriteria = New Act.Framework.Activities.ActivityInFilterCriteria(New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.OwnerGuid), UserGuids)
                    oArrayList.Add(oActivityUserFilterCriteria)
                End If
            End If

            ' Hiding private activities compares IsPrivate with the text "0". When bShowPrivate is
            ' True no criterion is added, so private and non-private rows both pass.
            If bShowPrivate = False Then
                Dim oIsPrivateFilterCriteria As Act.Framework.Activities.ActivityComparisonFilterCriteria
                oIsPrivateFilterCriteria = New Act.Framework.Activities.ActivityComparisonFilterCriteria(oIsPrivateFieldDescriptor, CType(3, Act.Framework.ComparisonFilterCriteria.Operation), "0")
                oArrayList.Add(oIsPrivateFilterCriteria)
            End If

            ' A timeless restriction is added only when bOnlyShowTimeless is True. False adds
            ' nothing, so timed and timeless activities both come back, not timed ones only.
            If bOnlyShowTimeless = True Then
                Dim oIsTimeLessFilterCriteria As Act.Framework.Activities.ActivityComparisonFilterCriteria
                oIsTimeLessFilterCriteria = New Act.Framework.Activities.ActivityComparisonFilterCriteria(oIsTimeLessFieldDescriptor, CType(3, Act.Framework.ComparisonFilterCriteria.Operation), "1")
                oArrayList.Add(oIsTimeLessFilterCriteria)
            End If

            ' Hiding cleared tasks keeps only activities whose TaskStatusGuid compares equal to 0.
            ' Showing them adds no criterion.
            If bShowClearedTasks = False Then
                Dim oIsClearedFilterCriteria As Act.Framework.Activities.ActivityComparisonFilterCriteria
                oIsClearedFilterCriteria = New Act.Framework.Activities.ActivityComparisonFilterCriteria(oIsClearedFieldDescriptor, Act.Framework.ComparisonFilterCriteria.Operation.EqualTo, 0)
                oArrayList.Add(oIsClearedFilterCriteria)
            End If

            ' This criterion is added whatever the flags, so every query here restricts State to
            ' 0. The list therefore always holds at least two criteria: date plus state.
            Dim oDeletedFilterCriteria As Act.Framework.Activities.ActivityComparisonFilterCriteria
            oDeletedFilterCriteria = New Act.Framework.Activities.ActivityComparisonFilterCriteria(oDeletedFieldDescriptor, Act.Framework.ComparisonFilterCriteria.Operation.EqualTo, 0)
            oArrayList.Add(oDeletedFilterCriteria)

            'Copy list of filters to array
            Dim oActivityFilterCriteria(oArrayList.Count - 1) As Act.Framework.Activities.IActivityFilterCriteria
            ' The array is declared with upper bound Count - 1, so it holds exactly the collected
            ' criteria in insertion order, which is the order the framework receives them.
            oArrayList.CopyTo(oActivityFilterCriteria)

            ' This check runs after the filters are assembled, and any one array that is present
            ' but empty cancels the query. Example: TypeGuids Nothing, PriorityGuids {} and
            ' UserGuids {g} returns Nothing even though a user was chosen. AndAlso guards each
            ' Length read against a Nothing array.
            If (TypeGuids IsNot Nothing AndAlso TypeGuids.Length = 0) Or (PriorityGuids IsNot Nothing AndAlso PriorityGuids.Length = 0) Or (UserGuids IsNot Nothing AndAlso UserGuids.Length = 0) Then
                Return Nothing
            Else
                ' Assigning to the function name sets the return value. StartDate and EndDate are
                ' passed as DateTime.ToString text, which follows the current culture's format.
                GetActivityList = HostFramework.Activities.GetTaskListItems(oActivitySortCriteria, oActivityFilterCriteria, StartDate.ToString, EndDate.ToString, iFirstOccuranceRestriction, False)
            End If

        Catch ex As Exception
            ' Any failure, including one raised by the framework call, is passed up to the caller
            ' with no logging here, unlike GetActivitiesForACTEntity.
            Throw ex
        End Try
    End Function
#End Region

#Region "GetActivitiesForContact"
    ''' <summary>
    ''' Contact-only entry point. It passes the contact and Nothing for company, group and
    ''' opportunity, so GetActivitiesForACTEntity takes its contact branch. Filters, flags and sort
    ''' pass through unchanged.
    ''' </summary>
    Public Shared Function GetActivitiesForContact(ByVal HostFramework As Act.Framework.ActFramework,
                                                   ByVal Contact As Act.Framework.Contacts.Contact,
                                                   ByVal StartDate As Date, ByVal EndDate As Date,
                                                   ByVal dsTypes As DataSet, ByVal dsPriorities As DataSet, ByVal dsUsers As DataSet,
                                                   ByVal ShowCleared As Boolean, ByVal ShowPrivate As Boolean, ByVal ShowOnlyTimeless As Boolean,
                                                   ByVal iFirstOccuranceRestriction As Act.Framework.Activities.FirstInstanceRestriction,
                                                   ByVal ActivitySortFieldDescriptor As Act.Framework.Activities.ActivityFieldDescriptor,
                                                   ByVal ListSortDirection As System.ComponentModel.ListSortDirection) As Act.Framework.Activities.ActivityList
        Return GetActivitiesForACTEntity(HostFramework, Contact, Nothing, Nothing, Nothing,
                                             StartDate, EndDate,
                                             dsTypes, dsPriorities, dsUsers, ShowCleared, ShowPrivate, ShowOnlyTimeless, iFirstOccuranceRestriction, ActivitySortFieldDescriptor, ListSortDirection)
    End Function
#End Region

#Region "GetActivitiesForCompany"
    ''' <summary>
    ''' Passes only the company. Because the dispatch checks Contact first and Contact is Nothing
    ''' here, the company query is the one that runs.
    ''' </summary>
    Public Shared Function GetActivitiesforCompany(ByVal HostFramework As Act.Framework.ActFramework,
                                                   ByVal Company As Act.Framework.Companies.Company,
                                                   ByVal StartDate As Date, ByVal EndDate As Date,
                                                   ByVal dsTypes As DataSet, ByVal dsPriorities As DataSet, ByVal dsUsers As DataSet,
                                                   ByVal ShowCleared As Boolean, ByVal ShowPrivate As Boolean, ByVal ShowOnlyTimeless As Boolean,
                                                   ByVal iFirstOccuranceRestriction As Act.Framework.Activities.FirstInstanceRestriction,
                                                   ByVal ActivitySortFieldDescriptor As Act.Framework.Activities.ActivityFieldDescriptor,
                                                   ByVal ListSortDirection As System.ComponentModel.ListSortDirection) As Act.Framework.Activities.ActivityList
        Return GetActivitiesForACTEntity(HostFramework, Nothing, Company, Nothing, Nothing,
                                             StartDate, EndDate,
                                             dsTypes, dsPriorities, dsUsers, ShowCleared, ShowPrivate, ShowOnlyTimeless, iFirstOccuranceRestriction, ActivitySortFieldDescriptor, ListSortDirection)
    End Function
#End Region

#Region "GetActivitiesForGroup"
    ''' <summary>
    ''' Passes only the group. The dispatch reaches the group query after finding Contact and
    ''' Company both Nothing.
    ''' </summary>
    Public Shared Function GetActivitiesforGroup(ByVal HostFramework As Act.Framework.ActFramework,
                                           ByVal Group As Act.Framework.Groups.Group,
                                           ByVal StartDate As Date, ByVal EndDate As Date,
                                           ByVal dsTypes As DataSet, ByVal dsPriorities As DataSet, ByVal dsUsers As DataSet, ByVal ShowCleared As Boolean, ByVal ShowPrivate As Boolean, ByVal ShowOnlyTimeless As Boolean,
                                           ByVal iFirstOccuranceRestriction As Act.Framework.Activities.FirstInstanceRestriction,
                                           ByVal ActivitySortFieldDescriptor As Act.Framework.Activities.ActivityFieldDescriptor,
                                           ByVal ListSortDirection As System.ComponentModel.ListSortDirection) As Act.Framework.Activities.ActivityList
        Return GetActivitiesForACTEntity(HostFramework, Nothing, Nothing, Group, Nothing,
                                             StartDate, EndDate,
                                             dsTypes, dsPriorities, dsUsers, ShowCleared, ShowPrivate, ShowOnlyTimeless, iFirstOccuranceRestriction, ActivitySortFieldDescriptor, ListSortDirection)
    End Function
#End Region

#Region "GetActivitiesForOpportunity"
    ''' <summary>
    ''' Passes only the opportunity, which is the last entity the dispatch checks.
    ''' </summary>
    Public Shared Function GetActivitiesforOpportunity(ByVal HostFramework As Act.Framework.ActFramework,
                                                   ByVal Opportunity As Act.Framework.Opportunities.Opportunity,
                                                   ByVal StartDate As Date, ByVal EndDate As Date,
                                                   ByVal dsTypes As DataSet, ByVal dsPriorities As DataSet, ByVal dsUsers As DataSet,
                                                   ByVal ShowCleared As Boolean, ByVal ShowPrivate As Boolean, ByVal ShowOnlyTimeless As Boolean,
                                                   ByVal iFirstOccuranceRestriction As Act.Framework.Activities.FirstInstanceRestriction,
                                                   ByVal ActivitySortFieldDescriptor As Act.Framework.Activities.ActivityFieldDescriptor,
                                                   ByVal ListSortDirection As System.ComponentModel.ListSortDirection) As Act.Framework.Activities.ActivityList
        Return GetActivitiesForACTEntity(HostFramework, Nothing, Nothing, Nothing, Opportunity,
                                             StartDate, EndDate,
                                             dsTypes, dsPriorities, dsUsers, ShowCleared, ShowPrivate, ShowOnlyTimeless, iFirstOccuranceRestriction, ActivitySortFieldDescriptor, ListSortDirection)
    End Function
#End Region

#Region "GetActivitiesForActEntity"
    ''' <summary>
    ''' Shared worker for the four entity wrappers. It converts the enabled rows of each DataSet's
    ''' "Rules" table into key arrays and builds comparison filters from the flags. It then runs the
    ''' framework query for the first non-Nothing entity, in the order contact, company, group,
    ''' opportunity. Any exception, including the date checks below, is logged and returned as
    ''' Nothing, so Nothing means either no entity or a failure.
    ''' </summary>
    Public Shared Function GetActivitiesForACTEntity(ByVal HostFramework As Act.Framework.ActFramework,
                               ByVal Contact As Act.Framework.Contacts.Contact,
                               ByVal Company As Act.Framework.Companies.Company,
                               ByVal Group As Act.Framework.Groups.Group,
                               ByVal Opportunity As Act.Framework.Opportunities.Opportunity,
                               ByVal StartDate As Date, ByVal EndDate As Date,
                               ByVal dsTypes As DataSet, ByVal dsPriorities As DataSet, ByVal dsUsers As DataSet,
                               ByVal ShowCleared As Boolean, ByVal ShowPrivate As Boolean, ByVal ShowOnlyTimeless As Boolean,
                               ByVal iFirstOccuranceRestriction As Act.Framework.Activities.FirstInstanceRestriction,
                               ByVal ActivitySortFieldDescriptor As Act.Framework.Activities.ActivityFieldDescriptor,
                               ByVal ListSortDirection As System.ComponentModel.ListSortDirection) As Act.Framework.Activities.ActivityList


        Try

            ' Comparing a Date with Nothing compares it with the default Date value (year 1,
            ' midnight), so an unset date fails here. The throw is caught below, so the caller
            ' sees Nothing plus a logged error rather than the exception.
            If StartDate = Nothing Or EndDate = Nothing Then
                Throw New Exception("Start Date and/or End Date cannot be empty")
            End If

            ' Equal dates pass. A StartDate later than EndDate, even by one day, is rejected.
            If StartDate > EndDate Then
                Throw New Exception("End date cannot be before start date")
            End If

            'ACT filters
            '**********
            'cdhecked rules have the value "TRUE" in the node key pair value

            'FOR TYPES
            Dim oActTypeFieldDescriptor As New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.TypeGuid)

            ' Criteria collected here are copied into the typed array later. How many there are
            ' depends on which lists have enabled rows and which flags are set, and it may be
            ' zero.
            Dim alFilters As New ArrayList
            Dim bAllDesiredPriorities As Boolean = True

            'no selected types means no type filter is applied.
            Dim items As Integer = 0
            'how many of the rules are enabled?
            For Each row As DataRow In dsTypes.Tables("Rules").Rows
                ' Each DataSet is read in two passes. The first counts rows whose isEnabled equals
                ' "TRUE" so the array can be sized exactly, and the second fills the array in the
                ' same row order. A Nothing DataSet, or one without a "Rules" table, throws here
                ' and ends in the logged Nothing result.
                If row("isEnabled") = "TRUE" Then
                    items += 1
                End If
            Next
            'activity types
            Dim ActivityTypeInteger(items - 1) As Integer
            ' With no enabled rows the array was declared with upper bound -1. That makes it
            ' zero-length rather than Nothing, so the type filter is skipped instead of the query
            ' being cancelled.
            Dim item As Integer = 0
            'Loops over the datatable of activity types and fills the array with the key values.
            For Each row1 As DataRow In dsTypes.Tables("Rules").Rows
                If row1("isEnabled") = "TRUE" Then
                    ' Key is converted implicitly to Integer, and a Key that cannot convert throws
                    ' and is logged. Example: enabled rows with keys 4 and 7 give
                    ' ActivityTypeInteger = {4, 7}.
                    ActivityTypeInteger(item) = row1.Item("Key")
                    item += 1
                End If
            Next
            'now priorites
            items = 0
            For Each row3 As DataRow In dsPriorities.Tables("Rules").Rows
                If row3("isEnabled") = "TRUE" Then
                    items += 1
                End If
            Next
            'priorities
            Dim ActivityPriorityInteger(items - 1) As Integer
            ' Priorities use the same count-then-fill pattern as types, but the key goes through
            ' CInt explicitly.
            item = 0
            'Loops over the datatable of activity priorities and fills the array with the key values.
            For Each row3 As DataRow In dsPriorities.Tables("Rules").Rows
                If row3("isEnabled") = "TRUE" Then
                    ActivityPriorityInteger(item) = CInt(row3("Key"))
                    item += 1
                End If
            Next

            'obtaining the key and assigning the key value as guid to the user guid array
            items = 0
            For Each rowusermulti As DataRow In dsUsers.Tables("Rules").Rows
                If rowusermulti("isEnabled") = "TRUE" Then
                    items += 1
                End If
            Next
            'users
            Dim UserGuidArray(items - 1) As Guid
            item = 0
            'Loops over the datatable of users and fills the array with the key values.
            For Each rowusermulti As DataRow In dsUsers.Tables("Rules").Rows
                If rowusermulti("isEnabled") = "TRUE" Then
                    ' Each user key must be text in a format the Guid constructor accepts. Any
                    ' other value throws FormatException, which ends the whole lookup with a
                    ' logged Nothing result.
                    UserGuidArray(item) = New Guid(rowusermulti.Item("Key").ToString())
                    item += 1
                End If
            Next

            ' The IsNot Nothing tests always pass because every array was dimensioned above, so
            ' only Length decides whether each In filter is added. Types and priorities are
            ' matched as Integer arrays against the TypeGuid and PriorityGuid fields, and users as
            ' a Guid array against OwnerGuid.
            If ActivityTypeInteger IsNot Nothing Then
                If ActivityTypeInteger.Length > 0 Then
                    alFilters.Add(New Act.Framework.Activities.ActivityInFilterCriteria(New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.TypeGuid), ActivityTypeInteger))
                End If
            End If
            If ActivityPriorityInteger IsNot Nothing Then
                If ActivityPriorityInteger.Length > 0 Then
                    alFilters.Add(New Act.Framework.Activities.ActivityInFilterCriteria(New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.PriorityGuid), ActivityPriorityInteger))
                End If
            End If
            If UserGuidArray IsNot Nothing Then
                If UserGuidArray.Length > 0 Then
                    alFilters.Add(New Act.Framework.Activities.ActivityInFilterCriteria(New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.OwnerGuid), UserGuidArray))
                End If
            End If

            ' Cleared tasks follow the same rule as GetActivityList: TaskStatusGuid must equal 0
            ' unless cleared items are requested.
            If ShowCleared = False Then
                Dim oClearedActivitiesFilter As Act.Framework.Activities.ActivityComparisonFilterCriteria = Nothing
                Dim oClearedFieldDescriptor As New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.TaskStatusGuid)
                oClearedActivitiesFilter = New Act.Framework.Activities.ActivityComparisonFilterCriteria(oClearedFieldDescriptor, Act.Framework.ComparisonFilterCriteria.Operation.EqualTo, 0)
                alFilters.Add(oClearedActivitiesFilter)
            End If

            ' When private items are hidden, IsPrivate must equal the number 0 through the EqualTo
            ' operation. Showing them adds no criterion.
            If ShowPrivate = False Then
                Dim oPrivateActivitiesFilter As Act.Framework.Activities.ActivityComparisonFilterCriteria = Nothing
                Dim oPrivateFieldDescriptor As New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.IsPrivate)
                oPrivateActivitiesFilter = New Act.Framework.Activities.ActivityComparisonFilterCriteria(oPrivateFieldDescriptor, Act.Framework.ComparisonFilterCriteria.Operation.EqualTo, 0)
                alFilters.Add(oPrivateActivitiesFilter)
            End If

            ' As in GetActivityList, False adds no restriction and means both timed and timeless.
            ' True requires IsTimeless equal to 1.
            If ShowOnlyTimeless = True Then
                Dim oTimeLessActivitiesFilter As Act.Framework.Activities.ActivityComparisonFilterCriteria = Nothing
                Dim oTimeLessFieldDescriptor As New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.IsTimeless)
                oTimeLessActivitiesFilter = New Act.Framework.Activities.ActivityComparisonFilterCriteria(oTimeLessFieldDescriptor, Act.Framework.ComparisonFilterCriteria.Operation.EqualTo, 1)
                alFilters.Add(oTimeLessActivitiesFilter)
            End If

            ' If alFilters is empty, upper bound -1 gives a zero-length criteria array and the
            ' framework receives no filters. No date or State criterion is built here; the range
            ' travels as separate Date arguments.
            Dim ActivityFilterCriteria(alFilters.Count - 1) As Act.Framework.Activities.IActivityFilterCriteria
            alFilters.CopyTo(ActivityFilterCriteria)

            ' The sort falls back to ActualDate ascending when no field is given.
            ' ListSortDirection matters only alongside a caller-supplied field.
            Dim oActivitySortCriteria As Act.Framework.Activities.ActivitySortCriteria = Nothing

            'sort ...
            'The activites sort by the actual activity start date by default
            If ActivitySortFieldDescriptor IsNot Nothing Then
                oActivitySortCriteria = New Act.Framework.Activities.ActivitySortCriteria(ActivitySortFieldDescriptor, ListSortDirection)
            Else
                oActivitySortCriteria = New Act.Framework.Activities.ActivitySortCriteria(New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.ActualDate), ComponentModel.ListSortDirection.Ascending)
            End If

            ' The first non-Nothing entity wins. The wrappers each pass exactly one, but a direct
            ' caller passing several gets only the first in the order contact, company, group,
            ' opportunity. The contact query takes no trailing Boolean, while the other three pass
            ' False.
            If Not Contact Is Nothing Then
                Dim oActivityList As Act.Framework.Activities.ActivityList = HostFramework.Activities.GetActivitiesForContact(oActivitySortCriteria, ActivityFilterCriteria, Contact, StartDate, EndDate, iFirstOccuranceRestriction)
                Return oActivityList
            End If

            ' Runs only when Contact is Nothing, using the same criteria array and the range as
            ' Date values.
            If Not Company Is Nothing Then
                Dim oActivityList As Act.Framework.Activities.ActivityList = HostFramework.Activities.GetActivitiesForCompany(oActivitySortCriteria, ActivityFilterCriteria, Company, StartDate, EndDate, iFirstOccuranceRestriction, False)
                Return oActivityList
            End If

            ' Runs only when both Contact and Company are Nothing.
            If Not Group Is Nothing Then
                Dim oActivityList As Act.Framework.Activities.ActivityList = HostFramework.Activities.GetActivitiesForGroups(oActivitySortCriteria, ActivityFilterCriteria, Group, StartDate, EndDate, iFirstOccuranceRestriction, False)
                Return oActivityList
            End If

            ' Opportunity is checked last, so it is used only when the other three entities are
            ' all Nothing.
            If Not Opportunity Is Nothing Then
                Dim oActivityList As Act.Framework.Activities.ActivityList = HostFramework.Activities.GetActivitiesForOpportunities(oActivitySortCriteria, ActivityFilterCriteria, Opportunity, StartDate, EndDate, iFirstOccuranceRestriction, False)
                Return oActivityList
            End If
        Catch ex As Exception
            ' The error is logged under this method's tag and swallowed, so the caller cannot tell
            ' a failure apart from a call with no entity.
            LogError.Write(ex, "Activities:GetActivitiesForACTEntity")
            Return Nothing
        End Try

        ' Reached when all four entities are Nothing. The filters already built are discarded and
        ' no query runs.
        Return Nothing

    End Function
#End Region

#Region "GetActivitiesForTaskList"
    ''' <summary>
    ''' Task-list entry point. It forwards to GetActivities with HonourOutOfRangeOccurances and the
    ''' caller's sort, without the date-field descriptor or occurrence choice that GetActivityList
    ''' takes.
    ''' </summary>
    Public Shared Function GetActivitiesForTaskList(ByVal HostFramework As Act.Framework.ActFramework,
                                           ByVal StartDate As Date, ByVal EndDate As Date,
                                           ByVal TypeGuids As Array, ByVal PriorityGuids As Array, ByVal UserGuids As Array,
                                           ByVal ShowCleared As Boolean, ByVal ShowPrivate As Boolean, ByVal ShowOnlyTimeless As Boolean,
                                           ByVal ActivitySortFieldDescriptor As Act.Framework.Activities.ActivityFieldDescriptor,
                                           ByVal ListSortDirection As System.ComponentModel.ListSortDirection) As Act.Framework.Activities.ActivityList

        ' Flags and arrays pass straight through. Only the occurrence restriction is fixed here.
        Return GetActivities(HostFramework,
                             StartDate, EndDate,
                             TypeGuids, PriorityGuids, UserGuids, ShowCleared, ShowPrivate, ShowOnlyTimeless,
                             Act.Framework.Activities.FirstInstanceRestriction.HonourOutOfRangeOccurances, ActivitySortFieldDescriptor, ListSortDirection)

    End Function
#End Region

#Region "GetActivitiesForCalendar"
    ''' <summary>
    ''' Calendar entry point with no sort parameters. Results are always requested sorted by
    ''' ActualDate ascending with HonourAllOccurances.
    ''' </summary>
    Public Shared Function GetActivitiesForCalendar(ByVal HostFramework As Act.Framework.ActFramework,
                                           ByVal StartDate As Date, ByVal EndDate As Date,
                                           ByVal TypeGuids As Array, ByVal PriorityGuids As Array, ByVal UserGuids As Array,
                                           ByVal ShowCleared As Boolean, ByVal ShowPrivate As Boolean, ByVal ShowOnlyTimeless As Boolean) As Act.Framework.Activities.ActivityList

        ' The sort descriptor is created fresh on each call, so no descriptor object is shared
        ' between calls.
        Return GetActivities(HostFramework,
                             StartDate, EndDate,
                             TypeGuids, PriorityGuids, UserGuids, ShowCleared, ShowPrivate, ShowOnlyTimeless,
                             Act.Framework.Activities.FirstInstanceRestriction.HonourAllOccurances, New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.ActualDate), ComponentModel.ListSortDirection.Ascending)

    End Function
#End Region

End Class
