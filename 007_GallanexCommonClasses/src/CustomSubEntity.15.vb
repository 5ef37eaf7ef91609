' Shared helpers on the CustomSubEntity partial class serve three jobs: loading an opportunity's
' custom sub-entities, building Act SortCriteria arrays, and turning contact and group lists into
' display text. Sort keys from a GridEX grid or plain field names go through a chain of
' field-descriptor lookups, and the first lookup that returns a descriptor wins. The sort builders
' return Nothing as soon as any key fails to resolve, so callers get either a full sort or none.
' The contact text overload that takes display settings first reloads the contacts in sorted order
' through ContactsListAttachedREOrder, then formats each one.
#Region "Imports..."

Imports System.ComponentModel
Imports Act.Framework
Imports Act.Framework.Base
Imports Act.Framework.Base.Collections
Imports Act.Framework.Database
Imports Act.Framework.Contacts
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports Act.Framework.Companies
Imports Act.Framework.CustomEntities
Imports Act.Shared.Collections
Imports Janus.Windows.GridEX
Imports System.Web
Imports Gallanex.Common
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Enumerations
Imports Act.UI
Imports Janus.Windows.UI.TabStrip
Imports Act.UI.TabStrip
Imports Act.UI.Syncfusion.TabControl
Imports Gallanex.Common.Toolkit

#End Region

