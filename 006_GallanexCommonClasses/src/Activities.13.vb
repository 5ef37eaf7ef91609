' Shared helpers on the Activities partial class that turn Act! activities, activity templates,
' grid rows and schedule appointments into framework lists of contacts, groups, companies,
' opportunities or activities. The grid and schedule lookups read the "ACTIVITY ActivityId" value
' of each chosen row or appointment and fetch the matching activities, mostly through
' GetActivityListByGuid. They skip private activities the logged-in user does not organize, gather
' attendee keys from the database and resolve them in one GetContactsByID call. Reverse lookup
' instead returns every contact that is not among those keys, and the result can be made the UI's
' current contact list. The activity queries share one pattern: a ParentActivityID filter, an
' optional uncompleted-only filter, ascending sort on ActivityId and the framework's full
' small-date range.
#Region " Imports "

Imports Gallanex.Common.Utilities.Paths
Imports Gallanex.Common.Utilities.Strings
Imports Gallanex.UI.MailMerge
Imports Gallanex.UI.Designer
Imports Gallanex.Common.Components
Imports Act.UI
Imports Janus.Windows.GridEX
Imports Act.UI.Toolbar
Imports Gallanex.Forms
Imports Gallanex.Documents
Imports Gallanex.Common.Documents.Word
Imports Act.Framework.ComparisonFilterCriteria
Imports Act.Framework.Stakeholders
Imports Act.Framework.Activities
Imports System.ComponentModel
Imports System.Reflection
Imports System.Collections.Generic
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Groups
Imports Act.Framework.MutableEntities
Imports Act.Shared.Collections
Imports Act.Framework.Companies
Imports Act.Framework.Opportunities
Imports Gallanex.Tools.Utilities
Imports Gallanex.Tools.Email
Imports Gallanex.WindowsApp.My.Resources
Imports Gallanex.Utilities.PDF
Imports Gallanex.Payroll
Imports Gallanex.Utilities.Xml

Imports DevExpress.XtraRichEdit

#End Region

Partial Public Class Activities

#Region " Properties "



#End Region

#Region " Functions"


