' Shared helpers that look up Act! activities and the contacts, groups, companies and
' opportunities attached to them. They also turn activity rows from a Janus grid or schedule into
' a contact list. The grid and schedule helpers read each row's "ACTIVITY ActivityId" value,
' reload the activities by that ID, skip private activities the logged-in user does not organize,
' and gather the attached contact keys in an ArrayList. Those keys are resolved with
' GetContactsByID; a reverse lookup instead returns the contacts that are not among them. The
' resulting list can become the application's current contact list when CommonPlugin.ACTAPP is
' set.
Partial Public Class Activities
#Region " GetContacts "
    ''' <summary>
    ''' Copies the key of each ActivityContact held in the activity's ActivityContacts collection
    ''' into a Guid array, then resolves the keys in one GetContactsByID call on the host framework.
    ''' </summary>
    Public Shared Function GetContacts( _
     ByVal HostFramework As Act.Framework.ActFramework, _
     ByVal activity As Act.Framework.Activities.Activity) As Act.Framework.Contacts.ContactList
        Try
            Dim aContacts() As Guid
            ReDim aContacts(activity.ActivityContacts.Count)

            Dim x As Integer = 0
            For Each c As Act.Framework.Activities.ActivityContact In activity.ActivityContacts
                aContacts(x) = c.Key
                x += 1
            Next
            Return HostFramework.Contacts.GetContactsByID(Nothing, aContacts)

        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

#Region " GetGroups "
    ''' <summary>
    ''' Passes straight through to the activity's own GetGroups; HostFramework is not used here.
    ''' </summary>
    Public Shared Function GetGroups( _
     ByVal HostFramework As Act.Framework.ActFramework, _
     ByVal activity As Act.Framework.Activities.Activity) As Act.Framework.Groups.GroupList
        Try
            Return activity.GetGroups
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

#Region " GetCompanies "
    ''' <summary>
    ''' Passes straight through to the activity's own GetCompanies; HostFramework is not used here.
    ''' </summary>
    Public Shared Function GetCompanies( _
     ByVal HostFramework As Act.Framework.ActFramework, _
     ByVal activity As Act.Framework.Activities.Activity) As Act.Framework.Companies.CompanyList
        Try
            Return activity.GetCompanies
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

#Region " GetOpportunities "
    ''' <summary>
    ''' Returns the opportunities attached to the activity, or Nothing when the host version test
    ''' below fails.
    ''' </summary>
    Public Shared Function GetOpportunities( _
     ByVal HostFramework As Act.Framework.ActFramework, _
     ByVal activity As Act.Framework.Activities.Activity) As Act.Framework.Opportunities.OpportunityList
        Try
            Dim OList As Act.Framework.Opportunities.OpportunityList = Nothing
            '        Act v11 does not support opportunities attached to activities, so
            '        check the Act version and return nothing if we are running Act v11
            If System.Reflection.Assembly.GetEntryAssembly().GetName().Version > New System.Version(12, 0, 0, 0) Then
                OList = CallByName(activity, "GetOpportunities", CallType.Method)
            End If
            Return OList
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

