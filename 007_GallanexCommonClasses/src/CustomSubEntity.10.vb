' Turns rows of a Janus GridEX that list custom sub-entities into Act lists of the companies,
' groups or opportunities linked to those entities, and adds a contact or group to an entity's
' existing links. Each lookup method reads an entity GUID from a named column, either on every
' record row or on the selected rows only. It loads that entity through the given manager and
' gathers the IDs of its linked records in an ArrayList. The framework then resolves that ID list,
' either directly or, for a reverse lookup, as the complement against all records of that kind,
' and can make the result the application's current list. The two add methods rebuild the full
' link set from the new ID plus the existing ones and write it back in one call.
Imports Act.Framework


Imports Act.Shared.Collections
Imports Act.Framework.MutableEntities
Imports Act.UI
Imports Act.Framework.BaseClasses
Imports Act.Framework.Groups
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Opportunities

Imports Act.Framework.CustomEntities


Imports System.Web.UI.WebControls


Imports Gallanex.Common.GridEx

Imports Act.UI.ControlExtenders
Imports Gallanex.Common.Utilities

Imports Gallanex.Common.Toolkit

Imports Gallanex.Common.DocEngine

Imports System.Net.Mail

Imports Microsoft.Office.Interop.Word

Imports Janus.Windows.GridEX

Imports Gallanex.Common.Data

Imports System.Data.SqlClient

Imports Act.Dashboards
Imports Act.Shared
Imports Act.UI.Core
Imports System.Design
Imports System.Web
Imports DevComponents.DotNetBar
Imports DevComponents.Editors
Imports Act.Business

Imports Janus.Windows.GridEX.EditControls
Imports Microsoft.VisualBasic.PowerPacks

#Region "CustomSubEntity"