#Region "GetStakeHolders"

    ''' <summary>
    ''' Collects the key of each contact on the template into a Guid array in enumeration order and
    ''' resolves them all with a single GetContactsByID call. HostFramework supplies the contact
    ''' store and the template supplies only the keys. A template with no contacts gives an upper
    ''' bound of -1, which in VB is a zero-length array, so the lookup still runs with no IDs.
    ''' </summary>
    Public Shared Function GetContacts(ByVal HostFramework As ActFramework, ByVal ActivityTemplate As Act.Framework.Activities.ActivityTemplate) As Act.Framework.Contacts.ContactList


        Try
            ' VB array bounds are upper bounds, so this array has Count() slots, all filled by
            ' the loop.
            Dim ContactsOrderedSame(ActivityTemplate.ActivityContacts.Count() - 1) As Guid
            Dim activityContact As ActivityContact
            Dim iCount As Integer = 0

            For Each activityContact In ActivityTemplate.ActivityContacts
                ContactsOrderedSame(iCount) = activityContact.Key
                iCount = iCount + 1
            Next

            ' The first argument is passed as Nothing, and the Guid array keeps the order in which
            ' the template listed its contacts.
            Return HostFramework.Contacts.GetContactsByID(Nothing, ContactsOrderedSame)

        Catch ex As Exception
            Throw (ex)

        End Try

    End Function

    ''' <summary>
    ''' Delegates entirely to the template's own GetGroups. HostFramework is accepted to keep the
    ''' signature parallel with GetContacts, but it is not read here.
    ''' </summary>
    Public Shared Function GetGroups(ByVal HostFramework As ActFramework, ByVal ActivityTemplate As Act.Framework.Activities.ActivityTemplate) As Act.Framework.Groups.GroupList


        Try
            Return ActivityTemplate.GetGroups()

        Catch ex As Exception
            Throw (ex)
        End Try


    End Function

    ''' <summary>
    ''' Like GetGroups, this returns the template's own company list, and HostFramework goes unused.
    ''' </summary>
    Public Shared Function GetCompanies(ByVal HostFramework As ActFramework, ByVal ActivityTemplate As Act.Framework.Activities.ActivityTemplate) As Act.Framework.Companies.CompanyList


        Try
            Return ActivityTemplate.GetCompanies()

        Catch ex As Exception
            Throw (ex)
        End Try

    End Function


    Public Shared Function GetOpportunities(ByVal HostFramework As ActFramework, ByVal ActivityTemplate As Act.Framework.Activities.ActivityTemplate) As Act.Framework.Opportunities.OpportunityList

        Dim lOpportunities As OpportunityList = Nothing

        Try

            If Assembly.GetEntryAssembly.GetName.Version > New Version(12, 0, 0, 0) Then
                ' CallByName invokes GetOpportunities by name through late binding, so the method
                ' is found on the object's run-time type rather than being bound at compile time.
                lOpportunities = CallByName(ActivityTemplate, "GetOpportunities", CallType.Method)
            End If


            Return lOpportunities

        Catch ex As Exception
            Throw (ex)

        End Try

    End Function

    ''' <summary>
    ''' Activity overload of GetContacts with the same steps as the template version. The keys come
    ''' from the activity's in-memory ActivityContacts collection, whereas the grid and schedule
    ''' methods below call GetActivityContactsFromDB.
    ''' </summary>
    Public Shared Function GetContacts(ByVal HostFramework As ActFramework, ByVal activity As Act.Framework.Activities.Activity) As Act.Framework.Contacts.ContactList

        Dim contactsArray() As Guid
        Dim contactList As Act.Framework.Contacts.ContactList

        Try
            ' As in the template overload, this is an upper bound, giving Count() slots.
            ReDim contactsArray(activity.ActivityContacts.Count() - 1)
            Dim activityContact As ActivityContact
            Dim iCount As Integer = 0

            ' iCount advances in step with the enumeration. For example, three contacts fill slots
            ' 0, 1 and 2, which exactly matches the upper bound of Count() - 1 = 2.
            For Each activityContact In activity.ActivityContacts
                contactsArray(iCount) = activityContact.Key
                iCount = iCount + 1
            Next

            'place contacts into list
            contactList = HostFramework.Contacts.GetContactsByID(Nothing, contactsArray)

            'return list to user
            Return contactList

        Catch ex As Exception
            Throw (ex)
        End Try

    End Function

    ''' <summary>
    ''' Delegates to the activity's own GetGroups; HostFramework is not read.
    ''' </summary>
    Public Shared Function GetGroups(ByVal HostFramework As ActFramework, ByVal activity As Act.Framework.Activities.Activity) As Act.Framework.Groups.GroupList


        Try
            Return activity.GetGroups()

        Catch ex As Exception
            Throw (ex)

        End Try

    End Function

    ''' <summary>
    ''' Delegates to the activity's own GetCompanies; HostFramework is not read.
    ''' </summary>
    Public Shared Function GetCompanies(ByVal HostFramework As ActFramework, ByVal activity As Act.Framework.Activities.Activity) As Act.Framework.Companies.CompanyList


        Try
            Return activity.GetCompanies()

        Catch ex As Exception
            Throw (ex)

        End Try

    End Function

    Public Shared Function GetOpportunities(ByVal HostFramework As ActFramework, ByVal activity As Act.Framework.Activities.Activity) As Act.Framework.Opportunities.OpportunityList

        Dim lOpportunities As OpportunityList = Nothing

        Try

            If Assembly.GetEntryAssembly.GetName.Version > New Version(12, 0, 0, 0) Then
                lOpportunities = CallByName(activity, "GetOpportunities", CallType.Method)
            End If

            Return lOpportunities

        Catch ex As Exception
            Throw (ex)

        End Try

    End Function

    ''' <summary>
    ''' Walks every record row of the grid and loads each row's activity through GetActivityByGuid,
    ''' passing FirstInstanceRestriction.All and lIsOrganizers. It gathers the attendee keys of each
    ''' activity the user may see and resolves them into one ContactList. Unlike CreateLookupGridEx,
    ''' it always switches the UI to the contact list view and makes the result current, so every
    ''' call changes what the user sees. cUser is not read.
    ''' </summary>
    Public Shared Function GetCurrentContactsFromGridEx(ByRef HostApplication As Act.UI.ActApplication, ByVal HostFramework As ActFramework, ByRef m_grid As Janus.Windows.GridEX.GridEX, ByVal cUser As Contact, ByVal lIsOrganizers As Boolean) As Act.Framework.Contacts.ContactList


        Try

            Dim lActivity As Activity
            Dim lContactCollection As ActivityContactCollection
            Dim lActivityContact As ActivityContact
            Dim lMemberListGrid = New ArrayList
            Dim m_gridExRow As GridEXRow

            ' Covers all rows, selected or not. Rows whose RowType is not Record are skipped, and
            ' an empty grid leaves the key list empty.
            For i = 0 To m_grid.RowCount - 1
                m_gridExRow = m_grid.GetRow(i)
                If m_gridExRow.RowType <> RowType.Record Then Continue For
                lActivity = Activities.GetActivityByGuid(HostFramework, m_gridExRow.DataRow("ACTIVITY ActivityId"), Act.Framework.Activities.FirstInstanceRestriction.All, lIsOrganizers)

                ' The If branch is intentionally empty: a private activity is skipped unless the
                ' logged-in user is its organizer, so its attendees never reach the list. And does
                ' not short-circuit, so both properties are evaluated.
                If lActivity.IsPrivate And Not (lActivity.IsLoggedUserOrganizer) Then
                Else

                    ' This is one database round trip per visible activity, so the cost grows with
                    ' the number of record rows.
                    lContactCollection = lActivity.GetActivityContactsFromDB() 'make a call to the DB... remember.

                    For Each lActivityContact In lContactCollection

                        ' Keys are not de-duplicated, so a contact who attends two listed
                        ' activities is added twice.
                        lMemberListGrid.add(lActivityContact.Key)

                    Next


                End If

            Next

            ' The boxed entries in the ArrayList are copied into a typed Guid array of exactly
            ' Count slots. Each entry is converted to Guid on assignment.
            Dim Officers(lMemberListGrid.count() - 1) As Guid
            Dim iCount As Integer = 0
            Dim objOfficerDetail As New Object
            For Each objOfficerDetail In lMemberListGrid

                Officers(iCount) = objOfficerDetail

                iCount = iCount + 1

            Next


            Dim lMemberGroup As Act.Framework.Contacts.ContactList
            lMemberGroup = HostFramework.Contacts.GetContactsByID(Nothing, Officers)

            ' The list view is shown before the new list is set current, and the list built above
            ' becomes the contact list the user works with.
            HostApplication.UIContactManager.ShowListView()
            Contacts.SetCurrentContactList(HostApplication, lMemberGroup)


            Return lMemberGroup

        Catch ex As Exception
            Throw (ex)

        End Try

    End Function

    ''' <summary>
    ''' Builds a contact list from activities in the grid. AllRows chooses between every record row
    ''' and only the selected items. Each row's ActivityId is expanded through GetActivityListByGuid
    ''' into its uncompleted activities, the private-activity rule filters them, and their attendee
    ''' keys are gathered. The keys are then resolved directly, or inverted when lReverseLookup is
    ''' set. SetCurrent decides whether the UI is updated.
    ''' </summary>
    Public Shared Function CreateLookupGridEx(ByRef HostApplication As Act.UI.ActApplication, ByVal HostFramework As ActFramework, ByVal SetCurrent As Boolean, ByVal mGrid As Janus.Windows.GridEX.GridEX, ByVal AllRows As Boolean, ByVal lReverseLookup As Boolean) As Act.Framework.Contacts.ContactList


        Try

            Dim lActivity As Activity
            Dim lActivityList As ActivityList
            Dim lContactCollection As ActivityContactCollection
            Dim lActivityContact As ActivityContact
            Dim lMemberListGrid = New ArrayList
            Dim m_gridEX_row As GridEXRow
            Dim m_gridEX_item As GridEXSelectedItem

            If AllRows Then
                For i = 0 To mGrid.RowCount - 1
                    m_gridEX_row = mGrid.GetRow(i)
                    If m_gridEX_row.RowType = RowType.Record Then
                        ' GetActivityListByGuid matches on ParentActivityID and keeps only
                        ' activities whose Completed value is 0. A single row can therefore yield
                        ' zero, one or several activities, and each is checked separately in the
                        ' inner loop.
                        lActivityList = Activities.GetActivityListByGuid(HostFramework, m_gridEX_row.DataRow("ACTIVITY ActivityId"), Act.Framework.Activities.FirstInstanceRestriction.First)
                        ' Modified on 31 Dec 2005 for Task 633
                        For Each lActivity In lActivityList
                            If lActivity.IsPrivate And Not (lActivity.IsLoggedUserOrganizer) Then

                            Else

                                lContactCollection = lActivity.GetActivityContactsFromDB() 'make a call to the DB... remember.

                                For Each lActivityContact In lContactCollection
                                    lMemberListGrid.add(lActivityContact.Key)

                                Next

                            End If

                            ' End of Modification Task 633
                        Next
                    End If

                Next

            Else
                ' This path does the same per-activity work as the AllRows path, but only for the
                ' selected items. The activity ID is read from each item's row through GetRow.
                For Each m_gridEX_item In mGrid.SelectedItems
                    If m_gridEX_item.RowType = RowType.Record Then
                        lActivityList = Activities.GetActivityListByGuid(HostFramework, m_gridEX_item.GetRow.DataRow("ACTIVITY ActivityId"), Act.Framework.Activities.FirstInstanceRestriction.First)
                        ' Modified on 31 Dec 2005 for Task 633
                        For Each lActivity In lActivityList
                            If lActivity.IsPrivate And Not (lActivity.IsLoggedUserOrganizer) Then

                            Else

                                lContactCollection = lActivity.GetActivityContactsFromDB() 'make a call to the DB... remember.

                                For Each lActivityContact In lContactCollection

                                    lMemberListGrid.add(lActivityContact.Key)

                                Next

                            End If
                            ' End of Modification Task 633
                        Next
                    End If
                Next

            End If

            Dim lMemberGroup As Act.Framework.Contacts.ContactList

            ' Direct lookup: the gathered keys, duplicates included, are resolved as they stand.
            If lReverseLookup = False Then
                Dim Officers(lMemberListGrid.Count - 1) As Guid

                Dim iCount As Integer = 0
                Dim objOfficerDetail As New Object
                For Each objOfficerDetail In lMemberListGrid

                    Officers(iCount) = objOfficerDetail
                    iCount = iCount + 1

                Next

                lMemberGroup = HostFramework.Contacts.GetContactsByID(Nothing, Officers)

            Else
                ' Reverse lookup loads every contact and keeps those whose ID is absent from the
                ' gathered keys. For example, if the contacts are A, B and C and the activities
                ' list only B, then A and C go to slots 0 and 1. Each contact is compared by a
                ' linear scan, so 1,000 contacts and 50 keys cost up to 50,000 comparisons.
                Dim lAllMemberList As Act.Framework.Contacts.ContactList = HostFramework.Contacts.GetContacts(Nothing)
                Dim lAllMemberGuidList(lAllMemberList.Count) As Guid
                ' iAllMemberCount is the next free slot, and it ends as the number of non-member
                ' IDs written.
                Dim iAllMemberCount As Integer = 0
                For Each lContact As Contact In lAllMemberList
                    Dim IsAMember As Boolean = False
                    For Each lGuid As Guid In lMemberListGrid
                        If lGuid = lContact.ID Then
                            IsAMember = True
                            Exit For
                        End If
                    Next

                    If Not IsAMember Then
                        lAllMemberGuidList(iAllMemberCount) = lContact.ID
                        iAllMemberCount = iAllMemberCount + 1
                    End If

                Next
                lMemberGroup = HostFramework.Contacts.GetContactsByID(Nothing, lAllMemberGuidList)

            End If

            ' When SetCurrent is False, the list is returned without touching the UI.
            If SetCurrent Then
                HostApplication.UIContactManager.ShowListView()
                Contacts.SetCurrentContactList(HostApplication, lMemberGroup)

            End If

            Return lMemberGroup

        Catch ex As Exception
            Throw (ex)

        End Try

    End Function


    ''' <summary>
    ''' Schedule counterpart of CreateLookupGridEx. It reads "ACTIVITY ActivityId" from each
    ''' selected appointment through GetValue and applies the same expansion, private-activity rule,
    ''' direct or reverse lookup and optional UI update. Only selected appointments are used; there
    ''' is no all-rows option and no row-type check.
    ''' </summary>
    Public Shared Function GetCreateLookupSchedule(ByRef HostApplication As Act.UI.ActApplication, ByVal HostFramework As ActFramework, ByVal SetCurrent As Boolean, ByVal m_schedule As Janus.Windows.Schedule.Schedule, ByVal lReverseLookup As Boolean) As Act.Framework.Contacts.ContactList


        Try

            Dim m_scheduleAppointment As Janus.Windows.Schedule.ScheduleAppointment
            Dim lActivity As Activity
            Dim lActivityList As ActivityList
            Dim lContactCollection As ActivityContactCollection
            Dim lActivityContact As ActivityContact
            Dim lMemberListGrid = New ArrayList


            For Each m_scheduleAppointment In m_schedule.SelectedAppointments

                ' Each appointment's ID is expanded to its uncompleted matching activities with
                ' FirstInstanceRestriction.First, exactly as in the grid lookup.
                lActivityList = Activities.GetActivityListByGuid(HostFramework, m_scheduleAppointment.GetValue("ACTIVITY ActivityId"), Act.Framework.Activities.FirstInstanceRestriction.First)

                For Each lActivity In lActivityList

                    ' Private activities are skipped unless the logged-in user organizes them, so
                    ' their attendees stay out of the result and, in reverse lookup, remain
                    ' eligible as non-members.
                    If lActivity.IsPrivate And Not (lActivity.IsLoggedUserOrganizer) Then
                    Else
                        lContactCollection = lActivity.GetActivityContactsFromDB() 'make a call to the DB... remember.

                        For Each lActivityContact In lContactCollection
                            lMemberListGrid.add(lActivityContact.Key)
                        Next
                    End If
                Next

            Next

            Dim lMemberGroup As Act.Framework.Contacts.ContactList

            ' Direct lookup resolves every gathered key, including repeats from shared attendees.
            If lReverseLookup = False Then
                Dim Officers(lMemberListGrid.Count - 1) As Guid

                Dim iCount As Integer = 0
                Dim objOfficerDetail As New Object
                For Each objOfficerDetail In lMemberListGrid

                    Officers(iCount) = objOfficerDetail
                    iCount = iCount + 1

                Next

                lMemberGroup = HostFramework.Contacts.GetContactsByID(Nothing, Officers)

            Else
                ' Inverts the membership test in the same way as the grid version: every contact
                ' is scanned, and only IDs missing from the gathered keys are written, packed from
                ' slot 0 upward.
                Dim lAllMemberList As Act.Framework.Contacts.ContactList = HostFramework.Contacts.GetContacts(Nothing)
                Dim lAllMemberGuidList(lAllMemberList.Count) As Guid
                Dim iAllMemberCount As Integer = 0
                For Each lContact As Contact In lAllMemberList
                    Dim IsAMember As Boolean = False
                    For Each lGuid As Guid In lMemberListGrid
                        If lGuid = lContact.ID Then
                            IsAMember = True
                            Exit For
                        End If
                    Next
                    If Not IsAMember Then
                        lAllMemberGuidList(iAllMemberCount) = lContact.ID
                        iAllMemberCount = iAllMemberCount + 1
                    End If

                Next
                lMemberGroup = HostFramework.Contacts.GetContactsByID(Nothing, lAllMemberGuidList)

            End If

            ' The UI is changed only on request; the list view is shown before the list is made
            ' current.
            If SetCurrent Then
                HostApplication.UIContactManager.ShowListView()
                Contacts.SetCurrentContactList(HostApplication, lMemberGroup)

            End If

            Return lMemberGroup


        Catch ex As Exception
            Throw (ex)

        End Try

    End Function


    ''' <summary>
    ''' Convenience overload with no Try block. It spans the framework's MIN_SMALL_DATE_TIME to
    ''' MAX_SMALL_DATE_TIME, so the date window never narrows the search, and then delegates to the
    ''' five-argument overload.
    ''' </summary>
    Public Shared Function GetActivityListByGuid(ByVal HostFramework As ActFramework, ByVal ActivityID As Guid, ByVal FirstOccuranceRestriction As Act.Framework.Activities.FirstInstanceRestriction) As Act.Framework.Activities.ActivityList

        Dim StartDate As Date = HostFramework.Activities.MIN_SMALL_DATE_TIME
        Dim EndDate As Date = HostFramework.Activities.MAX_SMALL_DATE_TIME

        Return GetActivityListByGuid(HostFramework, ActivityID, FirstOccuranceRestriction, StartDate, EndDate)


    End Function


    ''' <summary>
    ''' Queries task-list items for one ID. Results are sorted ascending by ActivityId and filtered
    ''' to activities whose ParentActivityID equals the given ID and whose Completed value is 0.
    ''' There is no show-cleared switch here, so completed activities are always excluded, unlike in
    ''' the multi-ID variants below.
    ''' </summary>
    Public Shared Function GetActivityListByGuid(ByVal HostFramework As ActFramework, ByVal ActivityID As Guid, ByVal FirstOccuranceRestriction As Act.Framework.Activities.FirstInstanceRestriction, ByVal StartDate As Date, ByVal EndDate As Date) As Act.Framework.Activities.ActivityList

        Try
            Dim lActivityList As ActivityList

            Dim ActivityFieldDescriptor As ActivityFieldDescriptor = New ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.ActivityId)
            Dim ActivitySortCriteria As ActivitySortCriteria = New ActivitySortCriteria(ActivityFieldDescriptor, ListSortDirection.Ascending)

            Dim filterCriteriaList = New ArrayList()

            'Checks the Activity IDS in filter Critria
            Dim inGuidCollection = New Guid() {ActivityID}
            ' The In filter receives a one-element array and matches on ParentActivityID rather
            ' than ActivityId.
            Dim ProjectCollectionCriteria1 As ActivityInFilterCriteria = New ActivityInFilterCriteria(New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.ParentActivityID), inGuidCollection)
            filterCriteriaList.Add(ProjectCollectionCriteria1)

            ' The comparison filter keeps only rows whose Completed field equals 0. Both filters
            ' are passed together in the criteria array.
            Dim pComparisonFilterCriteria As New Act.Framework.Activities.ActivityComparisonFilterCriteria(New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.Completed), Act.Framework.ComparisonFilterCriteria.Operation.EqualTo, 0)
            filterCriteriaList.Add(pComparisonFilterCriteria)

            'Create the criterion type array as required by the IActivities interface:
            Dim filterCriteria(filterCriteriaList.Count - 1) As Act.Framework.Activities.IActivityFilterCriteria
            ' The array is sized to the list, which here always holds two criteria.
            filterCriteriaList.CopyTo(filterCriteria)

            ' The caller's date window and FirstOccuranceRestriction are passed through unchanged;
            ' the final argument is False.
            lActivityList = HostFramework.Activities.GetTaskListItems(ActivitySortCriteria, filterCriteria, StartDate, EndDate, FirstOccuranceRestriction, False)


            Return lActivityList

        Catch ex As Exception
            Throw (ex)

        End Try


    End Function

    ''' <summary>
    ''' Multi-ID version of the query. It always uses FirstInstanceRestriction.All and the full
    ''' small-date range. When lShowCleared is True the Completed filter is left out, so completed
    ''' activities are returned as well.
    ''' </summary>
    Public Shared Function GetActivityListByGuids(ByVal HostFramework As ActFramework, ByVal ActivityID() As Guid, ByVal lShowCleared As Boolean) As Act.Framework.Activities.ActivityList


        Try

            Dim StartDate As Date = HostFramework.Activities.MIN_SMALL_DATE_TIME
            Dim EndDate As Date = HostFramework.Activities.MAX_SMALL_DATE_TIME
            Dim lActivityList As ActivityList

            Dim ActivityFieldDescriptor As ActivityFieldDescriptor = New ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.ActivityId)
            Dim ActivitySortCriteria As ActivitySortCriteria = New ActivitySortCriteria(ActivityFieldDescriptor, ListSortDirection.Ascending)

            Dim filterCriteriaList = New ArrayList()

            'Checks the Activity IDS in filter Critria
            Dim inGuidCollection As Array = ActivityID
            ' inGuidCollection holds the caller's own array, typed as Array, and every ID in it is
            ' matched against ParentActivityID.
            Dim ProjectCollectionCriteria1 As ActivityInFilterCriteria = New ActivityInFilterCriteria(New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.ParentActivityID), inGuidCollection)


            filterCriteriaList.Add(ProjectCollectionCriteria1)

            If Not lShowCleared Then

                Dim pComparisonFilterCriteria As New Act.Framework.Activities.ActivityComparisonFilterCriteria(New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.Completed), Act.Framework.ComparisonFilterCriteria.Operation.EqualTo, 0)
                filterCriteriaList.Add(pComparisonFilterCriteria)

            End If

            'Create the criterion type array as required by the IActivities interface:
            Dim filterCriteria(filterCriteriaList.Count - 1) As Act.Framework.Activities.IActivityFilterCriteria
            ' The criteria array has one slot when lShowCleared is True and two when it is False.
            filterCriteriaList.CopyTo(filterCriteria)

            lActivityList = HostFramework.Activities.GetTaskListItems(ActivitySortCriteria, filterCriteria, StartDate, EndDate, Act.Framework.Activities.FirstInstanceRestriction.All, False)

            Return lActivityList

        Catch ex As Exception
            Throw (ex)

        End Try


    End Function

    ''' <summary>
    ''' Runs the same query as GetActivityListByGuids and then copies the result into a plain
    ''' Activity array in list order.
    ''' </summary>
    Public Shared Function GetActivitiesByGuids(ByVal HostFramework As ActFramework, ByVal ActivityID() As Guid, ByVal lShowCleared As Boolean) As Activity()
        Try

            Dim StartDate As Date = HostFramework.Activities.MIN_SMALL_DATE_TIME
            Dim EndDate As Date = HostFramework.Activities.MAX_SMALL_DATE_TIME
            Dim lActivityList As ActivityList

            Dim ActivityFieldDescriptor As ActivityFieldDescriptor = New ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.ActivityId)
            Dim ActivitySortCriteria As ActivitySortCriteria = New ActivitySortCriteria(ActivityFieldDescriptor, ListSortDirection.Ascending)

            Dim filterCriteriaList = New ArrayList()

            'Checks the Activity IDS in filter Critria
            Dim inGuidCollection As Array = ActivityID
            Dim ProjectCollectionCriteria1 As ActivityInFilterCriteria = New ActivityInFilterCriteria(New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.ParentActivityID), inGuidCollection)


            filterCriteriaList.Add(ProjectCollectionCriteria1)

            If Not lShowCleared Then

                Dim pComparisonFilterCriteria As New Act.Framework.Activities.ActivityComparisonFilterCriteria(New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.Completed), Act.Framework.ComparisonFilterCriteria.Operation.EqualTo, 0)
                filterCriteriaList.Add(pComparisonFilterCriteria)

            End If

            'Create the criterion type array as required by the IActivities interface:
            Dim filterCriteria(filterCriteriaList.Count - 1) As Act.Framework.Activities.IActivityFilterCriteria
            filterCriteriaList.CopyTo(filterCriteria)

            lActivityList = HostFramework.Activities.GetTaskListItems(ActivitySortCriteria, filterCriteria, StartDate, EndDate, Act.Framework.Activities.FirstInstanceRestriction.All, False)

            ' The upper bound of Count - 1 gives exactly Count slots, and an empty result yields a
            ' zero-length array rather than Nothing.
            Dim lActivities(lActivityList.Count - 1) As Activity
            Dim iCount As Integer = 0
            Dim lTempActivity As Activity
            For Each lTempActivity In lActivityList
                lActivities(iCount) = lTempActivity
                iCount = iCount + 1

            Next

            Return lActivities

        Catch ex As Exception
            Throw (ex)

        End Try
    End Function


    ''' <summary>
    ''' Builds the same criteria, date range and restriction as GetActivityListByGuids and returns
    ''' the ActivityList from GetTaskListItems directly. Given the same arguments, both methods
    ''' issue the same query.
    ''' </summary>
    Public Shared Function GetActivitiesCalenderGUIDS(ByVal HostFramework As ActFramework, ByVal ActivityID() As Guid, ByVal lShowCleared As Boolean) As Act.Framework.Activities.ActivityList


        Try

            Dim StartDate As Date = HostFramework.Activities.MIN_SMALL_DATE_TIME
            Dim EndDate As Date = HostFramework.Activities.MAX_SMALL_DATE_TIME
            Dim lActivityList As ActivityList

            Dim ActivityFieldDescriptor As ActivityFieldDescriptor = New ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.ActivityId)
            Dim ActivitySortCriteria As ActivitySortCriteria = New ActivitySortCriteria(ActivityFieldDescriptor, ListSortDirection.Ascending)

            Dim filterCriteriaList = New ArrayList()

            'Checks the Activity IDS in filter Critria
            Dim inGuidCollection As Array = ActivityID
            ' The filter again matches every supplied ID against ParentActivityID, and
            ' lShowCleared decides whether completed activities are excluded.
            Dim ProjectCollectionCriteria1 As ActivityInFilterCriteria = New ActivityInFilterCriteria(New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.ParentActivityID), inGuidCollection)


            filterCriteriaList.Add(ProjectCollectionCriteria1)

            If Not lShowCleared Then

                Dim pComparisonFilterCriteria As New Act.Framework.Activities.ActivityComparisonFilterCriteria(New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.Completed), Act.Framework.ComparisonFilterCriteria.Operation.EqualTo, 0)
                filterCriteriaList.Add(pComparisonFilterCriteria)

            End If

            'Create the criterion type array as required by the IActivities interface:
            Dim filterCriteria(filterCriteriaList.Count - 1) As Act.Framework.Activities.IActivityFilterCriteria
            filterCriteriaList.CopyTo(filterCriteria)

            lActivityList = HostFramework.Activities.GetTaskListItems(ActivitySortCriteria, filterCriteria, StartDate, EndDate, Act.Framework.Activities.FirstInstanceRestriction.All, False)

            Return lActivityList

        Catch ex As Exception
            Throw (ex)

        End Try


    End Function


#End Region

#End Region

End Class
