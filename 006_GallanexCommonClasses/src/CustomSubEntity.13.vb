' Shared helpers on the partial CustomSubEntity class turn grid sort keys or field names into Act!
' sort criteria, load a sub-entity list for an opportunity, and render contact and group lists as
' display text. The sort helpers resolve each key to a custom entity field descriptor through
' GetFieldDescriptorByAlias, GetFieldDescriptorByColumnName or GetFieldDescriptorByANY, and return
' Nothing as soon as one key cannot be resolved. The text helpers join one entry per item with
' vbCr or " ; ". The sorted contact overload first re-fetches its contacts through
' ContactsListAttachedREOrder, so the joined text follows the chosen order. GetEntityList rethrows
' its exceptions, while the other helpers return Nothing and log the error first, except the two
' builders that take field names or an ArrayList.
#Region " Imports "

Imports Act.Shared.Collections.SortCriteria

#End Region

Partial Public Class CustomSubEntity

#Region " CustomSubEntityList "

    ''' --------------------------------------------------------------------------------
    ''' <param name="EntityManager">The associated custom entity manager</param>
    ''' <param name="SortCriteria">The list of sort fields / directions.</param>
    ''' <param name="FilterCriteria">The list of filter fields / operators / values.</param>
    ''' <returns>A custom entity list of the specified custom entities.</returns>
    ''' --------------------------------------------------------------------------------
    Public Shared Function GetEntityList(ByVal EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), _
                                      ByVal cOpportunity As Act.Framework.Opportunities.Opportunity, _
                                      ByVal SortCriteria() As Act.Shared.Collections.SortCriteria, _
                                      ByVal FilterCriteria() As Act.Framework.IFilterCriteria) As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
        ' Returns Nothing when no opportunity is given. Otherwise it asks the manager for the
        ' sub-entities linked to that opportunity, using the supplied filters. Any exception is
        ' passed back to the caller.
        Try

            Dim oList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex) = Nothing
            If cOpportunity IsNot Nothing Then

                'Note:was passing sort criteria as null so that data from all states are fetched and all linked calls can be viewed
                oList = EntityManager.GetCustomSubEntities(cOpportunity, Nothing, FilterCriteria)

                ' The returned list receives every field descriptor the manager reports, so
                ' callers can read field metadata from the list itself.
                For Each oDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor In EntityManager.GetCustomEntityFieldDescriptors()
                    oList.FieldDescriptors.Add(oDescriptor)
                Next
            Else
                oList = Nothing
            End If

            Return oList

        Catch oEx As System.Exception
            Throw oEx
        End Try
    End Function

#End Region