#Region " GetCurrentContactsFromGridEx "
    ''' <summary>
    ''' Gathers the contacts of the activity on every grid row and returns them as one list. When
    ''' CommonPlugin.ACTAPP is set, it also makes that list the application's current contact list,
    ''' with no flag to turn that off. Each row's activity is loaded by GetActivityByGuid with
    ''' FirstInstanceWithinWindow, and lIsOrganizers is passed through to it. cUser is not read.
    ''' </summary>
    Public Shared Function GetCurrentContactsFromGridEx( _
     ByVal HostFramework As Act.Framework.ActFramework, _
     ByRef m_grid As Janus.Windows.GridEX.GridEX, _
     ByVal cUser As Act.Framework.Contacts.Contact, _
     ByVal lIsOrganizers As Boolean) As Act.Framework.Contacts.ContactList

        Try
            Dim m_activity As Act.Framework.Activities.Activity
            Dim m_acs As Act.Framework.Activities.ActivityContactCollection
            Dim m As Object = New ArrayList
            ' Every row from 0 to RowCount - 1 is read with no RowType check, so each row's
            ' DataRow must hold an "ACTIVITY ActivityId" value that converts to Guid.
            For r As Integer = 0 To m_grid.RowCount - 1

                Dim r_r As Janus.Windows.GridEX.GridEXRow = m_grid.GetRow(r)
                m_activity = _
                 GetActivityByGuid( _
                  HostFramework, r_r.DataRow.Item("ACTIVITY ActivityId"), _
                        Act.Framework.Activities.FirstInstanceRestriction.FirstInstanceWithinWindow, lIsOrganizers)

                ' Private activities are skipped unless the logged-in user is their organizer. VB
                ' And evaluates both sides, so both properties are read for every activity.
                Dim lAction As Boolean = m_activity.IsPrivate And Not m_activity.IsLoggedUserOrganizer
                If lAction Then Continue For

                ' Contact links come from GetActivityContactsFromDB, not from the ActivityContacts
                ' collection that GetContacts reads.
                m_acs = m_activity.GetActivityContactsFromDB

                For Each c As Act.Framework.Activities.ActivityContact In m_acs
                    ' Keys are appended in arrival order with no de-duplication, so a contact on
                    ' two activities is added twice and both copies reach GetContactsByID.
                    m.add(c.Key)
                Next

            Next r

            ' m.Count - 1 is the upper bound, which gives one slot per collected key. With no keys
            ' the bound is -1 and the array is empty.
            Dim nContacts(m.count - 1) As Guid
            Dim k As Integer = 0

            For Each x As Object In m
                nContacts(k) = x
                k += 1
            Next

            Dim lContacts As Act.Framework.Contacts.ContactList = _
             HostFramework.Contacts.GetContactsByID(Nothing, nContacts)

            ' The UI is left alone when CommonPlugin.ACTAPP is Nothing; the resolved list is still
            ' returned.
            If Not CommonPlugin.ACTAPP Is Nothing Then
                ' The list is installed as the result of a GroupSelected SimpleContactQuery, and
                ' ShowListView then switches the application to the contact list view.
                CommonPlugin.ACTAPP.ApplicationState.SetCurrentContactList(lContacts, New Act.UI.UILookupManager.SimpleContactQuery(Nothing, Act.UI.UILookupManager.SimpleContactQuery.ContactQueryType.GroupSelected), False)
                CommonPlugin.ACTAPP.UIContactManager.ShowListView()
            End If

            Return lContacts

        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

