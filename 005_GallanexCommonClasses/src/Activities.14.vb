' Turns activities, and the activity rows shown in a GridEX grid or a schedule, into contact
' lists. Small helpers read the contacts, groups, companies and opportunities linked to one
' activity template or activity. The grid and schedule routines read each row's "ACTIVITY
' ActivityId" value and load that activity. They skip private activities whose organizer is not
' the logged user, gather the linked contact keys, and resolve them with one GetContactsByID call.
' They can invert the result to every other contact and can make it the application's current
' contact list. The GetActivityListByGuid family builds an ID filter, usually with a ClearedBy = 0
' filter, sorts by start date ascending and queries GetTaskListItems.
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.UI
Imports Act.Framework.Activities
Imports Janus.Windows.GridEX
Imports Act.Framework.Contacts.ContactList
Imports Act.Framework.Companies
Imports Janus.Windows.Schedule

Imports Act.Shared.Collections
Imports Act.Shared.Utilities.XmlUtilities
Imports Act.Framework.Serialization

Imports System.Reflection

Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.UI
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Views
Imports Act.UI.Core
Imports Gallanex.Common.DocEngine
Imports Act.Framework.MutableEntities


Partial Public Class Activities

#Region "Group Contacts"

    ''' <summary>
    ''' Copies the template's contact keys into a Guid array sized to the collection, then resolves
    ''' them in a single GetContactsByID call. With no linked contacts, ReDim with an upper bound of
    ''' -1 gives a zero-length array, so the lookup still runs. HostFramework is used only for that
    ''' lookup.
    ''' </summary>
    Public Shared Function GetContacts(ByVal HostFramework As ActFramework, ByVal ActivityTemplate As ActivityTemplate) As ContactList
        Try

            Dim aryContacts() As Guid
            ReDim aryContacts(ActivityTemplate.ActivityContacts.Count - 1)

            Dim lContact As ActivityContact
            Dim iCounter As Integer = 0

            For Each lContact In ActivityTemplate.ActivityContacts
                aryContacts(iCounter) = lContact.Key
                iCounter += 1
            Next
            GetContacts = HostFramework.Contacts.GetContactsByID(Nothing, aryContacts)

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' The HostFramework argument is unused here; it keeps the same signature as the other helpers
    ''' in this region.
    ''' </summary>
    Public Shared Function GetGroups(ByVal HostFramework As ActFramework, ByVal ActivityTemplate As ActivityTemplate) As Act.Framework.Groups.GroupList
        Try
            Return ActivityTemplate.GetGroups

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Shared Function GetCompanies(ByVal HostFramework As ActFramework, ByVal ActivityTemplate As ActivityTemplate) As CompanyList
        Try
            Return ActivityTemplate.GetCompanies

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Returns Nothing unless the running application passes the version check, so callers must
    ''' handle a Nothing result.
    ''' </summary>
    Public Shared Function GetOpportunities(ByVal HostFramework As ActFramework, ByVal ActivityTemplate As ActivityTemplate) As Act.Framework.Opportunities.OpportunityList
        Try
            Dim objopps As Act.Framework.Opportunities.OpportunityList = Nothing

            If Assembly.GetEntryAssembly.GetName.Version > New Version(12, 0, 0, 0) Then 'new opportunity code is in V13 dll and greater
                objopps = CallByName(ActivityTemplate, "GetOpportunities", CallType.Method)
            End If
            Return objopps

        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region