#Region " Sort : Orders / Activities / Opportunities / Filters / Samples / PastServices "

    ''' <summary>
    ''' Converts Janus GridEX sort keys held in an ArrayList into Act! sort criteria, one per key,
    ''' in list order. The result is Nothing, never a partial sort, in any of these cases: an empty
    ''' list, a key with a null column key, or a key whose field cannot be resolved. Any exception
    ''' also gives Nothing and is not logged.
    ''' </summary>
    Public Shared Function GetSortCriteriaFromArrayList(ByVal alSortKeys As ArrayList, _
                                                        ByVal manager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)) As Act.Shared.Collections.SortCriteria()
        Dim oSortCriteria(alSortKeys.Count - 1) As Act.Shared.Collections.SortCriteria
        ' iIndex is the next free slot, so resolved criteria keep the same order as the keys.
        Dim iIndex As Integer = 0
        Try
            If alSortKeys.Count = 0 Then Return Nothing
            For Each GridExSortKey As Janus.Windows.GridEX.GridEXSortKey In alSortKeys
                Dim SortCriteria As Act.Shared.Collections.SortCriteria
                If GridExSortKey.Column.Key IsNot Nothing Then
                    ' The key is split at its first dot into a table part and a field part, so
                    ' "TBL.FIELD" gives t = "TBL" and d = "FIELD". A key with no dot gives the
                    ' whole key for both.
                    Dim t As String = If(GridExSortKey.Column.Key.IndexOf(".") < 0, GridExSortKey.Column.Key, GridExSortKey.Column.Key.Substring(0, GridExSortKey.Column.Key.IndexOf(".")))
                    Dim d As String = GridExSortKey.Column.Key.Substring(GridExSortKey.Column.Key.IndexOf(".") + 1)
                    ' Four lookups are tried in turn, and the first non-null descriptor wins:
                    ' alias by table and field, alias by the whole key, column name by table and
                    ' field, then column name by the whole key. For a key "TBL.FIELD", each lookup
                    ' kind tries the split form before "TBL.FIELD" itself.
                    Dim oCustomEntityFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = GetFieldDescriptorByAlias(t, d, manager)
                    If oCustomEntityFieldDescriptor Is Nothing Then oCustomEntityFieldDescriptor = GetFieldDescriptorByAlias(GridExSortKey.Column.Key, manager)
                    If oCustomEntityFieldDescriptor Is Nothing Then oCustomEntityFieldDescriptor = GetFieldDescriptorByColumnName(t, d, manager)
                    If oCustomEntityFieldDescriptor Is Nothing Then oCustomEntityFieldDescriptor = GetFieldDescriptorByColumnName(GridExSortKey.Column.Key, manager)
                    If oCustomEntityFieldDescriptor IsNot Nothing Then
                        ' Only SortOrder.Ascending maps to ascending; every other grid sort order
                        ' becomes descending.
                        If GridExSortKey.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending Then
                            SortCriteria = New Act.Shared.Collections.SortCriteria(oCustomEntityFieldDescriptor, System.ComponentModel.ListSortDirection.Ascending)
                        Else
                            SortCriteria = New Act.Shared.Collections.SortCriteria(oCustomEntityFieldDescriptor, System.ComponentModel.ListSortDirection.Descending)
                        End If
                        If oSortCriteria Is Nothing Then
                            oSortCriteria = {New Act.Shared.Collections.SortCriteria(oCustomEntityFieldDescriptor, CType(IIf(GridExSortKey.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending, 0, 1), System.ComponentModel.ListSortDirection))}
                        Else
                            oSortCriteria(iIndex) = SortCriteria
                            iIndex += 1
                        End If
                    Else
                        ' One unresolved key abandons the whole conversion, and the method then
                        ' returns Nothing.
                        oSortCriteria = Nothing
                        Exit For
                    End If
                Else
                    oSortCriteria = Nothing
                    Exit For
                End If
            Next

            ' A first slot that is still empty means no criterion was stored, so Nothing is
            ' returned instead of an array of nulls.
            If oSortCriteria(0) Is Nothing Then
                oSortCriteria = Nothing
            End If

            Return oSortCriteria

        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Builds one sort criterion per Act! field name, all with the same direction and in the order
    ''' of cFieldNames. Each name is tried as table and field, then alone, first as an alias and
    ''' then as a column name. Memo fields are swapped for the CREATEDATE column, so sorting on a
    ''' memo field sorts by creation date instead. A name that resolves to nothing gives Nothing, as
    ''' does a null or empty name array.
    ''' </summary>
    Public Shared Function GetSortCriteriaFromACTFields(ByVal cFieldNames() As String, ByVal cEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal cSortDirection As System.ComponentModel.ListSortDirection) As Act.Shared.Collections.SortCriteria()
        Dim oSortCriteria(0) As Act.Shared.Collections.SortCriteria
        Try
            ReDim oSortCriteria(cFieldNames.Length - 1)
            Dim SortCriteria As Act.Shared.Collections.SortCriteria
            Dim i As Integer = 0
            ' i counts the stored criteria, so they keep the order of cFieldNames.
            For Each cFieldName As String In cFieldNames
                Dim oCustomEntityFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = GetFieldDescriptorByAlias(cFieldName, cFieldName, cEntityManager)
                If oCustomEntityFieldDescriptor Is Nothing Then oCustomEntityFieldDescriptor = GetFieldDescriptorByAlias(cFieldName, cEntityManager)
                If oCustomEntityFieldDescriptor Is Nothing Then oCustomEntityFieldDescriptor = GetFieldDescriptorByColumnName(cFieldName, cFieldName, cEntityManager)
                If oCustomEntityFieldDescriptor Is Nothing Then oCustomEntityFieldDescriptor = GetFieldDescriptorByColumnName(cFieldName, cEntityManager)
                If oCustomEntityFieldDescriptor IsNot Nothing Then
                    ' Example: a memo field requested with Descending yields a criterion on
                    ' CREATEDATE, Descending.
                    If oCustomEntityFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Memo Then
                        oCustomEntityFieldDescriptor = GetFieldDescriptorByColumnName("CREATEDATE", cEntityManager)
                    End If
                    ' When the CREATEDATE lookup gives Nothing, the Else branch clears the result,
                    ' so the method returns Nothing.
                    If oCustomEntityFieldDescriptor IsNot Nothing Then
                        If oCustomEntityFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Memo Then
                            oCustomEntityFieldDescriptor = GetFieldDescriptorByColumnName("CREATEDATE", cEntityManager)
                        End If
                        SortCriteria = New Act.Shared.Collections.SortCriteria(oCustomEntityFieldDescriptor, cSortDirection)
                        If oSortCriteria Is Nothing Then
                            oSortCriteria = {New Act.Shared.Collections.SortCriteria(oCustomEntityFieldDescriptor, cSortDirection)}
                        Else
                            oSortCriteria(i) = SortCriteria
                            i = i + 1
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

            If oSortCriteria(0) Is Nothing Then
                oSortCriteria = Nothing
            End If

            Return oSortCriteria

        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Reads the sort keys straight from a grid's root table and turns each into an Act! sort
    ''' criterion. Each criterion is stored at its sort key's own Index. Descriptors come from
    ''' GetFieldDescriptorByANY, using the sort key's column. Memo and DateTime fields are both
    ''' replaced by the CREATEDATE column. A missing root table, no sort keys or any unresolved key
    ''' gives Nothing; exceptions are logged and also give Nothing.
    ''' </summary>
    Public Shared Function GetSortCriteriaFromGridEx(ByVal mGrid As Janus.Windows.GridEX.GridEX, ByVal EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)) As Act.Shared.Collections.SortCriteria()
        Try
            If mGrid.RootTable Is Nothing Then Exit Function
            Dim oSortCriteria(mGrid.RootTable.SortKeys.Count - 1) As Act.Shared.Collections.SortCriteria
            If mGrid.RootTable.SortKeys.Count = 0 Then Return Nothing
            For Each GridExSortKey As Janus.Windows.GridEX.GridEXSortKey In mGrid.RootTable.SortKeys
                Dim SortCriteria As Act.Shared.Collections.SortCriteria
                If GridExSortKey.Column.Key IsNot Nothing Then
                    Dim oCustomEntityFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = Nothing
                    If oCustomEntityFieldDescriptor Is Nothing Then oCustomEntityFieldDescriptor = GetFieldDescriptorByANY(GridExSortKey.Column.SortKey.Column, EntityManager)
                    If oCustomEntityFieldDescriptor Is Nothing Then oCustomEntityFieldDescriptor = GetFieldDescriptorByANY(GridExSortKey.Column.SortKey.Column, EntityManager)
                    If oCustomEntityFieldDescriptor IsNot Nothing Then
                        ' Example: a grid sorted descending on a DateTime column produces a
                        ' criterion on CREATEDATE, descending, not one on that column.
                        If oCustomEntityFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Memo Or oCustomEntityFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.DateTime Then
                            oCustomEntityFieldDescriptor = GetFieldDescriptorByColumnName("CREATEDATE", EntityManager)
                        End If
                        If GridExSortKey.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending Then
                            SortCriteria = New Act.Shared.Collections.SortCriteria(oCustomEntityFieldDescriptor, System.ComponentModel.ListSortDirection.Ascending)
                        Else
                            SortCriteria = New Act.Shared.Collections.SortCriteria(oCustomEntityFieldDescriptor, System.ComponentModel.ListSortDirection.Descending)
                        End If
                        If oSortCriteria Is Nothing Then
                            oSortCriteria = {New Act.Shared.Collections.SortCriteria(oCustomEntityFieldDescriptor, CType(IIf(GridExSortKey.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending, 0, 1), System.ComponentModel.ListSortDirection))}
                        Else
                            ' The slot is taken from GridEXSortKey.Index, so the array is filled
                            ' by the key's position in the grid's sort collection, not by loop
                            ' order.
                            oSortCriteria(GridExSortKey.Index) = SortCriteria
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

            ' The Nothing test comes first because the loop may already have cleared the array
            ' after an unresolved key.
            If oSortCriteria IsNot Nothing Then
                If oSortCriteria(0) Is Nothing Then
                    oSortCriteria = Nothing
                End If
            End If

            Return oSortCriteria

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GetSortCriteriaFromGridEx")
        End Try
        Return Nothing
    End Function