Partial Public Class CustomSubEntity

    '---------------------------------------------------------------------------------------------------------------
    Public Shared Function GetEntityList _
            ( _
            ByVal HostApplication As ActApplication, _
            ByVal HostFramework As ActFramework, _
            ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), _
            ByVal cOpportunity As Opportunity, _
            ByVal SortCriteria() As SortCriteria, _
            ByVal FilterCriteria() As IFilterCriteria _
            ) As CustomEntityList(Of CustomSubEntityGallanex)
        '-----------------------------------------------------------------------------------------------------------
        'Reason:    Loads the sub entities of the opportunity and attaches the field descriptors to the list
        '-----------------------------------------------------------------------------------------------------------
        Try

            Dim oList As CustomEntityList(Of CustomSubEntityGallanex)
            Dim oNewDescriptor As CustomEntityFieldDescriptor

            ' Starts as Nothing so that a missing opportunity yields Nothing instead of an empty
            ' list.
            oList = Nothing

            If cOpportunity IsNot Nothing Then

                ' The second argument is passed as Nothing, so the manager is asked for the
                ' opportunity's sub-entities without extra criteria.
                oList = EntityManager.GetCustomSubEntities(cOpportunity, Nothing)

                ' Each descriptor the manager reports is appended to the list's own
                ' FieldDescriptors, so the list carries the field metadata together with the rows.
                Dim descriptors As CustomEntityFieldDescriptor() = EntityManager.GetCustomEntityFieldDescriptors()
                For Each oNewDescriptor In descriptors
                    oList.FieldDescriptors.Add(oNewDescriptor)
                Next
            Else
                oList = Nothing
            End If

            Return oList
        Catch ex As System.Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Converts the GridEX sort keys in alSortKeys into an array with one SortCriteria per key, in
    ''' key order. The result is Nothing if the list is empty, if any key has no column key, if any
    ''' key cannot be matched to a descriptor, or if any exception occurs.
    ''' </summary>
    Public Shared Function GetSortCriteriaFromArrayList(ByVal alSortKeys As ArrayList, ByVal manager As CustomSubEntityManager(Of CustomSubEntityGallanex)) As SortCriteria()
        'Reason:    Allow sort of lookup fields on the client

        Dim oKey As GridEXSortKey
        ' Sized to the key count up front, so each resolved key fills the next slot through
        ' iIndex. A count of zero gives an empty array, which the next check turns into Nothing.
        Dim SortCriteria(alSortKeys.Count - 1) As SortCriteria
        Dim oNewCriteria As SortCriteria
        Dim iIndex As Integer = 0

        Dim oFieldDescriptor As CustomEntityFieldDescriptor
        Dim sClientName As String
        Dim sColumnName As String

        Try

            If alSortKeys.Count = 0 Then
                Return Nothing
            End If

            For Each oKey In alSortKeys
                If oKey.Column.Key IsNot Nothing Then
                    ' The key is split at its first dot: "Table.Field" gives "Table" and "Field".
                    ' A key without a dot gives the whole key for both.
                    sClientName = If(oKey.Column.Key.IndexOf(".") < 0, oKey.Column.Key, oKey.Column.Key.Substring(0, oKey.Column.Key.IndexOf(".")))
                    ' Because the split is at the first dot, a key "A.B.C" gives client name "A"
                    ' and column name "B.C".
                    sColumnName = oKey.Column.Key.Substring(oKey.Column.Key.IndexOf(".") + 1)

                    ' Descriptor lookup runs as a four-step fallback: alias using the split parts,
                    ' alias using the whole key, column name using the split parts, then column
                    ' name using the whole key. The first lookup that does not return Nothing is
                    ' used.
                    oFieldDescriptor = GetFieldDescriptorByAlias(sClientName, sColumnName, manager)

                    'Fall back to the whole key as alias
                    If oFieldDescriptor Is Nothing Then
                        oFieldDescriptor = GetFieldDescriptorByAlias(oKey.Column.Key, manager)
                    End If

                    'Fall back to the column name
                    If oFieldDescriptor Is Nothing Then
                        oFieldDescriptor = GetFieldDescriptorByColumnName(sClientName, sColumnName, manager)
                    End If

                    'Fall back to the whole key as column name
                    If oFieldDescriptor Is Nothing Then
                        oFieldDescriptor = GetFieldDescriptorByColumnName(oKey.Column.Key, manager)
                    End If

                    ' A resolved descriptor becomes a criterion whose direction follows the grid
                    ' key. Any GridEX order other than Ascending maps to Descending.
                    If oFieldDescriptor IsNot Nothing Then
                        If oKey.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending Then
                            oNewCriteria = New SortCriteria(oFieldDescriptor, ListSortDirection.Ascending)
                        Else
                            oNewCriteria = New SortCriteria(oFieldDescriptor, ListSortDirection.Descending)
                        End If

                        If SortCriteria Is Nothing Then
                            Dim cSortCriteria(0) As SortCriteria
                            ' The integers 0 and 1 stand for ListSortDirection.Ascending and
                            ' Descending.
                            cSortCriteria(0) = New SortCriteria(oFieldDescriptor, IIf(oKey.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending, 0, 1))
                            SortCriteria = cSortCriteria
                        Else
                            SortCriteria(iIndex) = oNewCriteria
                            iIndex += 1
                        End If
                    Else
                        ' An unresolved key drops the whole sort rather than returning a partial
                        ' one.
                        SortCriteria = Nothing
                        Exit For
                    End If
                Else
                    SortCriteria = Nothing
                    Exit For
                End If
            Next

            ' After an early exit the array is Nothing, so this index throws and the Catch returns
            ' Nothing. Either way, the caller receives Nothing.
            If SortCriteria(0) Is Nothing Then
                SortCriteria = Nothing
            End If

            Return SortCriteria

        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Builds one SortCriteria per field name, all sharing cSortDirection. The array starts with
    ''' one slot and grows as names resolve. Any name that cannot be resolved makes the whole result
    ''' Nothing, and an empty name array also yields Nothing.
    ''' </summary>
    Public Shared Function GetSortCriteriaFromACTFields _
            ( _
            ByVal cFieldNames() As String, _
            ByVal cEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), _
            ByVal cSortDirection As ListSortDirection _
            ) As Act.Shared.Collections.SortCriteria()
        'Reason:    Allow sort of lookup fields on the client
        'Notes:     Builds sort criteria from the passed field names
        '--------------------------------------------

        Dim oSortCriteria(0) As Act.Shared.Collections.SortCriteria
        Dim oNewCriteria As Act.Shared.Collections.SortCriteria

        Dim oFieldDescriptor As CustomEntityFieldDescriptor
        Dim x As Integer = 0

        Try

            For Each sFieldName As String In cFieldNames
                'Always try the most common first, to speed up response
                oFieldDescriptor = GetFieldDescriptorByAlias(sFieldName, sFieldName, cEntityManager)

                ' Fallback order after the split-pair alias lookup: whole-name alias, then column
                ' name with the name as both parts, then whole-name column name.
                If oFieldDescriptor Is Nothing Then
                    oFieldDescriptor = GetFieldDescriptorByAlias(sFieldName, cEntityManager)
                End If

                If oFieldDescriptor Is Nothing Then
                    oFieldDescriptor = GetFieldDescriptorByColumnName(sFieldName, sFieldName, cEntityManager)
                End If

                If oFieldDescriptor Is Nothing Then
                    oFieldDescriptor = GetFieldDescriptorByColumnName(sFieldName, cEntityManager)
                End If


                If oFieldDescriptor IsNot Nothing Then
                    ' A CurrencyUnit field is not used as the sort field; the CREATEDATE column is
                    ' used in its place. If that lookup returns Nothing, the check below drops the
                    ' entire sort.
                    If oFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.CurrencyUnit Then
                        oFieldDescriptor = GetFieldDescriptorByColumnName("CREATEDATE", cEntityManager)
                    End If


                    If oFieldDescriptor IsNot Nothing Then
                        If oFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.CurrencyUnit Then
                            oFieldDescriptor = GetFieldDescriptorByColumnName("CREATEDATE", cEntityManager)
                        End If

                        ' The criterion is built once here but only stored in the Else branch. The
                        ' Nothing branch builds its own equivalent instance.
                        oNewCriteria = New SortCriteria(oFieldDescriptor, cSortDirection)

                        If oSortCriteria Is Nothing Then
                            Dim cSortCriteria(0) As Act.Shared.Collections.SortCriteria
                            cSortCriteria(0) = New SortCriteria(oFieldDescriptor, cSortDirection)
                            oSortCriteria = cSortCriteria
                        Else
                            ' Grows the array one slot at a time. For three names, x runs 0, 1, 2:
                            ' the first name fills the original slot 0, and the second and third
                            ' each trigger ReDim Preserve to upper bounds 1 and 2.
                            If x > oSortCriteria.GetUpperBound(0) Then
                                ReDim Preserve oSortCriteria(x)
                            End If
                            oSortCriteria(x) = oNewCriteria
                            x = x + 1
                        End If
                    Else
                        oSortCriteria = Nothing
                        Exit For
                    End If
                Else
                    oSortCriteria = Nothing
                    Exit For
                End If
            Next

            ' With no names, or after an early exit that set the array to Nothing, this index
            ' either finds slot 0 empty or throws. Both paths end in a Nothing result.
            If oSortCriteria(0) Is Nothing Then
                oSortCriteria = Nothing
            End If

            Return oSortCriteria

        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Reads the root table's sort keys straight from the grid and resolves each column with
    ''' GetFieldDescriptorByANY. Errors are logged under "GetSortCriteriaFromGridEx" and give
    ''' Nothing. A grid without a root table, or with no sort keys, also gives Nothing.
    ''' </summary>
    Public Shared Function GetSortCriteriaFromGridEx(ByVal mGrid As Janus.Windows.GridEX.GridEX, _
                                                     ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)) As SortCriteria()
        Dim oKey As GridEXSortKey
        Dim SortCriteria() As SortCriteria
        Dim oNewCriteria As SortCriteria

        Dim oFieldDescriptor As CustomEntityFieldDescriptor

        Try

            If mGrid.RootTable Is Nothing Then
                Return Nothing
            End If

            ' Sized to the number of sort keys before the zero check. Zero keys give an empty
            ' array, and the method then returns Nothing.
            ReDim SortCriteria(mGrid.RootTable.SortKeys.Count - 1)

            If mGrid.RootTable.SortKeys.Count = 0 Then
                Return Nothing
            End If

            For Each oKey In mGrid.RootTable.SortKeys
                If oKey.Column.Key IsNot Nothing Then
                    oFieldDescriptor = Nothing

                    If oFieldDescriptor Is Nothing Then
                        ' The lookup uses the column behind the column's SortKey, not the column
                        ' key, so the grid's sort column decides which descriptor is matched.
                        oFieldDescriptor = GetFieldDescriptorByANY(oKey.Column.SortKey.Column, EntityManager)
                    End If

                    If oFieldDescriptor Is Nothing Then
                        oFieldDescriptor = GetFieldDescriptorByANY(oKey.Column.SortKey.Column, EntityManager)
                    End If

                    If oFieldDescriptor IsNot Nothing Then
                        ' CurrencyUnit and Internal fields are both swapped for the CREATEDATE
                        ' descriptor, so those columns sort by creation date.
                        If oFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.CurrencyUnit Or oFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Internal Then
                            oFieldDescriptor = GetFieldDescriptorByColumnName("CREATEDATE", EntityManager)
                        End If

                        If oKey.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending Then
                            oNewCriteria = New SortCriteria(oFieldDescriptor, ListSortDirection.Ascending)
                        Else
                            oNewCriteria = New SortCriteria(oFieldDescriptor, ListSortDirection.Descending)
                        End If

                        If SortCriteria Is Nothing Then
                            ReDim SortCriteria(0)
                            SortCriteria(0) = New SortCriteria(oFieldDescriptor, IIf(oKey.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending, 0, 1))
                        Else
                            ' Each criterion is stored at its sort key's own Index in the grid
                            ' collection, keeping the grid's priority order: key 0 is the primary
                            ' sort, key 1 the secondary, and so on.
                            SortCriteria(oKey.Index) = oNewCriteria
                        End If
                    Else
                        SortCriteria = Nothing
                        Exit For
                    End If
                Else
                    SortCriteria = Nothing
                    Exit For
                End If
            Next

            ' The Nothing guard keeps the index check from throwing after an early exit, so that
            ' path returns Nothing without going through the Catch.
            If SortCriteria IsNot Nothing Then
                If SortCriteria(0) Is Nothing Then
                    SortCriteria = Nothing
                End If
            End If

            Return SortCriteria

        Catch ex As Exception
            LogError.Write(ex, "GetSortCriteriaFromGridEx")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Formats each contact as "FullName [Company]". A missing name or company becomes an empty
    ''' string, so the brackets always appear, e.g. "[X]" when only the company is known. A Nothing
    ''' list gives an empty string.
    ''' </summary>
    Public Shared Function GetContactListText(ByVal cContactList As ContactList, ByVal lMultiLine As Boolean) As String
        '----------------------------------------------------------------
        'Reason:    Extract full name and company from contact list
        'Params:    cContactList: Contact list we are trying to extract from
        '           lMultiLine: Set to true if we want one contact per line
        'Returns:   String list of contacts
        '----------------------------------------------------------------
        Dim cContact As Contact
        Dim sContacts As String

        Try
            sContacts = String.Empty
            If cContactList IsNot Nothing Then
                For Each cContact In cContactList
                    ' lMultiLine picks the separator: vbCr for one contact per line, otherwise " ;
                    ' ". No separator comes before the first entry because sContacts is still
                    ' empty then.
                    If lMultiLine Then
                        sContacts = sContacts + IIf(sContacts = String.Empty, "", vbCr) + IIf(cContact.FullName Is Nothing, "", cContact.FullName) + " [" + IIf(cContact.Company Is Nothing, "", cContact.Company) + "]"
                    Else
                        sContacts = sContacts + IIf(sContacts = String.Empty, "", " ; ") + IIf(cContact.FullName Is Nothing, "", cContact.FullName) + " [" + IIf(cContact.Company Is Nothing, "", cContact.Company) + "]"
                    End If
                Next
            End If

            Return sContacts
        Catch ex As Exception
            LogError.Write(ex, "GetContactText")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Reloads the contacts sorted by the display settings, then joins one entry per contact with "
    ''' ; ". lMultiLine is passed to the reorder helper but does not change the separator here. A
    ''' Nothing list, or any exception, ends with the final Return Nothing.
    ''' </summary>
    Public Shared Function GetContactListText _
            ( _
            ByVal HostFramework As ActFramework, _
            ByVal cContactList As ContactList, _
            ByVal lMultiLine As Boolean, _
            ByVal sContactsDisplayType As String, _
            ByVal sContactsDisplayOrder As String _
            ) As String
        '-----------------------------------------
        'Reason:    Builds the contact text in the order and with the types chosen by the display settings
        '-----------------------------------------

        Dim oItem As Contact
        Dim cResultContact As String

        Dim cSortedContactList As Act.Framework.Contacts.ContactList
        Try
            If cContactList IsNot Nothing Then
                cResultContact = String.Empty
                'Create new Sorted Contact List for processing
                cSortedContactList = ContactsListAttachedREOrder _
                    ( _
                    HostFramework, _
                    cContactList, _
                    lMultiLine, _
                    sContactsDisplayType, _
                    sContactsDisplayOrder _
                    )

                ' Walks the reloaded list, so the output order is the database sort order and not
                ' the order of cContactList.
                For Each oItem In cSortedContactList
                    Dim cContactEntry As String = String.Empty

                    ' Comparisons are made on upper-cased text, so setting names match whatever
                    ' their letter case. An empty display type uses the default format, which adds
                    ' " [Company]" only when the company is not Nothing.
                    If sContactsDisplayType.ToString.ToUpper = "Contacts and Users ( ACT! default)".ToString.ToUpper Or sContactsDisplayType = String.Empty Then
                        'LOGIC 1:  If first column is Named Contacts and Users, just extract Names and Company fields
                        cContactEntry = IIf(oItem.FullName Is Nothing, "", oItem.FullName) + IIf(oItem.Company Is Nothing, "", " [" & oItem.Company & "]")
                    Else
                        'LOGIC 2:  If first column is not Named Contacts and Users, extract from contact or user list according to type
                        Select Case sContactsDisplayType.ToString.ToUpper

                            Case "Contacts First Then Users".ToString.ToUpper
                                cContactEntry = IIf(oItem.FullName Is Nothing, "", oItem.FullName) + IIf(oItem.Company Is Nothing, "", " [" & oItem.Company & "]")

                            Case "Contacts Only ( No users )".ToString.ToUpper
                                ' In "Contacts Only" mode, user records leave cContactEntry empty
                                ' and so add nothing to the result; "Users Only" works the same
                                ' way for contact records.
                                If oItem.ContactType = ContactType.CONTACT Then
                                    cContactEntry = IIf(oItem.FullName Is Nothing, "", oItem.FullName) + IIf(oItem.Company Is Nothing, "", " [" & oItem.Company & "]")
                                Else
                                    ''SKIP - DEAL WITH NEXT CONTACT
                                End If

                            Case "Users First Then Contacts".ToString.ToUpper
                                cContactEntry = IIf(oItem.FullName Is Nothing, "", oItem.FullName) + IIf(oItem.Company Is Nothing, "", " [" & oItem.Company & "]")

                            Case "Users Only ( No Contacts )".ToString.ToUpper
                                If oItem.ContactType = ContactType.USER Then
                                    cContactEntry = IIf(oItem.FullName Is Nothing, "", oItem.FullName) + IIf(oItem.Company Is Nothing, "", " [" & oItem.Company & "]")
                                Else
                                    ''SKIP - DEAL WITH NEXT CONTACT
                                End If


                            Case Else
                                cContactEntry = IIf(oItem.FullName Is Nothing, "", oItem.FullName) + IIf(oItem.Company Is Nothing, "", " [" & oItem.Company & "]")
                        End Select
                    End If

                    ' The first entry is taken even if it is empty. Later empty entries are
                    ' skipped, so a skipped leading record adds no stray separator.
                    If cResultContact = String.Empty Then
                        cResultContact = cContactEntry
                    Else
                        If cContactEntry <> String.Empty Then
                            cResultContact &= " ; " & cContactEntry
                        End If
                    End If
                Next


                Return cResultContact
            End If

        Catch ex As Exception
            LogError.Write(ex, "MultipleContactNames:Sorted")
        End Try

        ' Reached when cContactList is Nothing or when an exception was logged above.
        Return Nothing
    End Function

    ''' <summary>
    ''' Collects the IDs of cContactList and reloads them through GetContactsByID with sort criteria
    ''' built from the display settings. If a sorted query throws, the same IDs are reloaded without
    ''' sorting. A Nothing input list throws on Count, is logged, and gives Nothing.
    ''' </summary>
    Public Shared Function ContactsListAttachedREOrder _
            ( _
            ByVal HostFramework As ActFramework, _
            ByVal cContactList As ContactList, _
            ByVal lMultiLine As Boolean, _
            ByVal sContactsDisplayType As String, _
            ByVal sContactsDisplayOrder As String _
            ) As ContactList
        '-----------------------------------------
        'Reason:    Reloads the contacts sorted by the display type and display order field
        'Returns:   Sorted Contact List
        '           cContactList is original list
        '-----------------------------------------

        Dim Contact As Contact

        Dim cList As ContactList
        Dim cArrayIds() As System.Guid
        '-----------------------------------------
        Try
            'Build array of GUIDS for original contact list
            ReDim cArrayIds(cContactList.Count - 1)

            ' The index i keeps cArrayIds in the same order the list enumerates its contacts.
            Dim i As Integer = 0
            For Each Contact In cContactList
                cArrayIds(i) = Contact.ID
                i += 1
            Next

            'Create New Contact List

            cList = Nothing

            ' This inner Try covers descriptor lookup and criteria building. If any of that fails,
            ' the IDs are still reloaded without a sort.
            Try

                'even though drop down is named or saved as Contacts First then users 
                'we want to sort the Resolve field as the second sort order
                If sContactsDisplayType.ToString.ToUpper = "Contacts First Then Users".ToString.ToUpper Or _
                    sContactsDisplayType.ToString.ToUpper = "Users First Then Contacts".ToString.ToUpper Then
                    'first sort must be by Is_User field
                    Dim oUser As ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByColumnName(HostFramework, "ISUSER")

                    ' The ISUSER column is the primary key: Ascending for "Contacts First Then
                    ' Users" and Descending for "Users First Then Contacts".
                    Dim sort As ListSortDirection = ComponentModel.ListSortDirection.Ascending

                    If sContactsDisplayType.ToString.ToUpper = "Contacts First Then Users".ToString.ToUpper Then
                        sort = ComponentModel.ListSortDirection.Ascending
                    Else
                        sort = ComponentModel.ListSortDirection.Descending
                    End If

                    Dim sFirstSort() As SortCriteria = {New Act.Shared.Collections.SortCriteria(oUser, sort)}

                    ' Resizing to two slots keeps the ISUSER criterion at index 0 and frees index
                    ' 1 for the display-order field, which always sorts ascending.
                    Array.Resize(sFirstSort, 2)

                    'second field is resolve contact list order
                    Dim oContact As ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByColumnName(HostFramework, sContactsDisplayOrder)


                    'sort first by Is_User then by Field
                    sFirstSort(1) = New Act.Shared.Collections.SortCriteria(oContact, System.ComponentModel.ListSortDirection.Ascending)

                    'Sort Contacts via SQL
                    Try
                        cList = HostFramework.Contacts.GetContactsByID(sFirstSort, cArrayIds)
                    Catch ex As Exception
                        ' If the two-field sort fails, for example when sContactsDisplayOrder
                        ' names no known column, the contacts are still returned, but unsorted.
                        cList = HostFramework.Contacts.GetContactsByID(Nothing, cArrayIds)
                    End Try
                Else
                    ' Any other display type sorts only by the sContactsDisplayOrder column,
                    ' ascending.
                    Dim oContact As ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByColumnName(HostFramework, sContactsDisplayOrder)

                    Dim cSortFirst() As SortCriteria = {New Act.Shared.Collections.SortCriteria(oContact, System.ComponentModel.ListSortDirection.Ascending)}

                    'Sort Contacts via SQL
                    Try
                        cList = HostFramework.Contacts.GetContactsByID(cSortFirst, cArrayIds)
                    Catch ex As Exception
                        cList = HostFramework.Contacts.GetContactsByID(Nothing, cArrayIds)
                    End Try
                End If


            Catch ex As Exception
                ' Final fallback so a failure while building criteria still returns the contacts.
                cList = HostFramework.Contacts.GetContactsByID(Nothing, cArrayIds)
            End Try
            '-----------------------------------------

            Return cList
        Catch ex As Exception
            LogError.Write(ex, "ContactsListAttachedREOrder")
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Formats a single contact as "FullName [Company]", with brackets always present. sContacts is
    ''' empty when the separator test runs, so no " ; " prefix is ever added. A Nothing contact
    ''' throws and gives Nothing.
    ''' </summary>
    Public Shared Function GetContactText(ByVal cContact As Contact) As String
        Try
            Dim sContacts As String = String.Empty

            sContacts = _
                    IIf(sContacts = String.Empty, "", " ; ") + _
                    IIf(cContact.FullName Is Nothing, "", cContact.FullName) + _
                    " [" + IIf(cContact.Company Is Nothing, "", cContact.Company) + "]"

            Return sContacts
        Catch ex As Exception
            LogError.Write(ex, "GetContactText")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Joins group names with vbCr or " ; ", depending on lMultiLine. A Nothing list gives an empty
    ''' string, and an exception gives Nothing.
    ''' </summary>
    Public Shared Function GetGroupListText(ByVal HostFramework As ActFramework, ByVal cGroupList As GroupList, ByVal lMultiLine As Boolean) As String
        '----------------------------------------------------------------
        'Reason:    Extract group names from group list
        'Params:    cGroupList: Group list we are trying to extract from
        '           lMultiLine: Set to true if we want one group per line
        'Returns:   String list of groups
        '----------------------------------------------------------------
        Dim oField As GroupFieldDescriptor
        Dim cGroup As Group
        Dim sGroups As String

        Try
            sGroups = String.Empty

            If Not cGroupList Is Nothing Then
                ' The name descriptor is found by data member first and by display name "Group
                ' Name" second. The same descriptor then reads the value from every group.
                oField = Groups.GetGroupFieldDescriptorByDataMember(HostFramework, "TBL_GROUP.NAME")
                If oField Is Nothing Then
                    oField = Groups.GetGroupFieldDescriptorByDisplayName(HostFramework, "Group Name")
                End If
                If Not oField Is Nothing Then
                    For Each cGroup In cGroupList
                        If lMultiLine Then
                            sGroups = sGroups + IIf(sGroups = String.Empty, "", vbCr) + oField.GetValue(cGroup)
                        Else
                            sGroups = sGroups + IIf(sGroups = String.Empty, "", " ; ") + oField.GetValue(cGroup)
                        End If
                    Next
                Else
                    ' When neither lookup finds the field, the method returns this text in place
                    ' of the group names.
                    sGroups = "TBL_GROUP.NAME field is missing"
                End If
            End If

            Return sGroups
        Catch ex As Exception
            LogError.Write(ex, "GetGroupListText")
            Return Nothing
        End Try
    End Function

End Class
