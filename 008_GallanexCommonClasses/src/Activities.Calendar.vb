Imports Act.Framework
Imports Act.Framework.Activities

Partial Public Class Activities

    ''' <summary>
    ''' The calendar's activities from its rule sets (007's form, which 024's calendar refresh calls):
    ''' the enabled rows of the type, priority and user "Rules" tables choose the activities, with no
    ''' instance restriction (as the Guid-array form), sorted by date.
    ''' </summary>
    Public Shared Function GetActivitiesForCalendar(ByVal HostFramework As ActFramework, ByVal StartDate As Date, ByVal EndDate As Date, ByVal dsTypes As DataSet, ByVal dsPriorities As DataSet, ByVal dsUsers As DataSet, ByVal ShowCleared As Boolean, ByVal ShowPrivate As Boolean, ByVal ShowOnlyTimeless As Boolean) As ActivityList
        Return Activities.GetActivityList(HostFramework, New ActivityFieldDescriptor(ActivityField.ActivityDate), StartDate, EndDate, dsTypes, dsPriorities, dsUsers, ShowCleared, ShowPrivate, ShowOnlyTimeless, False, FirstInstanceRestriction.None, New ActivityFieldDescriptor(ActivityField.ActivityDate), System.ComponentModel.ListSortDirection.Ascending)
    End Function

End Class
