' Builds an Act! contact list from the rows of a Janus GridEX grid whose named column holds record
' GUIDs. One overload resolves each GUID as a company, group or opportunity, chosen by an entity
' name string. The other resolves each GUID as a custom sub-entity through a supplied manager.
' Both collect contact IDs from every record row or only the selected rows, then fetch either
' those contacts or, in reverse mode, every contact not collected. They can also make the result
' the application's current contact list and show the list view.
Imports Act.Framework.GlobalEnums
Imports Act.Framework
Imports Act.Framework.Contacts

Partial Public Class CustomSubEntity


    ''' <summary>
    ''' Create a list of Contacts from a column/ColumnSet custom entity ID column.
    ''' </summary>
    Public Shared Function CreateLookupGridExCustomEntityContacts(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal SetCurrent As Boolean, ByVal mGrid As Janus.Windows.GridEX.GridEX, ByVal AllRows As Boolean, ByVal lReverseLookup As Boolean, ByVal RecodGUIDColumnKey As String, ByVal EntityName As String) As Act.Framework.Contacts.ContactList
        ' The outer Try only rethrows, so any error not caught by a per-row Try ends the call with
        ' no list returned.
        Try

            ' IDs are gathered untyped and may repeat: a contact reachable from two rows, or
            ' through both lists of one entity, is added once for each path.
            Dim listOfContactIDs As New ArrayList
            If AllRows Then
                ' AllRows walks every grid row by index; the Else branch walks only the current
                ' selection.
                For i = 0 To mGrid.RowCount() - 1
                    Dim row As Janus.Windows.GridEX.GridEXRow = mGrid.GetRow(i)
                    ' Rows whose type is not Record are skipped, so only data rows feed the
                    ' lookup.
                    If row.RowType = Janus.Windows.GridEX.RowType.Record Then

                        ' The match is exact and case-sensitive, with no Case Else. Any other
                        ' EntityName adds nothing, which gives an empty list, or every contact in
                        ' reverse mode.
                        Select Case EntityName
                            Case "COMPANY"
                                ' The row's cell in the RecodGUIDColumnKey column is passed as-is
                                ' to the lookup.
                                Dim comp As Act.Framework.Companies.Company = Companies.GetCompanyByGuid(HostFramework, row.DataRow(RecodGUIDColumnKey))
                                Dim contact As Act.Framework.Contacts.Contact
                                ' If the lookup returns Nothing or a contact call fails, the
                                ' exception is swallowed and only this row is skipped. IDs added
                                ' before the failure stay in the list.
                                Try
                                    If Not comp.GetContacts Is Nothing Then
                                        For Each contact In comp.GetContacts
                                            listOfContactIDs.Add(contact.ID)
                                        Next
                                    End If
                                    ' Contacts linked to the company are added after its own
                                    ' contacts, so a contact in both lists appears twice.
                                    If Not comp.GetLinkedContacts Is Nothing Then
                                        For Each contact In comp.GetLinkedContacts
                                            listOfContactIDs.Add(contact.ID)
                                        Next
                                    End If
                                Catch ex As Exception
                                    'Nothing to do.
                                End Try
                            Case "GROUP"
                                Dim group As Act.Framework.Groups.Group = Groups.GetGroupByGuid(HostFramework, row.DataRow(RecodGUIDColumnKey))
                                Dim contact As Act.Framework.Contacts.Contact
                                Try
                                    If Not group.GetContacts Is Nothing Then
                                        For Each contact In group.GetContacts
                                            listOfContactIDs.Add(contact.ID)
                                        Next
                                    End If
                                    ' Static group members are added on top of GetContacts, which
                                    ' can also produce repeats.
                                    If Not group.GetStaticContacts Is Nothing Then
                                        For Each contact In group.GetStaticContacts
                                            listOfContactIDs.Add(contact.ID)
                                        Next
                                    End If
                                Catch ex As Exception
                                    'Nothing to do.
                                End Try
                            ' Opportunities contribute only their GetContacts list; there is no
                            ' second list as for companies and groups.
                            Case "OPPORTUNITY"
                                Dim opp As Act.Framework.Opportunities.Opportunity = Opportunities.GetOpportunityByGuid(HostFramework, row.DataRow(RecodGUIDColumnKey))
                                Dim contact As Act.Framework.Contacts.Contact
                                Try
                                    If Not opp.GetContacts Is Nothing Then
                                        For Each contact In opp.GetContacts
                                            listOfContactIDs.Add(contact.ID)
                                        Next
                                    End If
                                Catch ex As Exception
                                    'Nothing to do.
                                End Try

                        End Select
                    End If
                Next
            Else
                ' This branch reads the same GUID column through GetRow of each selected item and
                ' applies the same per-entity rules as the AllRows branch.
                For Each selectedRow As Janus.Windows.GridEX.GridEXSelectedItem In mGrid.SelectedItems
                    If selectedRow.RowType = Janus.Windows.GridEX.RowType.Record Then
                        Select Case EntityName
                            Case "COMPANY"
                                Dim comp As Act.Framework.Companies.Company = Companies.GetCompanyByGuid(HostFramework, selectedRow.GetRow.DataRow(RecodGUIDColumnKey))
                                Dim contact As Act.Framework.Contacts.Contact
                                Try
                                    If Not comp.GetContacts Is Nothing Then
                                        For Each contact In comp.GetContacts
                                            listOfContactIDs.Add(contact.ID)
                                        Next
                                    End If
                                    If Not comp.GetLinkedContacts Is Nothing Then
                                        For Each contact In comp.GetLinkedContacts
                                            listOfContactIDs.Add(contact.ID)
                                        Next
                                    End If
                                Catch ex As Exception
                                    'Nothing to do.
                                End Try
                            Case "GROUP"
                                Dim group As Act.Framework.Groups.Group = Groups.GetGroupByGuid(HostFramework, selectedRow.GetRow.DataRow(RecodGUIDColumnKey))
                                Dim contact As Act.Framework.Contacts.Contact
                                Try
                                    If Not group.GetContacts Is Nothing Then
                                        For Each contact In group.GetContacts
                                            listOfContactIDs.Add(contact.ID)
                                        Next
                                    End If
                                    If Not group.GetStaticContacts Is Nothing Then
                                        For Each contact In group.GetStaticContacts
                                            listOfContactIDs.Add(contact.ID)
                                        Next
                                    End If
                                Catch ex As Exception
                                    'Nothing to do.
                                End Try
                            Case "OPPORTUNITY"
                                Dim opp As Act.Framework.Opportunities.Opportunity = Opportunities.GetOpportunityByGuid(HostFramework, selectedRow.GetRow.DataRow(RecodGUIDColumnKey))
                                Dim contact As Act.Framework.Contacts.Contact
                                Try
                                    If Not opp.GetContacts Is Nothing Then
                                        For Each contact In opp.GetContacts
                                            listOfContactIDs.Add(contact.ID)
                                        Next
                                    End If
                                Catch ex As Exception
                                    'Nothing to do.
                                End Try

                        End Select
                    End If
                Next
            End If

            ' pms is always assigned by one of the two branches below before it is used.
            Dim pms As Act.Framework.Contacts.ContactList
            If Not lReverseLookup Then
                ' The upper bound is Count - 1, so the array has exactly Count slots. For example,
                ' 3 IDs give pmGuids(2) with indices 0 to 2. With 0 IDs the bound is -1, which
                ' gives an empty array.
                Dim pmGuids(listOfContactIDs.Count - 1) As Guid
                Dim i As Integer = 0
                Dim item As Object
                For Each item In listOfContactIDs
                    ' Each Object item is converted back to a Guid; ArrayList stores the IDs
                    ' untyped.
                    pmGuids(i) = item
                    i += 1
                Next
                ' Only the gathered IDs are requested, in the order the rows were visited.
                pms = HostFramework.Contacts.GetContactsByID(Nothing, pmGuids)
            Else
                'Create a list with all the contacts that are not in the list provided
                Dim ContactList As ContactList
                ' Reverse mode loads every contact in the database and keeps those whose ID was
                ' not gathered from the grid.
                ContactList = HostFramework.Contacts.GetContacts
                ' The array is sized for the worst case, where no contact is excluded, and is
                ' trimmed after the loop.
                Dim pmGuids(ContactList.Count - 1) As Guid
                Dim i As Integer = 0
                For Each contact As Contact In ContactList
                    Dim isInList As Boolean = False
                    ' Every contact is compared against every gathered ID in turn. The work grows
                    ' with total contacts times gathered IDs, and duplicate IDs add comparisons.
                    For Each item In listOfContactIDs
                        ' The comparison is between an untyped list item and a Guid, so it depends
                        ' on late-bound equality.
                        If item = contact.ID Then
                            isInList = True
                            Exit For
                        End If
                    Next
                    If Not isInList Then
                        Try
                            pmGuids(i) = contact.ID
                            i += 1
                        Catch ex As Exception
                            Dim blah As String = "SS"
                        End Try
                    End If
                Next
                ' This trims the array to the i slots actually filled. For example, 10 contacts
                ' with 4 excluded leave i = 6, so the array becomes pmGuids(5). If every contact
                ' was excluded, i = 0 and the array becomes empty.
                ReDim Preserve pmGuids(i - 1)
                pms = HostFramework.Contacts.GetContactsByID(Nothing, pmGuids)
            End If
            ' With SetCurrent False, or no HostApplication, the list is only returned and the UI
            ' is left untouched.
            If SetCurrent Then
                'This bit of code launches the list in the Contact module
                'which the user may not be real pleased about.
                'Raises a programmatic lookup instead,
                'only being done if user wants to set contacts as in CG of Custom Entity
                If Not HostApplication Is Nothing Then
                    'Uses the built in ContactQueryType.MyQuery enum

                    HostApplication.ApplicationState.SetCurrentContactList(pms, New Act.UI.UILookupManager.SimpleContactQuery(Nothing, Act.UI.UILookupManager.SimpleContactQuery.ContactQueryType.MyQuery), False)
                    ' The list view is shown only after the current list has been replaced, so it
                    ' opens on the new contacts. This overload does so even when pms is empty.
                    HostApplication.UIContactManager.ShowListView()
                End If
            End If
            ' The same ContactList object is returned whether or not it was also made current.
            Return pms
        Catch ex As Exception
            ' Errors reaching here come from outside the per-row Try blocks, such as building the
            ' arrays or the framework calls.
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' This overload resolves every grid GUID as a custom sub-entity through Entitymanager rather
    ''' than choosing by an entity name. Otherwise it follows the same gather, then forward or
    ''' reverse lookup, then optional display sequence.
    ''' </summary>
    Public Shared Function CreateLookupGridExCustomEntityContacts(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal SetCurrent As Boolean, ByVal mGrid As Janus.Windows.GridEX.GridEX, ByVal AllRows As Boolean, ByVal lReverseLookup As Boolean, ByVal RecodGUIDColumnKey As String, ByVal Entitymanager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)) As Act.Framework.Contacts.ContactList
        Try
            Dim listOfContactIDs As New ArrayList
            If AllRows Then
                For i = 0 To mGrid.RowCount() - 1
                    Dim row As Janus.Windows.GridEX.GridEXRow = mGrid.GetRow(i)
                    If row.RowType = Janus.Windows.GridEX.RowType.Record Then
                        ' The cell is converted to text and parsed as a Guid. This parse sits
                        ' outside the per-row Try, so an empty or malformed cell throws and aborts
                        ' the whole call.
                        Dim IentityGuid As New Guid(row.DataRow(RecodGUIDColumnKey).ToString)
                        ' The sub-entity is found by GUID through the supplied manager.
                        Dim cei As CustomSubEntityGallanex = GetCustomSubEntityByGuid(IentityGuid, Entitymanager)
                        Dim contact As Act.Framework.Contacts.Contact
                        ' A Nothing result from the lookup, or a failure in GetContacts, is
                        ' swallowed here and skips only this row.
                        Try
                            If Not cei.GetContacts Is Nothing Then
                                For Each contact In cei.GetContacts
                                    listOfContactIDs.Add(contact.ID)
                                Next
                            End If
                        Catch ex As Exception
                            'Nothing to do.
                        End Try
                    End If
                Next
            Else
                For Each selectedRow As Janus.Windows.GridEX.GridEXSelectedItem In mGrid.SelectedItems
                    If selectedRow.RowType = Janus.Windows.GridEX.RowType.Record Then
                        ' Selected rows go through the same parse-then-lookup path, so a malformed
                        ' GUID in any selected record row also aborts the call.
                        Dim IentityGuid As New Guid(selectedRow.GetRow.DataRow(RecodGUIDColumnKey).ToString)
                        Dim cei As CustomSubEntityGallanex = GetCustomSubEntityByGuid(IentityGuid, Entitymanager)
                        Dim contact As Act.Framework.Contacts.Contact
                        Try
                            If Not cei.GetContacts Is Nothing Then
                                For Each contact In cei.GetContacts
                                    listOfContactIDs.Add(contact.ID)
                                Next
                            End If
                        Catch ex As Exception
                            'Nothing to do.
                        End Try
                    End If
                Next
            End If

            Dim pms As Act.Framework.Contacts.ContactList
            If Not lReverseLookup Then
                ' The array has one slot per gathered ID and is empty when none were gathered, as
                ' in the first overload.
                Dim pmGuids(listOfContactIDs.Count - 1) As Guid
                Dim i As Integer = 0
                Dim item As Object
                For Each item In listOfContactIDs
                    pmGuids(i) = item
                    i += 1
                Next
                pms = HostFramework.Contacts.GetContactsByID(Nothing, pmGuids)
            Else
                'Create a list with all the contacts that are not in the list provided
                Dim ContactList As ContactList
                ' Reverse mode again starts from every contact in the database and excludes the
                ' gathered IDs.
                ContactList = HostFramework.Contacts.GetContacts
                Dim pmGuids(ContactList.Count - 1) As Guid
                Dim i As Integer = 0
                For Each contact As Contact In ContactList
                    Dim isInList As Boolean = False
                    For Each item In listOfContactIDs
                        If item = contact.ID Then
                            isInList = True
                            Exit For
                        End If
                    Next
                    If Not isInList Then
                        ' No Try guards this write; i cannot pass the array bound because at most
                        ' one slot is filled per contact.
                        pmGuids(i) = contact.ID
                        i += 1
                    End If
                Next
                ' This trims the array to the i filled slots; i = 0 gives an empty array.
                ReDim Preserve pmGuids(i - 1)
                pms = HostFramework.Contacts.GetContactsByID(Nothing, pmGuids)
            End If
            If SetCurrent Then
                'This bit of code launches the list in the Contact module
                'which the user may not be real pleased about.
                'Raises a programmatic lookup instead,
                'only being done if user wants to set contacts as in CG of Custom Entity
                If Not HostApplication Is Nothing Then
                    ' Unlike the first overload, an empty result neither replaces the current
                    ' contact list nor opens the list view.
                    If pms.Count > 0 Then
                        'Uses the built in ContactQueryType.MyQuery enum
                        HostApplication.ApplicationState.SetCurrentContactList(pms, New Act.UI.UILookupManager.SimpleContactQuery(Nothing, Act.UI.UILookupManager.SimpleContactQuery.ContactQueryType.MyQuery), False)
                        ' The list view is opened after the current list has been set, so it shows
                        ' the new contacts.
                        HostApplication.UIContactManager.ShowListView()
                    End If
                End If
            End If
            ' pms is returned even when it is empty or when SetCurrent skipped the UI update.
            Return pms
        Catch ex As Exception
            ' Only failures outside the per-row Try blocks reach this point, including a bad GUID
            ' parse.
            Throw ex
        End Try
    End Function
End Class