#End Region

#Region " GetContactListText "

    ''' <summary>
    ''' Formats each contact as "FullName [Company]", showing a null name or company as empty, so a
    ''' contact without a company gives "Name []". Entries are separated by vbCr when lMultiLine is
    ''' True and by " ; " otherwise, with no leading separator. Example: X of company Y and Z with
    ''' no company give "X [Y] ; Z []". A null list gives an empty string; an exception is logged
    ''' and gives Nothing.
    ''' </summary>
    Public Shared Function GetContactListText(ByVal cContactList As Act.Framework.Contacts.ContactList, ByVal lMultiLine As Boolean) As String
        Try
            Dim sReturnText As String = String.Empty
            If cContactList IsNot Nothing Then
                For Each oContact As Act.Framework.Contacts.Contact In cContactList
                    If lMultiLine Then
                        sReturnText += IIf(sReturnText = String.Empty, "", vbCr) + IIf(oContact.FullName Is Nothing, "", oContact.FullName) + " [" + IIf(oContact.Company Is Nothing, "", oContact.Company) + "]"
                    Else
                        sReturnText += IIf(sReturnText = String.Empty, "", " ; ") + IIf(oContact.FullName Is Nothing, "", oContact.FullName) + " [" + IIf(oContact.Company Is Nothing, "", oContact.Company) + "]"
                    End If
                Next
            End If
            Return sReturnText

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GetContactText")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Re-fetches the contacts in the configured order through ContactsListAttachedREOrder, then
    ''' formats each kept contact as "FullName [Company]". The bracket part is dropped entirely when
    ''' Company is Nothing. The display type is compared with fixed labels regardless of case. The
    ''' two "Only" labels keep just contacts or just users; every other label, including an empty
    ''' one, keeps all. Entries are always joined with " ; ". A null list gives Nothing, and so does
    ''' an exception, which is logged.
    ''' </summary>
    Public Shared Function GetContactListText(ByVal HostFramework As Act.Framework.ActFramework, ByVal cContactList As Act.Framework.Contacts.ContactList, ByVal lMultiLine As Boolean, _
                                              ByVal sContactsDisplayType As String, ByVal sContactsDisplayOrder As String) As String
        Try
            If cContactList IsNot Nothing Then
                Dim sReturnText As String = String.Empty
                Dim oNewContactList As Act.Framework.Contacts.ContactList = Nothing
                oNewContactList = ContactsListAttachedREOrder(HostFramework, cContactList, lMultiLine, sContactsDisplayType, sContactsDisplayOrder)

                ' If the reordering call returned Nothing, the loop throws, and the method logs
                ' the error and returns Nothing.
                For Each oContact As Act.Framework.Contacts.Contact In oNewContactList

                    Dim sContactText As String = String.Empty
                    If sContactsDisplayType.ToString.ToUpper = "Contacts and Users ( ACT! default)".ToString.ToUpper Or sContactsDisplayType = String.Empty Then
                        sContactText = IIf(oContact.FullName Is Nothing, "", oContact.FullName) + IIf(oContact.Company Is Nothing, "", " [" + oContact.Company + "]")
                    Else
                        Select Case sContactsDisplayType.ToString.ToUpper

                            Case "Contacts First Then Users".ToString.ToUpper
                                sContactText = IIf(oContact.FullName Is Nothing, "", oContact.FullName) + IIf(oContact.Company Is Nothing, "", " [" + oContact.Company + "]")

                            Case "Contacts Only ( No users )".ToString.ToUpper
                                If oContact.ContactType = Act.Framework.Contacts.ContactType.Contact Then
                                    sContactText = IIf(oContact.FullName Is Nothing, "", oContact.FullName) + IIf(oContact.Company Is Nothing, "", " [" + oContact.Company + "]")
                                End If

                            Case "Users First Then Contacts".ToString.ToUpper
                                sContactText = IIf(oContact.FullName Is Nothing, "", oContact.FullName) + IIf(oContact.Company Is Nothing, "", " [" + oContact.Company + "]")

                            Case "Users Only ( No Contacts )".ToString.ToUpper
                                If oContact.ContactType = Act.Framework.Contacts.ContactType.User Then
                                    sContactText = IIf(oContact.FullName Is Nothing, "", oContact.FullName) + IIf(oContact.Company Is Nothing, "", " [" + oContact.Company + "]")
                                End If

                            Case Else
                                sContactText = IIf(oContact.FullName Is Nothing, "", oContact.FullName) + IIf(oContact.Company Is Nothing, "", " [" + oContact.Company + "]")
                        End Select
                    End If

                    ' Empty entries never add a separator. Example with "Contacts Only ( No users
                    ' )" and the order user U, contact C of company K: U yields "", so the result
                    ' stays empty. C then replaces it, giving "C [K]" with no stray " ; ".
                    If sReturnText = String.Empty Then
                        sReturnText = sContactText
                    Else
                        If sContactText <> String.Empty Then
                            sReturnText += " ; " + sContactText
                        End If
                    End If
                Next

                Return sReturnText

            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "MultipleContactNames:Sorted")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns a new ContactList holding the same contacts, re-fetched by ID from the framework
    ''' with a sort. For the two "First Then" display types, the primary key is the ISUSER contact
    ''' field and the secondary key is the column named by sContactsDisplayOrder, ascending. Any
    ''' other type sorts on that column only. If the sorted fetch fails, or building the criteria
    ''' fails, the contacts are fetched by ID unsorted instead.
    ''' </summary>
    Public Shared Function ContactsListAttachedREOrder(ByVal HostFramework As Act.Framework.ActFramework, ByVal cContactList As Act.Framework.Contacts.ContactList, ByVal lMultiLine As Boolean, _
                                              ByVal sContactsDisplayType As String, ByVal sContactsDisplayOrder As String) As Act.Framework.Contacts.ContactList
        Try
            ' The ID array has one slot per contact, so an empty list gives an empty array. A null
            ' list throws here, which ends in a logged error and a Nothing result.
            Dim aryGuids(cContactList.Count - 1) As Guid
            Dim i As Integer = 0
            For Each oContact As Act.Framework.Contacts.Contact In cContactList
                aryGuids(i) = oContact.ID
                i = i + 1
            Next
            Dim oNewContactList As Act.Framework.Contacts.ContactList = Nothing
            Try
                If (sContactsDisplayType.ToString.ToUpper = "Contacts First Then Users".ToString.ToUpper) Or (sContactsDisplayType.ToString.ToUpper = "Users First Then Contacts".ToString.ToUpper) Then

                    Dim itemtype As Act.Framework.Contacts.ContactFieldDescriptor = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByColumnName(HostFramework, "ISUSER")

                    Dim oSortCriteria1 As Act.Shared.Collections.SortCriteria()
                    Dim x As System.ComponentModel.ListSortDirection = System.ComponentModel.ListSortDirection.Ascending
                    ' Only "Contacts First Then Users", in any case, sorts ISUSER ascending. Any other
                    ' value reaching this point sorts it descending.
                    If sContactsDisplayType.ToString.ToUpper = "Contacts First Then Users".ToString.ToUpper Then
                        x = System.ComponentModel.ListSortDirection.Ascending
                    Else
                        x = System.ComponentModel.ListSortDirection.Descending
                    End If
                    oSortCriteria1 = {New Act.Shared.Collections.SortCriteria(itemtype, x)}
                    ' Growing the one-element array to two leaves room for the secondary sort on
                    ' the display-order column.
                    Array.Resize(oSortCriteria1, 2)
                    Dim ordertype As Act.Framework.Contacts.ContactFieldDescriptor = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByColumnName(HostFramework, sContactsDisplayOrder)
                    oSortCriteria1(1) = New Act.Shared.Collections.SortCriteria(ordertype, System.ComponentModel.ListSortDirection.Ascending)

                    Try
                        oNewContactList = HostFramework.Contacts.GetContactsByID(oSortCriteria1, aryGuids)
                    Catch ex As Exception
                        oNewContactList = HostFramework.Contacts.GetContactsByID(Nothing, aryGuids)
                    End Try
                Else
                    Dim ordertype As Act.Framework.Contacts.ContactFieldDescriptor = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByColumnName(HostFramework, sContactsDisplayOrder)
                    Dim oSortCriteria1 As Act.Shared.Collections.SortCriteria() = {New Act.Shared.Collections.SortCriteria(ordertype, System.ComponentModel.ListSortDirection.Ascending)}
                    Try
                        oNewContactList = HostFramework.Contacts.GetContactsByID(oSortCriteria1, aryGuids)
                    Catch ex As Exception
                        oNewContactList = HostFramework.Contacts.GetContactsByID(Nothing, aryGuids)
                    End Try

                End If

            Catch ex As Exception
                oNewContactList = HostFramework.Contacts.GetContactsByID(Nothing, aryGuids)
            End Try

            Return oNewContactList
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "ContactsListAttachedREOrder")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Formats one contact as "FullName [Company]", showing a null name or company as empty. The
    ''' separator test runs on a string that was just set empty, so no " ; " prefix is ever added.
    ''' Errors are logged and give Nothing.
    ''' </summary>
    Public Shared Function GetContactText(ByVal cContact As Act.Framework.Contacts.Contact) As String
        Try
            Dim sReturnText As String = String.Empty
            sReturnText = IIf(sReturnText = String.Empty, "", " ; ") + IIf(cContact.FullName Is Nothing, "", cContact.FullName) + " [" + IIf(cContact.Company Is Nothing, "", cContact.Company) + "]"
            Return sReturnText

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GetContactText")
        End Try
        Return Nothing
    End Function

#End Region

#Region " GetGroupListText "

    ''' <summary>
    ''' Lists group names read through the group field whose data member is "TBL_GROUP.NAME", or
    ''' else the field displayed as "Group Name". Values are separated by vbCr when lMultiLine is
    ''' True and by " ; " otherwise. A null list gives an empty string. When the list is present but
    ''' neither field is found, the fixed text "TBL_GROUP.NAME field is missing" is returned instead
    ''' of names. An exception is logged and gives Nothing.
    ''' </summary>
    Public Shared Function GetGroupListText(ByVal HostFramework As Act.Framework.ActFramework, ByVal cGroupList As Act.Framework.Groups.GroupList, _
                                            ByVal lMultiLine As Boolean) As String
        Try
            Dim sReturnText As String = String.Empty
            If cGroupList IsNot Nothing Then

                ' The data-member lookup runs before the display-name one, so the name field is
                ' still found by its data member even when its display label differs.
                Dim fdDataMember As Act.Framework.Groups.GroupFieldDescriptor = Gallanex.Common.Classes.Groups.GetGroupFieldDescriptorByDataMember(HostFramework, "TBL_GROUP.NAME")
                If fdDataMember Is Nothing Then fdDataMember = Gallanex.Common.Classes.Groups.GetGroupFieldDescriptorByDisplayName(HostFramework, "Group Name")
                If fdDataMember IsNot Nothing Then

                    For Each oGroup As Act.Framework.Groups.Group In cGroupList
                        If lMultiLine Then
                            sReturnText += IIf(sReturnText = String.Empty, "", vbCr) + fdDataMember.GetValue(oGroup)
                        Else
                            sReturnText += IIf(sReturnText = String.Empty, "", " ; ") + fdDataMember.GetValue(oGroup)
                        End If
                    Next
                Else
                    sReturnText = "TBL_GROUP.NAME field is missing"
                End If
            End If
            Return sReturnText

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GetGroupListText")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' For each group, shows the value of the field whose display name is sGroupsDisplayOrder, so
    ''' that setting picks which group field is listed. If no field has that display name, it falls
    ''' back to the group name field, by data member and then by display name. Values are always
    ''' joined with " ; ", and empty values add no separator. A null list gives Nothing; with no
    ''' usable field, the fixed missing-field text is returned.
    ''' </summary>
    Public Shared Function GetGroupListText(ByVal HostFramework As Act.Framework.ActFramework, ByVal cGroupList As Act.Framework.Groups.GroupList, ByVal lMultiLine As Boolean, ByVal sGroupsDisplayType As String, ByVal sGroupsDisplayOrder As String) As String
        Try
            If cGroupList IsNot Nothing Then
                Dim sReturnText As String = String.Empty

                ' Example: if sGroupsDisplayOrder matches no group field's display name, the
                ' lookup falls through to TBL_GROUP.NAME and plain group names are listed.
                Dim fdDataMember As Act.Framework.Groups.GroupFieldDescriptor = Gallanex.Common.Classes.Groups.GetGroupFieldDescriptorByDisplayName(HostFramework, sGroupsDisplayOrder)
                If fdDataMember Is Nothing Then fdDataMember = Gallanex.Common.Classes.Groups.GetGroupFieldDescriptorByDataMember(HostFramework, "TBL_GROUP.NAME")
                If fdDataMember Is Nothing Then fdDataMember = Gallanex.Common.Classes.Groups.GetGroupFieldDescriptorByDisplayName(HostFramework, "Group Name")
                If fdDataMember IsNot Nothing Then
                    For Each oGroup As Act.Framework.Groups.Group In cGroupList
                        Dim sGroupText As String = String.Empty
                        sGroupText = fdDataMember.GetValue(oGroup)

                        If sReturnText = String.Empty Then
                            sReturnText = sGroupText
                        Else
                            If sGroupText <> String.Empty Then
                                sReturnText += " ; " + sGroupText
                            End If
                        End If
                    Next

                    Return sReturnText
                Else
                    Return "TBL_GROUP.NAME field is missing"
                End If

            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GetGroupText:Sorted")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns one group's name through the same lookup as the list overloads: the TBL_GROUP.NAME
    ''' data member first, then the "Group Name" display name. Errors are logged and give Nothing.
    ''' </summary>
    Public Shared Function GetGroupText(ByVal HostFramework As Act.Framework.ActFramework, ByVal cGroup As Act.Framework.Groups.Group) As String
        Try
            Dim sReturnText As String = String.Empty
            Dim fdDataMember As Act.Framework.Groups.GroupFieldDescriptor = Gallanex.Common.Classes.Groups.GetGroupFieldDescriptorByDataMember(HostFramework, "TBL_GROUP.NAME")
            If fdDataMember Is Nothing Then fdDataMember = Gallanex.Common.Classes.Groups.GetGroupFieldDescriptorByDisplayName(HostFramework, "Group Name")
            sReturnText = fdDataMember.GetValue(cGroup)
            Return sReturnText

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GetGroupText")
        End Try
        Return Nothing
    End Function

#End Region

End Class