#Region "GetContacts for a set of activity records"
    ''' <summary>
    ''' Works like the ActivityTemplate overload, but for a stored activity. It reads the in-memory
    ''' ActivityContacts collection, whereas the grid routines below reload contacts with
    ''' GetActivityContactsFromDB.
    ''' </summary>
    Public Shared Function GetContacts(ByVal HostFramework As ActFramework, ByVal activity As Activity) As ContactList
        Try

            Dim aryContacts() As Guid
            ReDim aryContacts(activity.ActivityContacts.Count - 1)

            Dim lContact As ActivityContact
            Dim iCounter As Integer = 0

            For Each lContact In activity.ActivityContacts
                aryContacts(iCounter) = lContact.Key
                iCounter += 1
            Next
            GetContacts = HostFramework.Contacts.GetContactsByID(Nothing, aryContacts)

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Shared Function GetGroups(ByVal HostFramework As ActFramework, ByVal activity As Activity) As Act.Framework.Groups.GroupList
        Try
            Return activity.GetGroups

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Shared Function GetCompanies(ByVal HostFramework As ActFramework, ByVal activity As Activity) As CompanyList
        Try

            Return activity.GetCompanies

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Shared Function GetOpportunities(ByVal HostFramework As ActFramework, ByVal activity As Activity) As Act.Framework.Opportunities.OpportunityList
        Try
            Dim objopps As Act.Framework.Opportunities.OpportunityList = Nothing

            If Assembly.GetEntryAssembly.GetName.Version > New Version(12, 0, 0, 0) Then 'new opportunity code is in V13 dll and greater
                objopps = CallByName(activity, "GetOpportunities", CallType.Method)
            End If
            Return objopps

        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region
#Region "Get Contacts 64"
    ''' <summary>
    ''' Unlike the lookup functions below, this always switches to the contact list view and
    ''' installs the result as the current list. It walks every grid row, not only the selected
    ''' ones, and it loads each activity with GetActivityByGuid instead of GetActivityListByGuid.
    ''' </summary>
    Public Shared Function GetCurrentContactsFromGridEx(ByRef HostApplication As ActApplication, ByVal HostFramework As ActFramework,
                                                    ByRef m_grid As GridEX, ByVal cUser As Act.Framework.Contacts.Contact,
                                                    ByVal lIsOrganizers As Boolean) As ContactList
        Try
            Dim oActivity As Activity
            Dim arynCurrentActivityIDs = New ArrayList
            For iLoop As Integer = 0 To m_grid.RowCount - 1

                Dim row As GridEXRow = m_grid.GetRow(iLoop)
                ' Group headers, totals and other non-record rows have no activity ID, so only
                ' record rows are read.
                If row.RowType <> RowType.Record Then
                    Continue For
                End If

                ' The restriction value 2 and the organizer flag are passed straight through to
                ' GetActivityByGuid.
                oActivity = GetActivityByGuid(HostFramework, row.DataRow.Item("ACTIVITY ActivityId"), 2, lIsOrganizers)

                ' A private activity is skipped unless the logged user is its organizer, so
                ' contacts of other users' private activities never reach the list.
                If oActivity.IsPrivate = True And oActivity.IsLoggedUserOrganizer = False Then
                    Continue For
                End If

                '-----add contactlistid to array to create list later
                Dim lActivityContacts As ActivityContactCollection = oActivity.GetActivityContactsFromDB
                Dim aContact As ActivityContact
                ' Contact keys are appended once per activity. A contact linked to three listed
                ' activities is added three times, and the repeats go to GetContactsByID as they
                ' are.
                For Each aContact In lActivityContacts
                    arynCurrentActivityIDs.Add(aContact.Key)
                Next

            Next

            ' The ArrayList holds boxed Guids. They are copied into a typed array because
            ' GetContactsByID takes Guid(); an empty grid gives a zero-length array.
            Dim arynContactIDs(arynCurrentActivityIDs.count - 1) As Guid

            Dim arynID As Integer = 0

            For Each index2 As Object In arynCurrentActivityIDs
                arynContactIDs(arynID) = index2
                arynID += 1
            Next
            Dim lContactList As ContactList

            lContactList = HostFramework.Contacts.GetContactsByID(Nothing, arynContactIDs)

            ' The view switch comes before SetCurrentContactList, the same order the lookup
            ' functions use when SetCurrent is True.
            HostApplication.UIContactManager.ShowListView()
            Contacts.SetCurrentContactList(HostApplication, lContactList)

            GetCurrentContactsFromGridEx = lContactList
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Builds a contact lookup from grid activities. AllRows chooses every record row or only the
    ''' selected ones. lReverseLookup returns the contacts not linked to those activities.
    ''' SetCurrent also shows the list view and makes the result current.
    ''' </summary>
    Public Shared Function CreateLookupGridEx(ByRef HostApplication As ActApplication, ByVal HostFramework As ActFramework,
                                   ByVal SetCurrent As Boolean,
                                   ByVal mGrid As GridEX,
                                   ByVal AllRows As Boolean,
                                   ByVal lReverseLookup As Boolean) As ContactList

        Try
            Dim Activity As Activity
            Dim ActivityList As ActivityList

            Dim ParentEntities As New ArrayList

            Dim grid_row As GridEXRow

            ' Both branches run the same collection steps; they differ only in where the rows come
            ' from, mGrid.GetRow or mGrid.SelectedItems.
            If AllRows Then
                For i As Integer = 0 To mGrid.RowCount - 1
                    grid_row = mGrid.GetRow(i)

                    If grid_row.RowType = RowType.Record Then
                        ' The three-argument overload is called with restriction 1, and it
                        ' searches the full MIN_SMALL_DATE_TIME to MAX_SMALL_DATE_TIME range, so
                        ' the list can hold several occurrences of one activity.
                        ActivityList = GetActivityListByGuid(HostFramework, CType(grid_row.DataRow.Item("ACTIVITY ActivityId"), Guid), 1)
                        For Each Activity In ActivityList
                            'and this is private then reisplay it if user is the logged user
                            If Activity.IsPrivate = True And Activity.IsLoggedUserOrganizer = False Then
                                Continue For
                            End If
                            '-----add contactlistid to array to create list later
                            Dim lActivityContacts As ActivityContactCollection = Activity.GetActivityContactsFromDB
                            Dim aContact As ActivityContact
                            For Each aContact In lActivityContacts
                                ParentEntities.Add(aContact.Key)
                            Next
                        Next
                    End If
                Next
            Else 'only selected items
                ' A selected item can be a group or summary row, so its RowType is checked before
                ' the activity ID is read.
                For Each grid_item As Janus.Windows.GridEX.GridEXSelectedItem In mGrid.SelectedItems
                    If grid_item.RowType = RowType.Record Then

                        ActivityList = GetActivityListByGuid(HostFramework, CType(grid_item.GetRow.DataRow.Item("ACTIVITY ActivityId"), Guid), 1)

                        For Each Activity In ActivityList
                            'and this is private then reisplay it if user is the logged user
                            If Activity.IsPrivate = True And Activity.IsLoggedUserOrganizer = False Then
                                Continue For
                            End If
                            '-----add contactlistid to array to create list later
                            Dim lActivityContacts As ActivityContactCollection = Activity.GetActivityContactsFromDB
                            Dim aContact As ActivityContact
                            For Each aContact In lActivityContacts
                                ParentEntities.Add(aContact.Key)
                            Next
                        Next
                    End If
                Next
            End If

            Dim aryContacts() As Guid
            Dim lContactList As ContactList

            ' Direct lookup: the gathered keys, repeats included, are copied into a Guid array and
            ' resolved in one call.
            If lReverseLookup = False Then
                ReDim aryContacts(ParentEntities.Count - 1)

                '-----assign the lookup items to a guid array 
                Dim i As Integer = 0
                For Each index As Object In ParentEntities
                    aryContacts(i) = index
                    i += 1
                Next

                lContactList = HostFramework.Contacts.GetContactsByID(Nothing, aryContacts)
            Else
                ' Reverse lookup: every contact in the database is loaded and tested against the
                ' gathered keys. This costs contacts times keys comparisons; for example 1000
                ' contacts and 50 keys means up to 50000 Guid checks.
                Dim lAllContactsList As ContactList = HostFramework.Contacts.GetContacts(Nothing)
                ' The array is sized with one slot more than the contact count, and iPos only
                ' advances for contacts that are kept. For example, with contacts A, B and C and
                ' linked keys {B}, A goes into slot 0 and C into slot 1.
                ReDim aryContacts(lAllContactsList.Count)
                Dim iPos As Integer = 0
                For Each oContact As Contact In lAllContactsList
                    Dim lExists As Boolean = False

                    ' Exit For stops at the first match, so repeated keys in ParentEntities do not
                    ' change the result.
                    For Each lookupID As Object In ParentEntities
                        If CType(lookupID, Guid) = oContact.ID Then
                            lExists = True
                            Exit For
                        End If
                    Next

                    If lExists = False Then
                        aryContacts(iPos) = oContact.ID
                        iPos += 1
                    End If
                Next

                lContactList = HostFramework.Contacts.GetContactsByID(Nothing, aryContacts)
            End If

            ' The list is returned whether or not it is made current, so callers can use it only
            ' as a lookup list.
            If SetCurrent = True Then
                HostApplication.UIContactManager.ShowListView()
                Contacts.SetCurrentContactList(HostApplication, lContactList)
            End If


            '-----use the list as a lookup list
            Return lContactList
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' The schedule version of CreateLookupGridEx. It reads only SelectedAppointments, and each
    ''' appointment's activity ID comes from GetValue("ACTIVITY ActivityId") instead of a grid
    ''' DataRow.
    ''' </summary>
    Public Shared Function GetCreateLookupSchedule(ByRef HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal SetCurrent As Boolean, ByVal m_schedule As Schedule, ByVal lReverseLookup As Boolean) As ContactList

        Try

            Dim Activity As Activity
            Dim ActivityList As ActivityList

            Dim arynCurrentActivityIDs As ArrayList = New ArrayList
            For Each grid_item As ScheduleAppointment In m_schedule.SelectedAppointments
                ' As in the grid lookup, restriction 1 across the full date range can give several
                ' occurrences for one appointment; each one adds its contacts again.
                ActivityList = GetActivityListByGuid(HostFramework, CType(grid_item.GetValue("ACTIVITY ActivityId"), Guid), 1)

                For Each Activity In ActivityList
                    'and this is private then reisplay it if user is the logged user
                    If Activity.IsPrivate = True And Activity.IsLoggedUserOrganizer = False Then
                        Continue For
                    End If
                    '-----add contactlistid to array to create list later
                    Dim lActivityContacts As ActivityContactCollection = Activity.GetActivityContactsFromDB
                    Dim aContact As ActivityContact
                    For Each aContact In lActivityContacts
                        arynCurrentActivityIDs.Add(aContact.Key)
                    Next
                Next
            Next
            Dim aryContacts() As Guid
            Dim lContactList As ContactList
            ' Direct and reverse lookups follow the same rules as CreateLookupGridEx: repeats are
            ' kept in the direct case, and only unmatched contacts are filled in the reverse case.
            If lReverseLookup = False Then
                ReDim aryContacts(arynCurrentActivityIDs.Count - 1)

                '-----assign the lookup items to a guid array 
                Dim i As Integer = 0
                For Each index As Object In arynCurrentActivityIDs
                    aryContacts(i) = index
                    i += 1
                Next


                lContactList = HostFramework.Contacts.GetContactsByID(Nothing, aryContacts)
            Else
                Dim lAllContactsList As ContactList = HostFramework.Contacts.GetContacts(Nothing)
                ReDim aryContacts(lAllContactsList.Count)
                Dim iPos As Integer = 0
                For Each oContact As Contact In lAllContactsList
                    Dim lExists As Boolean = False

                    For Each lookupID As Object In arynCurrentActivityIDs
                        If CType(lookupID, Guid) = oContact.ID Then
                            lExists = True
                            Exit For
                        End If
                    Next

                    If lExists = False Then
                        aryContacts(iPos) = oContact.ID
                        iPos += 1
                    End If

                Next
                lContactList = HostFramework.Contacts.GetContactsByID(Nothing, aryContacts)
            End If

            If SetCurrent = True Then
                HostApplication.UIContactManager.ShowListView()
                Contacts.SetCurrentContactList(HostApplication, lContactList)
            End If
            Return lContactList

        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region
