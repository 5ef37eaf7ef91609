' Helper routines for opportunities shown in a Janus GridEX and the host application. Each routine
' reads the grid's selected rows or one opportunity, gets records through the ActFramework, and
' either changes and saves them or returns linked contacts, companies or groups. Dialog forms
' gather the user's choice before any record changes. The host application is typed as Object, so
' its members are bound late at run time. The sort-key helper turns the grid's sort columns into
' framework sort criteria.
Imports Act.Framework
Imports Act.Shared

Imports Act.Shared.Collections
Imports Act.Framework.Entities
Imports Act.Framework.Opportunities
Imports Act.Framework.Contacts
Imports Act.Framework.Interactions
Imports Act.Framework.Companies
Imports Act.Framework.MutableEntities
Imports Act.Framework.Groups
Imports Act.Framework.Administration
Imports Act.Framework.Users

Imports System.Web.HttpUtility
Imports System.Text.RegularExpressions
Imports System.ComponentModel
Imports System.Security.Cryptography
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.Utilities

Partial Public Class Opportunities


    Public Shared Function DuplicateOpportunity(ByVal HostFramework As ActFramework, _
                                                   ByVal OpportunityToDuplicate As Opportunity, _
                                                    ByVal OpportunityName As String) As Boolean
        Try
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function
    ''' <summary>
    ''' Opens the user-picker form and applies the chosen user as record manager to every
    ''' opportunity selected in the grid. Nothing changes unless the dialog returns OK.
    ''' </summary>
    Public Shared Sub ReassignOpportunity(ByVal HostFramework As ActFramework, ByVal mGrid As Janus.Windows.GridEX.GridEX)
        Try
            Dim tempform As New frmUsers
            ' The prompt uses singular wording for a single selected row and gives the count
            ' otherwise, such as "Reassign these 3?".
            If mGrid.SelectedItems.Count = 1 Then tempform.pnlMain.Text = "Reassign this 1 ?" Else tempform.pnlMain.Text = "Reassign these " & mGrid.SelectedItems.Count.ToString & "?"

            For Each cs As User In HostFramework.Users.Users
                tempform.lstUsers.Items.Add(cs)
            Next

            If tempform.ShowDialog = Windows.Forms.DialogResult.OK Then

                ' The array bound is Count - 1, so it has one slot per selected row. Each slot is
                ' filled in selection order by the counter i.
                Dim cGuids(mGrid.SelectedItems.Count - 1) As Guid
                Dim i As Integer = 0
                For Each c As Janus.Windows.GridEX.GridEXSelectedItem In mGrid.SelectedItems
                    Dim grdrow As Janus.Windows.GridEX.GridEXRow = c.GetRow()
                    cGuids(i) = grdrow.DataRow.item("OpportunityId")
                    i += 1
                Next
                ' All selected IDs are fetched in a single call rather than one lookup per row.
                Dim cOpportunities As OpportunityList = HostFramework.Opportunities.GetOpportunities(cGuids, Nothing)

                For Each o As Opportunity In cOpportunities
                    ' The list item the user picked is passed straight through as the new record
                    ' manager. The items are the User objects added above.
                    o.SetRecordManager(tempform.lstUsers.SelectedItem)
                    ' Update saves each change. Without it the new manager stays only in memory.
                    o.Update()
                Next
            End If
            tempform.Dispose()
        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub
    ''' <summary>
    ''' Asks for a date on the calendar form and sets it as the estimated close date of each
    ''' selected opportunity. Unlike reassignment, each row is fetched on its own.
    ''' </summary>
    Public Shared Sub RescheduleOpportunity(ByVal HostFramework As ActFramework, ByVal mGrid As Janus.Windows.GridEX.GridEX)
        Try
            Dim tempform As frmCalendar = New frmCalendar
            tempform.SetLblText("Reset estimate close date on these " & mGrid.SelectedItems.Count.ToString & " opportunities?")
            tempform.SetbtnText("Reschedule")

            If tempform.ShowDialog = Windows.Forms.DialogResult.OK Then
                For Each c As Janus.Windows.GridEX.GridEXSelectedItem In mGrid.SelectedItems

                    ' Rows whose OpportunityID gives no opportunity are skipped, so one missing
                    ' record does not stop the rest.
                    Dim o As Opportunity = GetOpportunityByGuid(HostFramework, c.GetRow.DataRow.item("OpportunityID"))
                    If o Is Nothing Then
                    Else
                        ' SelectionStart is the first day of the calendar selection. If a range is
                        ' chosen, only its start is used.
                        o.EstimatedCloseDate = tempform.MonthCalendar1.SelectionStart
                        o.Update()
                    End If
                Next
            End If
        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub

#Region "Utility Generic Functions"

    ''' <summary>
    ''' Builds a SortCriteria array matching the grid's sort keys. If any key cannot be mapped, or
    ''' an error occurs, it returns Nothing, which means no framework sorting.
    ''' </summary>
    Public Shared Function GetSortCriteriaFromGridEx(ByVal HostFramework As ActFramework, ByVal mGrid As Janus.Windows.GridEX.GridEX) As SortCriteria()
        Dim returnSortCriteria(mGrid.RootTable.SortKeys.Count - 1) As SortCriteria
        Try
            Dim tempSortCriteria As SortCriteria
            For Each s As Janus.Windows.GridEX.GridEXSortKey In mGrid.RootTable.SortKeys
                ' A sort column needs both a Key and a Tag. The Tag is expected to hold
                ' "Table.Column".
                If Not (s.Column.Key Is Nothing) And Not (s.Column.Tag Is Nothing) Then

                    Dim FoundFieldDesc As OpportunityFieldDescriptor = Nothing
                    If s.Column.Tag.indexof(".") = -1 Then


                    Else

                        ' The tag is split at the first dot. For "Opp.Stage", the table part is
                        ' "Opp" and the column part is "Stage". A tag with no dot finds no
                        ' descriptor, so the whole result becomes Nothing.
                        FoundFieldDesc = GetOpportunityFieldDescriptorByColumnName(s.Column.Tag.substring(0, s.Column.Tag.indexof(".")), s.Column.Tag.substring(s.Column.Tag.indexof(".") + 1))
                        If FoundFieldDesc Is Nothing Then
                            ' If no descriptor matches the column name, the display-name lookup is
                            ' tried next, using the grid column's Key.
                            FoundFieldDesc = GetOpportunityFieldDescriptorByDisplayName(HostFramework, s.Column.Key, s.Column.Tag.substring(s.Column.Tag.indexof(".") + 1))
                        End If
                    End If
                    If Not (FoundFieldDesc Is Nothing) Then
                        If s.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending Then
                            tempSortCriteria = New SortCriteria(FoundFieldDesc, ListSortDirection.Ascending)
                        Else
                            tempSortCriteria = New SortCriteria(FoundFieldDesc, ListSortDirection.Descending)
                        End If

                        If returnSortCriteria Is Nothing Then
                            returnSortCriteria = {New SortCriteria(FoundFieldDesc, CType(IIf(s.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending, 0, 1), ListSortDirection))}
                        Else
                            ' Storing at s.Index keeps the criteria in the same priority order as
                            ' the grid's sort keys.
                            returnSortCriteria(s.Index) = tempSortCriteria

                        End If
                    Else
                        returnSortCriteria = Nothing '' some search criteria is non existant return, no sort criteria
                        Exit For
                    End If
                Else
                    returnSortCriteria = Nothing ' search criteria is not usable 
                    Exit For
                End If
            Next

            ' Indexing element 0 of an empty array or of Nothing throws. The catch then returns
            ' Nothing, so no sort keys and a failed mapping give the same result.
            If returnSortCriteria(0) Is Nothing Then
                returnSortCriteria = Nothing
            End If
        Catch ex As Exception

            Return Nothing
        End Try

        Return returnSortCriteria

    End Function

#End Region