#Region " CreateLookupGridEx "
    ''' <summary>
    ''' Builds a contact list from grid activities: all record rows when AllRows is True, otherwise
    ''' only the selected items. Each row ID goes through GetActivityListByGuid with
    ''' FirstInstanceOnly, and every activity in the returned list adds its contacts. lReverseLookup
    ''' flips the result to the contacts not attached, and SetCurrent decides whether the
    ''' application's current list is replaced.
    ''' </summary>
    Public Shared Function CreateLookupGridEx( _
     ByVal HostFramework As Act.Framework.ActFramework, _
     ByVal SetCurrent As Boolean, ByVal mGrid As Janus.Windows.GridEX.GridEX, ByVal AllRows As Boolean, ByVal lReverseLookup As Boolean) As Act.Framework.Contacts.ContactList
        Try

            Dim m As New ArrayList

            If AllRows Then
                For r As Integer = 0 To mGrid.RowCount - 1
                    Dim r_r As Janus.Windows.GridEX.GridEXRow = mGrid.GetRow(r)
                    ' Only Record rows are expanded. Group headers and other row types are skipped
                    ' before their DataRow is read.
                    If r_r.RowType <> Janus.Windows.GridEX.RowType.Record Then Continue For
                    Dim l_al As Act.Framework.Activities.ActivityList = _
                     GetActivityListByGuid( _
                      HostFramework, r_r.DataRow.Item("ACTIVITY ActivityId"), _
                            Act.Framework.Activities.FirstInstanceRestriction.FirstInstanceOnly)

                    ' GetActivityListByGuid always applies the Cleared = 0 filter, so a cleared
                    ' activity adds no contacts even when its row is shown.
                    For Each a As Act.Framework.Activities.Activity In l_al

                        Dim lAction As Boolean = a.IsPrivate And Not a.IsLoggedUserOrganizer
                        If lAction Then Continue For

                        Dim acs As Act.Framework.Activities.ActivityContactCollection = a.GetActivityContactsFromDB
                        For Each ac As Act.Framework.Activities.ActivityContact In acs
                            m.Add(ac.Key)
                        Next
                    Next
                Next r
            Else
                ' Selected items are visited in the grid's SelectedItems order. RowType is checked
                ' on the selected item, and GetRow supplies the row whose DataRow holds the ID.
                For Each r As Janus.Windows.GridEX.GridEXSelectedItem In mGrid.SelectedItems
                    If r.RowType <> Janus.Windows.GridEX.RowType.Record Then Continue For
                    Dim l_al As Act.Framework.Activities.ActivityList = _
                     GetActivityListByGuid( _
                      HostFramework, r.GetRow.DataRow.Item("ACTIVITY ActivityId"), _
                            Act.Framework.Activities.FirstInstanceRestriction.FirstInstanceOnly)

                    For Each a As Act.Framework.Activities.Activity In l_al

                        Dim lAction As Boolean = a.IsPrivate And Not a.IsLoggedUserOrganizer
                        If lAction Then Continue For

                        Dim acs As Act.Framework.Activities.ActivityContactCollection = a.GetActivityContactsFromDB
                        For Each ac As Act.Framework.Activities.ActivityContact In acs
                            m.Add(ac.Key)
                        Next
                    Next
                Next
            End If

            Dim nContacts As Act.Framework.Contacts.ContactList

            ' Forward lookup: the gathered keys, duplicates included, are copied into a Guid array
            ' with one slot per key and resolved in a single call.
            If Not lReverseLookup Then
                Dim nContactsGuid(m.Count - 1) As Guid
                Dim k As Integer = 0
                For Each x As Object In m
                    nContactsGuid(k) = x
                    k += 1
                Next

                nContacts = HostFramework.Contacts.GetContactsByID(Nothing, nContactsGuid)
            Else
                ' Reverse lookup loads all contacts with GetContacts(Nothing) and keeps each one
                ' whose ID is not among the gathered keys. For example, contacts A, B and C with
                ' keys {B} fill slots 0 and 1 with A and C. The scan is linear, so the work grows
                ' with contacts times keys.
                Dim _mainContacts() As Guid
                Dim _contacts As Act.Framework.Contacts.ContactList = HostFramework.Contacts.GetContacts(Nothing)
                ReDim _mainContacts(_contacts.Count)
                Dim _k As Integer = 0
                For Each _c As Act.Framework.Contacts.Contact In _contacts
                    Dim _found As Boolean = False

                    For Each x As Object In m
                        ' x is an Object holding a boxed Guid, so this = is a late-bound
                        ' comparison against the contact's ID.
                        If x = _c.ID Then
                            _found = True
                            Exit For
                        End If
                    Next

                    If Not _found Then
                        _mainContacts(_k) = _c.ID
                        _k += 1
                    End If
                Next

                nContacts = HostFramework.Contacts.GetContactsByID(Nothing, _mainContacts)
            End If

            ' With SetCurrent False the list is only returned, and the UI is not touched.
            If SetCurrent Then
                If Not CommonPlugin.ACTAPP Is Nothing Then
                    CommonPlugin.ACTAPP.ApplicationState.SetCurrentContactList(nContacts, New Act.UI.UILookupManager.SimpleContactQuery(Nothing, Act.UI.UILookupManager.SimpleContactQuery.ContactQueryType.GroupSelected), False)
                    CommonPlugin.ACTAPP.UIContactManager.ShowListView()
                End If
            End If

            Return nContacts
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

#Region " GetCreateLookupSchedule "
    ''' <summary>
    ''' Does the same lookup as CreateLookupGridEx, but reads only the schedule's selected
    ''' appointments, taking each ID through GetValue("ACTIVITY ActivityId"). There is no all-rows
    ''' mode and no RowType check.
    ''' </summary>
    Public Shared Function GetCreateLookupSchedule( _
     ByVal HostFramework As Act.Framework.ActFramework, _
     ByVal SetCurrent As Boolean, ByVal m_schedule As Janus.Windows.Schedule.Schedule, ByVal lReverseLookup As Boolean) As Act.Framework.Contacts.ContactList
        Try

            Dim m As New ArrayList

            For Each a_a As Janus.Windows.Schedule.ScheduleAppointment In m_schedule.SelectedAppointments
                Dim l_al As Act.Framework.Activities.ActivityList = _
                 GetActivityListByGuid( _
                  HostFramework, a_a.GetValue("ACTIVITY ActivityId"), _
                        Act.Framework.Activities.FirstInstanceRestriction.FirstInstanceOnly)

                For Each a As Act.Framework.Activities.Activity In l_al

                    Dim lAction As Boolean = a.IsPrivate And Not a.IsLoggedUserOrganizer
                    If lAction Then Continue For

                    Dim acs As Act.Framework.Activities.ActivityContactCollection = a.GetActivityContactsFromDB
                    For Each ac As Act.Framework.Activities.ActivityContact In acs
                        m.Add(ac.Key)
                    Next
                Next
            Next

            Dim nContacts As Act.Framework.Contacts.ContactList

            ' These forward and reverse branches repeat those in CreateLookupGridEx line for line,
            ' so a change to either should be made in both.
            If Not lReverseLookup Then
                Dim nContactsGuid(m.Count - 1) As Guid
                Dim k As Integer = 0
                For Each x As Object In m
                    nContactsGuid(k) = x
                    k += 1
                Next

                nContacts = HostFramework.Contacts.GetContactsByID(Nothing, nContactsGuid)
            Else
                Dim _mainContacts() As Guid
                Dim _contacts As Act.Framework.Contacts.ContactList = HostFramework.Contacts.GetContacts(Nothing)
                ReDim _mainContacts(_contacts.Count)
                Dim _k As Integer = 0
                For Each _c As Act.Framework.Contacts.Contact In _contacts
                    Dim _found As Boolean = False

                    For Each x As Object In m
                        If x = _c.ID Then
                            _found = True
                            Exit For
                        End If
                    Next

                    If Not _found Then
                        _mainContacts(_k) = _c.ID
                        _k += 1
                    End If
                Next
                nContacts = HostFramework.Contacts.GetContactsByID(Nothing, _mainContacts)
            End If
            If SetCurrent Then
                If Not CommonPlugin.ACTAPP Is Nothing Then
                    CommonPlugin.ACTAPP.ApplicationState.SetCurrentContactList(nContacts, New Act.UI.UILookupManager.SimpleContactQuery(Nothing, Act.UI.UILookupManager.SimpleContactQuery.ContactQueryType.GroupSelected), False)
                    CommonPlugin.ACTAPP.UIContactManager.ShowListView()
                End If
            End If

            Return nContacts
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