#Region "get list "
    ''' <summary>
    ''' Delegates to the five-argument overload with the widest date range the framework defines, so
    ''' the date window never excludes an occurrence.
    ''' </summary>
    Public Shared Function GetActivityListByGuid(ByVal HostFramework As ActFramework,
                                             ByVal ActivityID As Guid,
                                             ByVal FirstOccuranceRestriction As FirstInstanceRestriction) As ActivityList
        Dim StartDate As DateTime = HostFramework.Activities.MIN_SMALL_DATE_TIME
        Dim EndDate As DateTime = HostFramework.Activities.MAX_SMALL_DATE_TIME
        Return GetActivityListByGuid(HostFramework, ActivityID, FirstOccuranceRestriction, StartDate, EndDate)
    End Function
    ''' <summary>
    ''' Returns the occurrences of one activity that are not cleared, within StartDate..EndDate,
    ''' ordered by start date ascending. GetTaskListItems applies the restriction value to decide
    ''' which occurrences come back.
    ''' </summary>
    Public Shared Function GetActivityListByGuid(ByVal HostFramework As ActFramework,
                                             ByVal ActivityID As Guid,
                                             ByVal FirstOccuranceRestriction As FirstInstanceRestriction,
                                             ByVal StartDate As DateTime,
                                             ByVal EndDate As DateTime) As ActivityList
        Try
            ' The local variable reuses the name ActivitySortCriteria for a field descriptor; in
            ' the next line the constructor argument refers to this local, not to the type.
            Dim ActivitySortCriteria As ActivityFieldDescriptor = New ActivityFieldDescriptor(ActivityField.StartDate)
            Dim SortCriterias As ActivitySortCriteria = New ActivitySortCriteria(ActivitySortCriteria, System.ComponentModel.ListSortDirection.Ascending)
            Dim tmpCriteria As IActivityFilterCriteria

            Dim SearchCriteriaList As ArrayList = New ArrayList
            Dim ActivityIDArray() As Guid = {ActivityID}
            ' An "in" filter with a single-element array matches exactly one activity ID.
            tmpCriteria = New ActivityInFilterCriteria(New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.ID), ActivityIDArray)
            SearchCriteriaList.Add(tmpCriteria)
            ' Adds the second filter, which keeps only rows whose ClearedBy field equals 0. Both
            ' filters are passed together in the criteria array.
            tmpCriteria = New Act.Framework.Activities.ActivityComparisonFilterCriteria(New Act.Framework.Activities.ActivityFieldDescriptor(ActivityField.ClearedBy), ComparisonFilterCriteria.Operation.Equals, 0) 'Act.Framework.Activities.ActivityField.ClearedBy
            SearchCriteriaList.Add(tmpCriteria)
            ' GetTaskListItems takes a typed IActivityFilterCriteria array, so the ArrayList is
            ' copied into an array sized exactly to its count.
            Dim mCriteria() As Act.Framework.Activities.IActivityFilterCriteria
            ReDim mCriteria(SearchCriteriaList.Count - 1)
            SearchCriteriaList.CopyTo(mCriteria)

            Return HostFramework.Activities.GetTaskListItems(SortCriterias, mCriteria, StartDate, EndDate, FirstOccuranceRestriction, False)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Like the single-ID query but for many IDs. The restriction is fixed to
    ''' FirstUncompletedFuture, and the ClearedBy filter is applied only when lShowCleared is False.
    ''' </summary>
    Public Shared Function GetActivityListByGuids(ByVal HostFramework As ActFramework, ByVal ActivityID() As Guid, ByVal lShowCleared As Boolean) As ActivityList

        Try
            Dim StartDate As DateTime = HostFramework.Activities.MIN_SMALL_DATE_TIME
            Dim EndDate As DateTime = HostFramework.Activities.MAX_SMALL_DATE_TIME

            Dim ActivitySortCriteria As ActivityFieldDescriptor = New ActivityFieldDescriptor(ActivityField.StartDate)
            Dim SortCriterias As ActivitySortCriteria = New ActivitySortCriteria(ActivitySortCriteria, System.ComponentModel.ListSortDirection.Ascending)
            Dim tmpCriteria As IActivityFilterCriteria

            Dim SearchCriteriaList As ArrayList = New ArrayList

            tmpCriteria = New ActivityInFilterCriteria(New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.ID), ActivityID)
            SearchCriteriaList.Add(tmpCriteria)
            ' With lShowCleared True, only the ID filter is sent and cleared activities are
            ' returned too.
            If lShowCleared = False Then
                tmpCriteria = New Act.Framework.Activities.ActivityComparisonFilterCriteria(New Act.Framework.Activities.ActivityFieldDescriptor(ActivityField.ClearedBy), ComparisonFilterCriteria.Operation.Equals, 0) 'Act.Framework.Activities.ActivityField.ClearedBy
                SearchCriteriaList.Add(tmpCriteria)
            End If

            Dim mCriteria() As Act.Framework.Activities.IActivityFilterCriteria
            ReDim mCriteria(SearchCriteriaList.Count - 1)
            SearchCriteriaList.CopyTo(mCriteria)
            Dim lActList As ActivityList = HostFramework.Activities.GetTaskListItems(SortCriterias, mCriteria, StartDate, EndDate, Act.Framework.Activities.FirstInstanceRestriction.FirstUncompletedFuture, False)
            Return lActList

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Runs the same query as GetActivityListByGuids and then copies the ActivityList into a plain
    ''' Activity array in list order. An empty result gives a zero-length array through an upper
    ''' bound of -1.
    ''' </summary>
    Public Shared Function GetActivitiesByGuids(ByVal HostFramework As ActFramework, ByVal ActivityID() As Guid, ByVal lShowCleared As Boolean) As Activity()

        Try
            Dim StartDate As DateTime = HostFramework.Activities.MIN_SMALL_DATE_TIME
            Dim EndDate As DateTime = HostFramework.Activities.MAX_SMALL_DATE_TIME

            Dim ActivitySortCriteria As ActivityFieldDescriptor = New ActivityFieldDescriptor(ActivityField.StartDate)
            Dim SortCriterias As ActivitySortCriteria = New ActivitySortCriteria(ActivitySortCriteria, System.ComponentModel.ListSortDirection.Ascending)
            Dim tmpCriteria As IActivityFilterCriteria

            Dim SearchCriteriaList As ArrayList = New ArrayList

            tmpCriteria = New ActivityInFilterCriteria(New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.ID), ActivityID)
            SearchCriteriaList.Add(tmpCriteria)
            If lShowCleared = False Then
                tmpCriteria = New Act.Framework.Activities.ActivityComparisonFilterCriteria(New Act.Framework.Activities.ActivityFieldDescriptor(ActivityField.ClearedBy), ComparisonFilterCriteria.Operation.Equals, 0) 'Act.Framework.Activities.ActivityField.ClearedBy
                SearchCriteriaList.Add(tmpCriteria)
            End If

            Dim mCriteria() As Act.Framework.Activities.IActivityFilterCriteria
            ReDim mCriteria(SearchCriteriaList.Count - 1)
            SearchCriteriaList.CopyTo(mCriteria)
            Dim lActList As ActivityList = HostFramework.Activities.GetTaskListItems(SortCriterias, mCriteria, StartDate, EndDate, Act.Framework.Activities.FirstInstanceRestriction.FirstUncompletedFuture, False)

            Dim aryResults(lActList.Count - 1) As Activity
            Dim lCurrentActivity As Activity
            Dim iPos As Integer = 0
            For Each lCurrentActivity In lActList
                aryResults(iPos) = lCurrentActivity
                iPos += 1
            Next
            Return aryResults


        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' The parameter order differs from the five-argument overload above: the dates come before the
    ''' restriction, which is how VB tells the two apart. The date window is the caller's visible
    ''' range, not the full framework range.
    ''' </summary>
    Public Shared Function GetActivityListByGuid(ByVal HostFramework As ActFramework, ByVal ActivityID As Guid, ByVal VisibleStartDate As DateTime, ByVal VisibleEndDate As Date, ByVal iFirstOccuranceRestriction As FirstInstanceRestriction) As ActivityList
        Try
            Dim StartDate As DateTime = VisibleStartDate
            Dim EndDate As DateTime = VisibleEndDate

            Dim ActivitySortCriteria As ActivityFieldDescriptor = New ActivityFieldDescriptor(ActivityField.StartDate)
            Dim SortCriterias As ActivitySortCriteria = New ActivitySortCriteria(ActivitySortCriteria, System.ComponentModel.ListSortDirection.Ascending)
            Dim tmpCriteria As IActivityFilterCriteria

            Dim SearchCriteriaList As ArrayList = New ArrayList
            Dim ActivityIDArray() As Guid = {ActivityID}
            tmpCriteria = New ActivityInFilterCriteria(New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.ID), ActivityIDArray)
            SearchCriteriaList.Add(tmpCriteria)

            tmpCriteria = New Act.Framework.Activities.ActivityComparisonFilterCriteria(New Act.Framework.Activities.ActivityFieldDescriptor(ActivityField.ClearedBy), ComparisonFilterCriteria.Operation.Equals, 0) 'Act.Framework.Activities.ActivityField.ClearedBy
            SearchCriteriaList.Add(tmpCriteria)
            Dim mCriteria() As Act.Framework.Activities.IActivityFilterCriteria
            ReDim mCriteria(SearchCriteriaList.Count - 1)
            SearchCriteriaList.CopyTo(mCriteria)

            Dim ActivityList As ActivityList
            ActivityList = HostFramework.Activities.GetTaskListItems(SortCriterias, mCriteria, StartDate, EndDate, iFirstOccuranceRestriction, False)

            ' When the window, the ClearedBy filter or the restriction leaves nothing, every
            ' instance of the activity is fetched by ID. The fallback has no date or ClearedBy
            ' filter, so it can return occurrences outside the visible range or ones that are
            ' cleared.
            If ActivityList.Count = 0 Then
                ActivityList = HostFramework.Activities.GetActivityInstancesByActivityId(New Guid() {ActivityID})
            End If

            Return ActivityList

        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

End Class