Partial Public Class CustomSubEntity

    ''' <summary>
    ''' Collects the companies linked to the grid's entities, or with lReverseLookup the companies
    ''' linked to none of them. Any exception that escapes the inner handlers, such as a column
    ''' value that is not a GUID, is rethrown to the caller.
    ''' </summary>
    Public Shared Function CreateLookupGridExCustomEntityCompanies(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal SetCurrent As Boolean, ByVal mGrid As Janus.Windows.GridEX.GridEX, ByVal AllRows As Boolean, ByVal lReverseLookup As Boolean, ByVal RecodGUIDColumnKey As String, ByVal Entitymanager As CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)) As Act.Framework.Companies.CompanyList

        Try

            Dim mRow As Janus.Windows.GridEX.GridEXRow

            Dim lGuid As System.Guid
            Dim lstGroups As New ArrayList
            Dim lGuidEntity As CustomSubEntityGallanex
            Dim mCompanyList As Act.Framework.Companies.CompanyList
            Dim iRow As Integer
            Dim lcompany As Company
            Dim GridEXSelectedItemsList As GridEXSelectedItem

            ' AllRows walks every grid row by index; otherwise only the user's selection is read.
            ' Both branches keep only Record rows, so group headers and other non-data rows never
            ' reach the GUID parse.
            If AllRows Then
                For iRow = 0 To mGrid.RowCount - 1
                    mRow = mGrid.GetRow(iRow)
                    If mRow.RowType = Janus.Windows.GridEX.RowType.Record Then
                        ' New Guid throws on text that is not a GUID, and this line sits outside
                        ' the inner Try, so a bad value aborts the whole lookup instead of
                        ' skipping the row.
                        lGuid = New Guid((mRow.DataRow(RecodGUIDColumnKey).ToString))
                        lGuidEntity = CustomSubEntity.GetCustomSubEntityByGuid(lGuid, Entitymanager)

                        ' If the entity lookup returns Nothing or GetCompanies fails, the
                        ' exception lands in the empty Catch below and this row simply contributes
                        ' no IDs.
                        Try

                            ' GetCompanies is called twice, once for the Nothing test and again to
                            ' enumerate, so the framework query runs twice per entity.
                            If Not lGuidEntity.GetCompanies(Nothing) Is Nothing Then
                                For Each lcompany In lGuidEntity.GetCompanies(Nothing)
                                    ' lstGroups holds company IDs in this method; an ID shared by
                                    ' two entities is added twice, as no duplicates are removed
                                    ' here.
                                    lstGroups.Add(lcompany.ID)

                                Next
                            End If
                        Catch ex As Exception

                        End Try
                    End If
                Next
            Else
                ' SelectedItems may contain entries that are not records, hence the RowType test
                ' on each item before its row is read.
                For Each GridEXSelectedItemsList In mGrid.SelectedItems
                    If GridEXSelectedItemsList.RowType = Janus.Windows.GridEX.RowType.Record Then
                        lGuid = New Guid((GridEXSelectedItemsList.GetRow.DataRow(RecodGUIDColumnKey).ToString))
                        lGuidEntity = CustomSubEntity.GetCustomSubEntityByGuid(lGuid, Entitymanager)

                        Try


                            If Not lGuidEntity.GetCompanies(Nothing) Is Nothing Then
                                For Each lcompany In lGuidEntity.GetCompanies(Nothing)

                                    lstGroups.Add(lcompany.ID)

                                Next
                            End If
                        Catch ex As Exception

                        End Try
                    End If
                Next
            End If
            If lReverseLookup = False Then
                ' An upper bound of Count - 1 gives exactly Count elements; with no IDs collected
                ' the bound is -1, a zero-length array, which is still passed to GetCompaniesByID.
                Dim lArray(lstGroups.Count - 1) As System.Guid
                Dim i As Integer = 0
                For Each lGuid In lstGroups
                    lArray(i) = lGuid

                    i = i + 1
                Next
                ' All collected IDs are resolved in a single framework call.
                mCompanyList = HostFramework.Companies.GetCompaniesByID(Nothing, lArray)
            Else
                Dim LookUpGuidArray() As Guid
                Dim i As Integer
                Dim llc As Boolean

                ' Reverse lookup starts from every company and keeps those whose ID is absent from
                ' lstGroups. Example: companies A, B and C with linked IDs {B} yield A and C.
                mCompanyList = HostFramework.Companies.GetCompanies(Nothing)

                ' The reverse array gets upper bound Count, so every company has a slot, and i
                ' counts only the slots actually written.
                ReDim LookUpGuidArray(mCompanyList.Count)
                i = 0

                For Each lcompany In mCompanyList
                    llc = False
                    ' Linear scan of the collected IDs for each company, so the cost grows with
                    ' companies times linked IDs; Exit For stops at the first match.
                    For Each lGuid In lstGroups

                        If lGuid = lcompany.ID Then
                            llc = True
                            Exit For
                        End If

                    Next
                    If Not llc Then
                        LookUpGuidArray(i) = lcompany.ID
                        i = i + 1
                    End If

                Next

                ' The filtered IDs are resolved in one call, so the result holds only companies
                ' not linked to any chosen entity.
                mCompanyList = HostFramework.Companies.GetCompaniesByID(Nothing, LookUpGuidArray)

            End If


            ' The current list and list view change only when a host application is supplied and
            ' the result is non-empty; the list is returned either way.
            If SetCurrent Then
                If Not HostApplication Is Nothing Then
                    If mCompanyList.Count > 0 Then
                        HostApplication.ApplicationState.CurrentCompanyList = mCompanyList
                        HostApplication.UICompanyManager.ShowListView()

                    End If

                End If

            End If

            Return mCompanyList

        Catch ex As Exception
            ' Rethrows to the caller; nothing is shown to the user here.
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Same flow as the company lookup, applied to the groups linked to each entity, with the same
    ''' AllRows, reverse and SetCurrent behaviour.
    ''' </summary>
    Public Shared Function CreateLookupGridExCustomEntityGroups(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal SetCurrent As Boolean, ByVal mGrid As Janus.Windows.GridEX.GridEX, ByVal AllRows As Boolean, ByVal lReverseLookup As Boolean, ByVal RecodGUIDColumnKey As String, ByVal Entitymanager As CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)) As Act.Framework.Groups.GroupList


        Try

            Dim mRow As Janus.Windows.GridEX.GridEXRow

            Dim lGuid As System.Guid
            Dim lstGroups As New ArrayList
            Dim lGroup As Group
            Dim lGuidEntity As CustomSubEntityGallanex
            Dim mGroupList As Act.Framework.Groups.GroupList
            Dim iRow As Integer
            Dim GridEXSelectedItemsList As GridEXSelectedItem

            If AllRows Then
                For iRow = 0 To mGrid.RowCount - 1
                    mRow = mGrid.GetRow(iRow)
                    If mRow.RowType = Janus.Windows.GridEX.RowType.Record Then
                        lGuid = New Guid((mRow.DataRow(RecodGUIDColumnKey).ToString))
                        lGuidEntity = CustomSubEntity.GetCustomSubEntityByGuid(lGuid, Entitymanager)

                        Try

                            ' As in the company lookup, a Nothing entity or a failing GetGroups is
                            ' swallowed by the empty Catch below, and the row adds no group IDs.
                            If Not lGuidEntity.GetGroups(Nothing) Is Nothing Then
                                For Each lGroup In lGuidEntity.GetGroups(Nothing)
                                    lstGroups.Add(lGroup.ID)

                                Next
                            End If
                        Catch ex As Exception

                        End Try
                    End If
                Next
            Else
                For Each GridEXSelectedItemsList In mGrid.SelectedItems
                    If GridEXSelectedItemsList.RowType = Janus.Windows.GridEX.RowType.Record Then
                        ' The selected item's row supplies the GUID column; an unparsable value
                        ' leaves the method through the outer Catch.
                        lGuid = New Guid((GridEXSelectedItemsList.GetRow.DataRow(RecodGUIDColumnKey).ToString))
                        lGuidEntity = CustomSubEntity.GetCustomSubEntityByGuid(lGuid, Entitymanager)

                        Try


                            If Not lGuidEntity.GetGroups(Nothing) Is Nothing Then
                                For Each lGroup In lGuidEntity.GetGroups(Nothing)
                                    lstGroups.Add(lGroup.ID)

                                Next
                            End If
                        Catch ex As Exception

                        End Try
                    End If
                Next
            End If
            If lReverseLookup = False Then
                ' An empty selection yields a zero-length array here, which is still resolved by
                ' GetGroupsByID.
                Dim lArray(lstGroups.Count - 1) As System.Guid
                Dim i As Integer = 0
                For Each lGuid In lstGroups
                    lArray(i) = lGuid

                    i = i + 1
                Next
                mGroupList = HostFramework.Groups.GetGroupsByID(Nothing, lArray)
            Else
                Dim LookUpGuidArray() As Guid
                Dim i As Integer
                Dim llc As Boolean

                mGroupList = HostFramework.Groups.GetGroups(Nothing)

                ' The sizing follows the company version: every group has a slot, and only i
                ' are written by the loop below.
                ReDim LookUpGuidArray(mGroupList.Count)
                i = 0

                ' Keeps each group whose ID is not among the collected IDs; a group linked to any
                ' chosen entity is dropped.
                For Each lGroup In mGroupList
                    llc = False
                    For Each lGuid In lstGroups

                        If lGuid = lGroup.ID Then
                            llc = True
                            Exit For
                        End If

                    Next
                    If Not llc Then
                        LookUpGuidArray(i) = lGroup.ID
                        i = i + 1
                    End If

                Next

                mGroupList = HostFramework.Groups.GetGroupsByID(Nothing, LookUpGuidArray)

            End If


            If SetCurrent Then
                If Not HostApplication Is Nothing Then
                    ' Replaces the application's current group list and switches to the group list
                    ' view; this is skipped for an empty result.
                    If mGroupList.Count > 0 Then
                        HostApplication.ApplicationState.CurrentGroupList = mGroupList
                        HostApplication.UIGroupManager.ShowListView()

                    End If

                End If

            End If

            Return mGroupList

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Mirrors the company and group lookups for opportunities, with lstOpportunities collecting
    ''' the opportunity IDs.
    ''' </summary>
    Public Shared Function CreateLookupGridExCustomEntityOpportunities(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal SetCurrent As Boolean, ByVal mGrid As Janus.Windows.GridEX.GridEX, ByVal AllRows As Boolean, ByVal lReverseLookup As Boolean, ByVal RecodGUIDColumnKey As String, ByVal Entitymanager As CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)) As Act.Framework.Opportunities.OpportunityList


        Try

            Dim mRow As Janus.Windows.GridEX.GridEXRow

            Dim lGuid As System.Guid
            Dim lstOpportunities As New ArrayList
            Dim lGuidEntity As CustomSubEntityGallanex
            Dim mOpportunityList As Act.Framework.Opportunities.OpportunityList
            Dim iRow As Integer
            Dim lOpportunity As Act.Framework.Opportunities.Opportunity
            Dim GridEXSelectedItemsList As GridEXSelectedItem

            If AllRows Then
                For iRow = 0 To mGrid.RowCount - 1
                    mRow = mGrid.GetRow(iRow)
                    If mRow.RowType = Janus.Windows.GridEX.RowType.Record Then
                        lGuid = New Guid((mRow.DataRow(RecodGUIDColumnKey).ToString))
                        lGuidEntity = CustomSubEntity.GetCustomSubEntityByGuid(lGuid, Entitymanager)

                        Try

                            ' A Nothing entity or a failing GetOpportunities is swallowed by the
                            ' empty Catch below, so that row adds nothing.
                            If Not lGuidEntity.GetOpportunities(Nothing) Is Nothing Then
                                For Each lOpportunity In lGuidEntity.GetOpportunities(Nothing)
                                    lstOpportunities.Add(lOpportunity.ID)

                                Next
                            End If
                        Catch ex As Exception

                        End Try
                    End If
                Next
            Else
                For Each GridEXSelectedItemsList In mGrid.SelectedItems
                    If GridEXSelectedItemsList.RowType = Janus.Windows.GridEX.RowType.Record Then
                        lGuid = New Guid((GridEXSelectedItemsList.GetRow.DataRow(RecodGUIDColumnKey).ToString))
                        lGuidEntity = CustomSubEntity.GetCustomSubEntityByGuid(lGuid, Entitymanager)

                        Try


                            If Not lGuidEntity.GetOpportunities(Nothing) Is Nothing Then
                                For Each lOpportunity In lGuidEntity.GetOpportunities(Nothing)

                                    lstOpportunities.Add(lOpportunity.ID)

                                Next
                            End If
                        Catch ex As Exception

                        End Try
                    End If
                Next
            End If
            If lReverseLookup = False Then
                ' Sized to the number of collected IDs; duplicates from entities sharing an
                ' opportunity are passed through unchanged.
                Dim lArray(lstOpportunities.Count - 1) As System.Guid
                Dim i As Integer = 0
                For Each lGuid In lstOpportunities
                    lArray(i) = lGuid

                    i = i + 1
                Next
                mOpportunityList = HostFramework.Opportunities.GetOpportunitiesByID(Nothing, lArray)
            Else
                Dim LookUpGuidArray() As Guid
                Dim i As Integer
                Dim llc As Boolean

                ' All opportunities are fetched, then filtered by the nested scan below against
                ' the linked IDs.
                mOpportunityList = HostFramework.Opportunities.GetOpportunities(Nothing)

                ' The sizing follows the company version: every opportunity has a slot, and
                ' only i are written by the loop below.
                ReDim LookUpGuidArray(mOpportunityList.Count)
                i = 0

                For Each lOpportunity In mOpportunityList
                    llc = False
                    For Each lGuid In lstOpportunities
                        If lGuid = lOpportunity.ID Then
                            llc = True
                            Exit For
                        End If
                    Next
                    If Not llc Then
                        LookUpGuidArray(i) = lOpportunity.ID
                        i = i + 1
                    End If
                Next

                mOpportunityList = HostFramework.Opportunities.GetOpportunitiesByID(Nothing, LookUpGuidArray)

            End If


            If SetCurrent Then
                If Not HostApplication Is Nothing Then
                    ' Sets CurrentOpportunities and shows the opportunity list view under the same
                    ' conditions as the other lookups.
                    If mOpportunityList.Count > 0 Then
                        HostApplication.ApplicationState.CurrentOpportunities = mOpportunityList
                        HostApplication.UIOpportunityManager.ShowListView()
                    End If
                End If
            End If
            Return mOpportunityList

        Catch ex As Exception
            Throw ex


        End Try
    End Function

    ''' <summary>
    ''' Links cContact to the entity while keeping its present contacts, by rebuilding the whole
    ''' contact set and writing it with SetContacts. Returns True on success; any failure is
    ''' rethrown, so False is never returned.
    ''' </summary>
    Public Shared Function AddContactToEntity(ByVal HostFramework As ActFramework, ByVal cCustomSubEntityGallanex As CustomSubEntityGallanex, ByVal cContact As Contact) As Boolean

        Try

            Dim lArrayGuids As ArrayList
            Dim lGuid As Guid
            Dim lContact As Contact
            Dim lcontactList As Act.Framework.Contacts.ContactList

            lArrayGuids = New ArrayList 'make an  array list of the ones already there
            ' The new ID goes first; if the contact is already linked, its ID appears twice in the
            ' array passed to GetContactsByID.
            lArrayGuids.Add(cContact.ID) ' adding in the new one

            lcontactList = cCustomSubEntityGallanex.GetContacts(Nothing)
            ' A Nothing contact list is treated as no existing links, and the new contact becomes
            ' the only one.
            If Not lcontactList Is Nothing Then
                For Each lContact In lcontactList
                    lArrayGuids.Add(lContact.ID)
                Next
            End If

            Dim lArray(lArrayGuids.Count - 1) As System.Guid
            Dim i As Integer = 0
            For Each lGuid In lArrayGuids
                lArray(i) = lGuid

                i = i + 1
            Next
            ' SetContacts receives the full resolved list, so what it stores is the new contact
            ' plus every contact read above.
            cCustomSubEntityGallanex.SetContacts(HostFramework.Contacts.GetContactsByID(Nothing, lArray))


            Return True

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Same approach for groups: the new group's ID and the current group IDs are resolved together
    ''' and written back with SetGroups.
    ''' </summary>
    Public Shared Function AddGroupToEntity(ByVal HostFramework As ActFramework, ByVal cCustomSubEntityGallanex As CustomSubEntityGallanex, ByVal cGroup As Group) As Boolean


        Try

            Dim lArrayGuids As ArrayList
            Dim lGuid As Guid
            Dim lGroup As Group

            lArrayGuids = New ArrayList 'make an  array list of the ones already there
            lArrayGuids.Add(cGroup.ID) ' adding in the new one

            ' Current groups are enumerated directly with no Nothing test; if GetGroups returns
            ' Nothing, the For Each throws and the Catch rethrows it.
            For Each lGroup In cCustomSubEntityGallanex.GetGroups(Nothing)
                lArrayGuids.Add(lGroup.ID)
            Next

            Dim lArray(lArrayGuids.Count - 1) As System.Guid
            Dim i As Integer = 0
            For Each lGuid In lArrayGuids
                lArray(i) = lGuid

                i = i + 1
            Next
            ' Returns True only after SetGroups completes with the combined list.
            cCustomSubEntityGallanex.SetGroups(HostFramework.Groups.GetGroupsByID(Nothing, lArray))


            Return True

        Catch ex As Exception
            Throw ex
        End Try
    End Function
End Class
#End Region