#Region " GetActivityListByGuid "
    ''' <summary>
    ''' Convenience overload that passes a fixed, very wide start and end DateTime pair to the
    ''' five-argument overload.
    ''' </summary>
    Public Shared Function GetActivityListByGuid( _
     ByVal HostFramework As Act.Framework.ActFramework, _
     ByVal ActivityID As Guid, _
     ByVal FirstOccuranceRestriction As Act.Framework.Activities.FirstInstanceRestriction) As Act.Framework.Activities.ActivityList
        ' This overload searches the widest date window, so the ID and cleared filters alone
        ' decide the result.
        Dim dtS As DateTime = New DateTime(1753, 1, 1, 0, 0, 0)
        Dim dtE As DateTime = New DateTime(9999, 1, 1, 23, 59, 59)
        Return GetActivityListByGuid(HostFramework, ActivityID, FirstOccuranceRestriction, dtS, dtE)
    End Function

    ''' <summary>
    ''' Queries task-list items that match one activity ID and have Cleared = 0, sorted ascending by
    ''' Subject, between StartDate and EndDate. FirstOccuranceRestriction goes straight to
    ''' GetTaskListItems, so callers decide how recurring instances are picked and must iterate the
    ''' returned list. No Try block wraps the short overload, so its exceptions surface through this
    ''' one.
    ''' </summary>
    Public Shared Function GetActivityListByGuid( _
     ByVal HostFramework As Act.Framework.ActFramework, _
     ByVal ActivityID As Guid, _
     ByVal FirstOccuranceRestriction As Act.Framework.Activities.FirstInstanceRestriction, _
     ByVal StartDate As Date, _
     ByVal EndDate As Date) As Act.Framework.Activities.ActivityList
        Try
            Dim aSort As Act.Framework.Activities.ActivityFieldDescriptor = _
              New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.Subject)
            Dim m_sort As Act.Framework.Activities.ActivitySortCriteria = _
              New Act.Framework.Activities.ActivitySortCriteria(aSort, System.ComponentModel.ListSortDirection.Ascending)

            Dim mFilters As New ArrayList

            ' The single ID is wrapped in a one-element array because ActivityInFilterCriteria
            ' takes a set of values.
            Dim gID() As Guid = {ActivityID}
            Dim c_in As Act.Framework.Activities.ActivityInFilterCriteria = _
             New Act.Framework.Activities.ActivityInFilterCriteria( _
             New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.ActivityId), _
                gID)
            mFilters.Add(c_in)

            ' Comparing Cleared with 0 keeps only activities that are not cleared. Here the filter
            ' is unconditional, unlike in the multi-ID helpers.
            Dim c_comp As New Act.Framework.Activities.ActivityComparisonFilterCriteria( _
             New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.Cleared), _
              Act.Framework.ComparisonFilterCriteria.Operation.Equal, 0)
            mFilters.Add(c_comp)

            ' Upper bound Count - 1 sizes the typed array to the collected criteria, and CopyTo
            ' fills it in insertion order: the ID filter first, then Cleared.
            Dim filters(mFilters.Count - 1) As Act.Framework.Activities.IActivityFilterCriteria
            mFilters.CopyTo(filters)

            Dim lActs As Act.Framework.Activities.ActivityList = _
            HostFramework.Activities.GetTaskListItems(m_sort, filters, StartDate, EndDate, FirstOccuranceRestriction, False)

            Return lActs
        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region

#Region " GetActivityListByGuids "
    ''' <summary>
    ''' Multi-ID form of the query: one In filter over the whole array, plus the Cleared = 0 filter
    ''' only when lShowCleared is False. It searches the same wide date range with
    ''' FirstInstanceWithinWindow and returns the ActivityList unchanged.
    ''' </summary>
    Public Shared Function GetActivityListByGuids( _
     ByVal HostFramework As Act.Framework.ActFramework, _
     ByVal ActivityID() As Guid, ByVal lShowCleared As Boolean) As Act.Framework.Activities.ActivityList
        Try
            Dim dtS As DateTime = New DateTime(1753, 1, 1, 0, 0, 0)
            Dim dtE As DateTime = New DateTime(9999, 1, 1, 23, 59, 59)

            Dim aSort As Act.Framework.Activities.ActivityFieldDescriptor = _
              New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.Subject)
            Dim m_sort As Act.Framework.Activities.ActivitySortCriteria = _
              New Act.Framework.Activities.ActivitySortCriteria(aSort, System.ComponentModel.ListSortDirection.Ascending)

            Dim mFilters As New ArrayList

            ' Array assignment copies the reference, so gID is the caller's array itself.
            Dim gID() As Guid = ActivityID
            Dim c_in As Act.Framework.Activities.ActivityInFilterCriteria = _
             New Act.Framework.Activities.ActivityInFilterCriteria( _
             New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.ActivityId), _
                gID)
            mFilters.Add(c_in)

            ' For example, lShowCleared True gives a filter array of one element (the ID filter),
            ' and False gives two.
            If Not lShowCleared Then
                Dim c_comp As New Act.Framework.Activities.ActivityComparisonFilterCriteria( _
                 New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.Cleared), _
                  Act.Framework.ComparisonFilterCriteria.Operation.Equal, 0)
                mFilters.Add(c_comp)
            End If

            Dim filters(mFilters.Count - 1) As Act.Framework.Activities.IActivityFilterCriteria
            mFilters.CopyTo(filters)

            Dim lActs As Act.Framework.Activities.ActivityList = _
            HostFramework.Activities.GetTaskListItems( _
            m_sort, filters, dtS, dtE, _
            Act.Framework.Activities.FirstInstanceRestriction.FirstInstanceWithinWindow, False)

            Return lActs
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