#Region "Get Associated Contacts & Companies Functions"


    ''' <summary>
    ''' Gets the opportunity's contacts, optionally shows them as the current contact list, and
    ''' returns the first one.
    ''' </summary>
    Public Shared Function GetOpportunityContact(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, ByVal cOpportunity As Opportunity, ByVal SetCurrent As Boolean) As Contact
        Try
            ' A VB array bound is the upper index, so Count - 1 gives one slot per contact.
            Dim contactGuids(cOpportunity.GetContacts(Nothing).Count - 1) As Guid

            Dim i As Integer = 0

            For Each Contact As Contact In cOpportunity.GetContacts(Nothing)
                contactGuids(i) = Contact.ID
                i += 1
            Next

            ' The contacts are fetched again by ID through the contact manager. That fetched list
            ' is both the one made current and the source of the returned contact.
            Dim cColl As ContactList = HostFramework.Contacts.GetContactsByID(Nothing, contactGuids)

            ' Set the current contact list
            If SetCurrent = True Then
                HostApplication.UIContactManager.ShowListView()
                ' HostApplication is Object, so these calls resolve at run time. A wrong member
                ' name fails only when this line runs.
                HostApplication.ApplicationState.SetCurrentContactList(cColl, New Act.UI.UILookupManager.SimpleContactQuery, False)
            End If


            ' Returns the first contact of the fetched list, or Nothing when it is empty, whether
            ' or not the list was shown.
            If cColl.Count = 0 Then Return Nothing
            Return cColl(0)
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function
    ''' <summary>
    ''' Returns the opportunity's contacts. When SetCurrent is True it opens the detail view for
    ''' exactly one contact and the list view otherwise. In both cases the list is set as current.
    ''' </summary>
    Public Shared Function GetOpportunityContacts(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, ByVal cOpportunity As Opportunity, ByVal SetCurrent As Boolean) As ContactList
        Try

            Dim cColl As ContactList = cOpportunity.GetContacts(Nothing)

            ' Set the current contact list
            If SetCurrent = True Then
                If cColl.Count = 1 Then
                    HostApplication.UIContactManager.ShowDetailView(True)
                    HostApplication.ApplicationState.SetCurrentContactList(cColl, New Act.UI.UILookupManager.SimpleContactQuery, False)
                Else
                    HostApplication.UIContactManager.ShowListView()
                    HostApplication.ApplicationState.SetCurrentContactList(cColl, New Act.UI.UILookupManager.SimpleContactQuery, False)
                End If
            End If
            Return cColl

        Catch ex As Exception
            Throw (ex)
        End Try
    End Function


    ''' <summary>
    ''' Finds companies through the opportunity's contacts, not through companies linked to the
    ''' opportunity itself.
    ''' </summary>
    Public Shared Function GetOpportunityContactCompanies(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, ByVal cOpportunity As Opportunity, ByVal SetCurrent As Boolean) As CompanyList
        Try
            ' SetCurrent is passed as False, so gathering the contacts does not change the contact
            ' view.
            Dim mContacts As ContactList = GetOpportunityContacts(HostApplication, HostFramework, cOpportunity, False)
            ' One slot per contact collected above.
            Dim companyGuids(mContacts.Count - 1) As Guid
            Dim i As Integer = 0

            For Each tContact As Contact In mContacts
                ' Each contact adds its CompanyID, so two contacts at the same company put the
                ' same ID in twice.
                companyGuids(i) = tContact.CompanyID
                i += 1
            Next
            Dim cColl As CompanyList = Companies.GetCompanyListByIDs(HostFramework, Nothing, companyGuids)

            ' Set the current company list
            If SetCurrent = True Then
                ' With exactly one company, that company is opened directly and the current
                ' company list is left as it was. Otherwise the list is made current before the
                ' list view opens.
                If cColl.Count = 1 Then
                    ' Lets just launch the currently selected company
                    HostApplication.UICompanyManager.ShowCompany(cColl(0))
                Else
                    HostApplication.ApplicationState.CurrentCompanyList = cColl
                    HostApplication.UICompanyManager.ShowListView()
                End If
            End If

            Return cColl
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns companies linked directly to the opportunity. When SetCurrent is True, the list is
    ''' made current before either view opens: the detail view for one company, the list view for
    ''' zero or several.
    ''' </summary>
    Public Shared Function GetOpportunityCompanies(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, ByVal cOpportunity As Opportunity, ByVal SetCurrent As Boolean) As CompanyList
        Try
            Dim cColl As CompanyList = cOpportunity.GetCompanies(Nothing)

            ' Set the current company list
            If SetCurrent = True Then
                If cColl.Count = 1 Then
                    HostApplication.ApplicationState.CurrentCompanyList = cColl
                    HostApplication.UICompanyManager.ShowDetailView()
                Else
                    HostApplication.ApplicationState.CurrentCompanyList = cColl
                    HostApplication.UICompanyManager.ShowListView()
                End If
            End If


            Return cColl
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function

    Public Shared Function GetOpportunityCompanyFirstOnly(ByVal HostFramework As ActFramework, ByVal cOpportunity As Opportunity) As Company
        Try

            MessageBox.Show("Unsupported feature: GetOpportunityCompanyFirstOnly")

        Catch ex As Exception
            Throw (ex)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Works like GetOpportunityCompanies but for groups. The group list is made current, then the
    ''' detail view opens for one group and the list view otherwise.
    ''' </summary>
    Public Shared Function GetOpportunityGroups(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, ByVal cOpportunity As Opportunity, ByVal SetCurrent As Boolean) As GroupList
        Try

            Dim cColl As GroupList = cOpportunity.GetGroups(Nothing)

            ' Set the current group list
            If SetCurrent = True Then
                If cColl.Count = 1 Then
                    HostApplication.ApplicationState.CurrentGroupList = cColl
                    HostApplication.UIGroupManager.ShowDetailView()
                Else
                    HostApplication.ApplicationState.CurrentGroupList = cColl
                    HostApplication.UIGroupManager.ShowListView()
                End If
            End If

            Return cColl
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function

#End Region

End Class