#Region " GetActivitiesByGuids "
    ''' <summary>
    ''' Runs the same query as GetActivityListByGuids, then copies the ActivityList into a plain
    ''' Activity array in enumeration order.
    ''' </summary>
    Public Shared Function GetActivitiesByGuids( _
     ByVal HostFramework As Act.Framework.ActFramework, _
     ByVal ActivityID() As Guid, ByVal lShowCleared As Boolean) As Act.Framework.Activities.Activity()
        Try
            Dim dtS As DateTime = New DateTime(1753, 1, 1, 0, 0, 0)
            Dim dtE As DateTime = New DateTime(9999, 1, 1, 23, 59, 59)

            Dim aSort As Act.Framework.Activities.ActivityFieldDescriptor = _
              New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.Subject)
            Dim m_sort As Act.Framework.Activities.ActivitySortCriteria = _
              New Act.Framework.Activities.ActivitySortCriteria(aSort, System.ComponentModel.ListSortDirection.Ascending)

            Dim mFilters As New ArrayList

            Dim gID() As Guid = ActivityID
            Dim c_in As Act.Framework.Activities.ActivityInFilterCriteria = _
             New Act.Framework.Activities.ActivityInFilterCriteria( _
             New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.ActivityId), _
                gID)
            mFilters.Add(c_in)

            If Not lShowCleared Then
                Dim c_comp As New Act.Framework.Activities.ActivityComparisonFilterCriteria( _
                 New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.Cleared), _
                  Act.Framework.ComparisonFilterCriteria.Operation.Equal, 0)
                mFilters.Add(c_comp)
            End If

            Dim filters(mFilters.Count - 1) As Act.Framework.Activities.IActivityFilterCriteria
            mFilters.CopyTo(filters)

            Dim lActs As Act.Framework.Activities.ActivityList = _
            HostFramework.Activities.GetTaskListItems( _
            m_sort, filters, dtS, dtE, _
            Act.Framework.Activities.FirstInstanceRestriction.FirstInstanceWithinWindow, False)
            ' Upper bound Count - 1 gives one slot per activity. An empty result produces a
            ' zero-length array, not Nothing.
            Dim aList(lActs.Count - 1) As Act.Framework.Activities.Activity
            Dim x As Integer = 0
            For Each a As Act.Framework.Activities.Activity In lActs
                aList(x) = a
                x += 1
            Next

            Return aList
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

End Class
