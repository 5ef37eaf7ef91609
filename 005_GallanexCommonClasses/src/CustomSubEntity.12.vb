Imports System.ComponentModel
Imports Janus.Windows.GridEX
Imports System.Data.SqlClient
Imports Act.Framework
Imports Act.Framework.Database
Imports Act.Framework.Emails
Imports Act.Framework.Databases
Imports Act.Framework.Groups
Imports Act.Framework.Activities
Imports Act.Framework.Contacts
Imports Act.Framework.CustomEntities
Imports Act.Shared.Collections
Imports Act.Shared.Database
Imports Act.Framework.Hooking
Imports Act.Framework.Codes
Imports Act.UI.Common
Imports Act.Shared
Imports Act.Framework.Companies
Imports Gallanex.Common.Utilities

Partial Public Class CustomSubEntity

    ''' <summary>
    ''' This turns grid sort keys into SortCriteria. It returns Nothing for an empty list, a Nothing
    ''' column key, an unresolved field, or any exception.
    ''' </summary>
    Public Shared Function GetSortCriteriaFromArrayList(alSortKeys As ArrayList,
                                                        manager As CustomSubEntityManager(Of CustomSubEntityGallanex)) As SortCriteria()

        ' The array is sized before the empty check. An empty list gives a zero-length array,
        ' which the early return discards.
        Dim lCustSortCriteria(alSortKeys.Count - 1) As SortCriteria
        Dim cIndex As Integer = 0

        Try
            If alSortKeys.Count = 0 Then Return Nothing

            For Each mSortKey As GridEXSortKey In alSortKeys
                If mSortKey.Column.Key IsNot Nothing Then


                    ' The column key is split at its first dot. For example, "TBL_X.NAME" gives
                    ' link table "TBL_X" and field "NAME".
                    Dim sLinkTableName As String = If(mSortKey.Column.Key.IndexOf(".") < 0, mSortKey.Column.Key, mSortKey.Column.Key.Substring(0, mSortKey.Column.Key.IndexOf(".")))
                    Dim sFieldName As String = mSortKey.Column.Key.Substring(mSortKey.Column.Key.IndexOf(".") + 1)


                    'CODE COMMENT from ACT! SDK is shown here.
                    'This is the best way to create sort and filtering criteria. 
                    'Note that the GridEXSortKey being passed in is 
                    'a collection of column keys, which are defined in the XML file. 
                    'In your XML file you will need to make sure that somewhere in 
                    'the column definitions you have a dbname attribute. 
                    'So in this case you could have LINKTABLENAME.FIELDNAME or just FIELDNAME. 

                    'Writing the code this way allows for future enhancements to the layout of the grids 
                    'and allows you to completely write the code data driven, even with a join on a 
                    'single table (ie you could grab values from multiple tables).

                    'This method is much better then the previous generation where it was getting the 
                    'mutableentity' name entity type and if it used the account entity, and a few other indicators 
                    'for figure out which query to use. We expect one query methodology here and everything goes 
                    'through the query and with the assistance of the XML file on the UI side you write code around the assumption 
                    'that everything is in query, no special cases this, that, or another. When you think about a query in 
                    'old terms you had to write queries against at least three tables this way with one table, 
                    'the XML file at the user interface and the declaration of the GridEXSortKey with the join table 
                    'name or the base table for the entity and the column you want to sort on.

                    Dim custSubEntityFieldDescriptor As CustomEntityFieldDescriptor = GetFieldDescriptorByAlias(sLinkTableName, sFieldName, manager)

                    'NOTE: we now have fallback logic to support default sorts and filters since 10.9
                    If custSubEntityFieldDescriptor Is Nothing Then custSubEntityFieldDescriptor = GetFieldDescriptorByAlias(mSortKey.Column.Key, manager)
                    ' The fallback order is alias by table and field, alias by whole key, column
                    ' name by table and field, then column name by whole key. The first match
                    ' wins.
                    If custSubEntityFieldDescriptor Is Nothing Then custSubEntityFieldDescriptor = GetFieldDescriptorByColumnName(sLinkTableName, sFieldName, manager)
                    If custSubEntityFieldDescriptor Is Nothing Then custSubEntityFieldDescriptor = GetFieldDescriptorByColumnName(mSortKey.Column.Key, manager)

                    If Not custSubEntityFieldDescriptor Is Nothing Then
                        Dim lItem As SortCriteria
                        ' Any sort order other than Ascending, including none, becomes Descending.
                        If mSortKey.SortOrder = SortOrder.Ascending Then
                            lItem = New SortCriteria(custSubEntityFieldDescriptor, ListSortDirection.Ascending)
                        Else
                            lItem = New SortCriteria(custSubEntityFieldDescriptor, ListSortDirection.Descending)
                        End If

                        If lCustSortCriteria Is Nothing Then
                            lCustSortCriteria = {New SortCriteria(custSubEntityFieldDescriptor, IIf(mSortKey.SortOrder = SortOrder.Ascending, ListSortDirection.Ascending, ListSortDirection.Descending))}
                        Else
                            lCustSortCriteria(cIndex) = lItem
                            cIndex += 1
                        End If
                    Else
                        'If we had a column and we couldn't find the field descriptor then something is wrong...
                        lCustSortCriteria = Nothing
                        ' Setting the array to Nothing here makes the whole call return Nothing.
                        Exit For
                    End If
                Else
                    lCustSortCriteria = Nothing
                    Exit For
                End If
            Next

            ' An array whose first slot was never filled counts as no criteria.
            If lCustSortCriteria(0) Is Nothing Then lCustSortCriteria = Nothing
            Return lCustSortCriteria

        Catch ex As Exception
            ' The exception is swallowed without logging, unlike GetSortCriteriaFromGridEx.
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' This builds criteria from field names, all with one direction. Any name that cannot be
    ''' resolved makes the call return Nothing.
    ''' </summary>
    Public Shared Function GetSortCriteriaFromACTFields(cFieldNames() As String,
                                                        cEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex),
                                                        cSortDirection As ListSortDirection) As SortCriteria()
        Dim lCustSortCriteria(0) As SortCriteria
        Try
            ReDim lCustSortCriteria(cFieldNames.Length - 1)
            Dim lItem As SortCriteria
            Dim cIndex As Integer = 0
            For Each sFieldName As String In cFieldNames
                ' The field name is passed as both link table and field name for the first alias
                ' lookup.
                Dim cCEFD As CustomEntityFieldDescriptor = GetFieldDescriptorByAlias(sFieldName, sFieldName, cEntityManager)

                'NOTE: we now have fallback logic to support default sorts and filters since 10.9
                If cCEFD Is Nothing Then cCEFD = GetFieldDescriptorByAlias(sFieldName, cEntityManager)
                If cCEFD Is Nothing Then cCEFD = GetFieldDescriptorByColumnName(sFieldName, sFieldName, cEntityManager)
                If cCEFD Is Nothing Then cCEFD = GetFieldDescriptorByColumnName(sFieldName, cEntityManager)

                If Not cCEFD Is Nothing Then
                    'V6.1 new case "Datetime";	"VarArray";	"Unknown";
                    If cCEFD.ACTFieldType = FieldDataType.Unknown Then
                        ' A field of Unknown type is replaced by the CREATEDATE column. If that
                        ' lookup finds nothing, the check below makes the whole call return
                        ' Nothing.
                        cCEFD = GetFieldDescriptorByColumnName("CREATEDATE", cEntityManager)
                    End If

                    If Not cCEFD Is Nothing Then
                        'V6.1 new case "Datetime";	"VarArray";	"Unknown";
                        If cCEFD.ACTFieldType = FieldDataType.Unknown Then
                            cCEFD = GetFieldDescriptorByColumnName("CREATEDATE", cEntityManager)
                        End If

                        lItem = New SortCriteria(cCEFD, cSortDirection)
                        If lCustSortCriteria Is Nothing Then
                            lCustSortCriteria = {New SortCriteria(cCEFD, cSortDirection)}
                        Else
                            lCustSortCriteria(cIndex) = lItem
                            cIndex = cIndex + 1
                        End If
                    Else
                        'If we had a column and we couldn't find the field descriptor then something is wrong...
                        lCustSortCriteria = Nothing
                        Exit For
                    End If
                Else
                    'If we had an ACT! Field and we couldn't find the field descriptor then something is wrong...
                    lCustSortCriteria = Nothing
                    Exit For
                End If
            Next

            ' An array whose first slot was never filled counts as no criteria.
            If lCustSortCriteria(0) Is Nothing Then lCustSortCriteria = Nothing
            Return lCustSortCriteria

        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' This reads sort keys from the grid's root table. It returns Nothing when there is no root
    ''' table, no sort keys, or an unresolved column, or when an error is logged.
    ''' </summary>
    Public Shared Function GetSortCriteriaFromGridEx(ByVal mGrid As Janus.Windows.GridEX.GridEX,
                                                     ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)) As SortCriteria()
        Try
            If mGrid.RootTable Is Nothing Then Return Nothing

            ' The array is sized to the grid's sort key count. Each criterion goes into the slot
            ' given by the key's Index, so the result keeps the grid's sort key order.
            Dim lCustSortCriteria(mGrid.RootTable.SortKeys.Count - 1) As SortCriteria

            If mGrid.RootTable.SortKeys.Count = 0 Then Return Nothing

            For Each mSortKey As GridEXSortKey In mGrid.RootTable.SortKeys
                If mSortKey.Column.Key IsNot Nothing Then
                    Dim cACTFieldDescriptor As CustomEntityFieldDescriptor = Nothing

                    If cACTFieldDescriptor Is Nothing Then
                        ' The lookup uses the column's SortKey member. Column.Key is only tested
                        ' for Nothing.
                        cACTFieldDescriptor = GetFieldDescriptorByANY(mSortKey.Column.SortKey.Column, EntityManager)
                    End If


                    If cACTFieldDescriptor Is Nothing Then
                        cACTFieldDescriptor = GetFieldDescriptorByANY(mSortKey.Column.SortKey.Column, EntityManager)
                    End If


                    If Not cACTFieldDescriptor Is Nothing Then
                        'V6.1 new case "Datetime";	"VarArray";	"Unknown";
                        If cACTFieldDescriptor.ACTFieldType = FieldDataType.Unknown Or cACTFieldDescriptor.ACTFieldType = FieldDataType.MemoString Then
                            cACTFieldDescriptor = GetFieldDescriptorByColumnName("CREATEDATE", EntityManager)
                        End If

                        Dim lItem As SortCriteria

                        If mSortKey.SortOrder = SortOrder.Ascending Then
                            lItem = New SortCriteria(cACTFieldDescriptor, ListSortDirection.Ascending)
                        Else
                            lItem = New SortCriteria(cACTFieldDescriptor, ListSortDirection.Descending)
                        End If

                        If lCustSortCriteria Is Nothing Then
                            lCustSortCriteria = {New SortCriteria(cACTFieldDescriptor, IIf(mSortKey.SortOrder = SortOrder.Ascending, ListSortDirection.Ascending, ListSortDirection.Descending))}
                        Else
                            lCustSortCriteria(mSortKey.Index) = lItem
                        End If
                    Else
                        'If we had a column and we couldn't find the field descriptor then something is wrong...
                        lCustSortCriteria = Nothing
                        Exit For
                    End If
                Else
                    lCustSortCriteria = Nothing
                    Exit For
                End If
            Next
            ' This guard is needed because both Exit For paths leave the array as Nothing, and
            ' indexing it would raise.
            If Not lCustSortCriteria Is Nothing Then
                If lCustSortCriteria(0) Is Nothing Then lCustSortCriteria = Nothing

            End If
            Return lCustSortCriteria

        Catch ex As Exception
            ' The error is logged and Nothing is returned below.
            LogError.Write(ex, "GetSortCriteriaFromGridEx")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' This lists contacts in list order as "FullName [Company]", with " []" when there is no
    ''' company. Multi-line text is separated by vbCr alone and single-line text by " ; ". A Nothing
    ''' list gives an empty string.
    ''' </summary>
    Public Shared Function GetContactListText(cContactList As ContactList,
                                              lMultiLine As Boolean) As String
        Dim sListText As String
        Dim cContact As Contact

        Try
            sListText = String.Empty
            If Not cContactList Is Nothing Then
                For Each cContact In cContactList
                    If lMultiLine Then
                        ' The separator is chosen by testing for empty text, so the first entry
                        ' gets none. Every entry adds at least " []", so later entries always get
                        ' one.
                        sListText = sListText +
                            IIf(sListText = String.Empty, "", vbCr) +
                            IIf(cContact.FullName Is Nothing, "", cContact.FullName) +
                            " [" +
                            IIf(cContact.Company Is Nothing, "", cContact.Company) +
                            "]"
                    Else
                        sListText = sListText +
                        IIf(sListText = String.Empty, "", " ; ") +
                        IIf(cContact.FullName Is Nothing, "", cContact.FullName) +
                        " [" +
                        IIf(cContact.Company Is Nothing, "", cContact.Company) +
                        "]"
                    End If
                Next
            End If
            Return sListText

        Catch ex As Exception
            ' This is logged under the tag GetContactText, the same tag the single-contact routine
            ' uses.
            LogError.Write(ex, "GetContactText")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Contacts are reordered first, then joined with " ; ". A company appears as " [Company]" only
    ''' when present. A Nothing list returns Nothing rather than an empty string.
    ''' </summary>
    Public Shared Function GetContactListText(HostFramework As ActFramework,
                                              cContactList As ContactList,
                                              lMultiLine As Boolean,
                                              sContactsDisplayType As String,
                                              sContactsDisplayOrder As String) As String
        Dim sListText As String
        Dim cSubContactList As ContactList

        Dim sSubString As String

        Dim cContact As Contact

        Try
            If Not cContactList Is Nothing Then

                sListText = String.Empty

                'NOTE: some how the Order Works but the Type doesn
                cSubContactList = ContactsListAttachedREOrder(HostFramework, cContactList, lMultiLine, sContactsDisplayType, sContactsDisplayOrder)

                ' If the reorder returned Nothing, this loop raises, the error is logged, and
                ' Nothing is returned.
                For Each cContact In cSubContactList
                    sSubString = String.Empty

                    ' The display type is compared case-insensitively. An empty type shows
                    ' everyone, while a Nothing type raises on ToString, so the call logs the
                    ' error and returns Nothing.
                    If sContactsDisplayType.ToString.ToUpper =
                        "Contacts and Users ( ACT! default)".ToString.ToUpper Or
                        sContactsDisplayType = String.Empty Then

                        Dim lMultiPart As Boolean = True
                        sSubString = sSubString + IIf(cContact.FullName Is Nothing, "", cContact.FullName) +
                        IIf(cContact.Company Is Nothing, "", " [" + cContact.Company + "]")

                    Else

                        Select Case sContactsDisplayType.ToString.ToUpper
                            Case "Contacts First Then Users".ToString.ToUpper
                                sSubString = sSubString + IIf(cContact.FullName Is Nothing, "", cContact.FullName) +
                                IIf(cContact.Company Is Nothing, "", " [" + cContact.Company + "]")

                            Case "Contacts Only ( No users )".ToString.ToUpper

                                ' Only ContactType 0 entries are shown. Any other entry leaves an
                                ' empty part, which the join below skips.
                                If cContact.ContactType = 0 Then

                                    sSubString = sSubString + IIf(cContact.FullName Is Nothing, "", cContact.FullName) +
                                    IIf(cContact.Company Is Nothing, "", " [" + cContact.Company + "]")

                                Else
                                    ''Do not add

                                End If

                            Case "Users First Then Contacts".ToString.ToUpper
                                sSubString = sSubString + IIf(cContact.FullName Is Nothing, "", cContact.FullName) +
                                IIf(cContact.Company Is Nothing, "", " [" + cContact.Company + "]")

                            Case "Users Only ( No Contacts )".ToString.ToUpper
                                ' Only ContactType 1 entries are shown. Any other entry leaves an
                                ' empty part, which the join below skips.
                                If cContact.ContactType = 1 Then

                                    sSubString = sSubString + IIf(cContact.FullName Is Nothing, "", cContact.FullName) +
                                    IIf(cContact.Company Is Nothing, "", " [" + cContact.Company + "]")

                                Else
                                    ''Do not add

                                End If
                            Case Else
                                sSubString = sSubString + IIf(cContact.FullName Is Nothing, "", cContact.FullName) +
                                IIf(cContact.Company Is Nothing, "", " [" + cContact.Company + "]")
                        End Select


                    End If

                    ' If the first parts are empty, the text stays empty, and the next non-empty
                    ' part starts the list with no leading separator.
                    If sListText = String.Empty Then
                        sListText = sSubString
                    Else
                        If sSubString <> String.Empty Then sListText = sListText + " ; " + sSubString
                    End If

                Next

                Return sListText

            End If
        Catch ex As Exception
            LogError.Write(ex, "MultipleContactNames:Sorted")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' This routine will return a list of contact members of a group that have been sorted(enumerated) as desired by the user.
    ''' </summary>
    ''' <remarks>The ACT! SDK suggests you get the List of Entities and just run with it, 
    ''' No sorting for you, Getting the IDs of List Sort the IDs and then Get the Entities. 
    ''' There is a  catch, There is no FieldDescriptor.AttachTO (Contans "REOrder")(ABC DEF) when you do not doing this method.
    ''' This is the solution to the problem...
    ''' </remarks>
    ''' <param name="HostFramework">Type: Act.Framework.Framework</param>
    ''' <param name="cContactList">Type:Act.Framework.Contacts.ContactList</param>
    ''' <returns>This is returned with the values added from the GridEx control in the group Detail members Form</returns>
    ''' 
    ''' <remarks>
    ''' Create a ContactList instance from the  HostFramework.Contacts.GetContactsByID 
    ''' from the ObjectStore... In our case it is a GroupList. 
    ''' Add this to a list (ContactList) of contactIDs.
    ''' You now have a sorted Group from your UI..
    ''' </remarks>
    Public Shared Function ContactsListAttachedREOrder(HostFramework As ActFramework,
                                                       cContactList As ContactList,
                                                       lMultiLine As Boolean,
                                                       sContactsDisplayType As String,
                                                       sContactsDisplayOrder As String) _
                                                       As ContactList
        Dim NewSortedContacts As ContactList

        Try
            ' IDs are collected in list order. A Nothing list raises here, and the outer Catch
            ' logs it and returns Nothing.
            Dim coldarray(cContactList.Count - 1) As Guid
            Dim cCount As Integer = 0

            For Each mCompany As Contact In cContactList
                coldarray(cCount) = mCompany.ID
                cCount += 1
            Next

            NewSortedContacts = Nothing

            Try
                ' Only the two "first then" display types add ISUSER as the primary sort key.
                ' Every other type sorts by the display-order field alone.
                If sContactsDisplayType.ToString.ToUpper =
                                               "Contacts First Then Users".ToString.ToUpper Or
                                               sContactsDisplayType.ToString.ToUpper =
                                               "Users First Then Contacts".ToString.ToUpper Then

                    'Create User/No User Sort Descriptor
                    Dim cFieldDescriptorContactUser As ContactFieldDescriptor

                    'Create First Name (Group DisplayField) Dscriptor

                    'Choose teh Direction based on your choce in the
                    'options FORM
                    Dim cSortDirection As ListSortDirection
                    If sContactsDisplayType.ToString.ToUpper = "Contacts First Then Users".ToString.ToUpper Then 'False True = Asending
                        cSortDirection = ListSortDirection.Ascending
                    Else
                        cSortDirection = ListSortDirection.Descending
                    End If
                    cFieldDescriptorContactUser = Contacts.GetContactFieldDescriptorByColumnName(HostFramework, "ISUSER")
                    Dim lCustSortCriteria_IsUser As SortCriteria() = {New SortCriteria(cFieldDescriptorContactUser, cSortDirection)}


                    'Add by First Name ( Group DisplayField - Sourted User - NO USER Sort
                    'NOTE: now added the ability to sort on any mutable entity field
                    'names can be used from ProprtyDescriptor's DisplayName or DataMember
                    Dim cFieldDescriptorNewDisPlayName As ContactFieldDescriptor
                    cFieldDescriptorNewDisPlayName = Contacts.GetContactFieldDescriptorByColumnName(HostFramework, sContactsDisplayOrder)

                    ' Resizing keeps ISUSER as the primary key in slot 0 and adds the
                    ' display-order field as an ascending secondary key in slot 1.
                    Array.Resize(Of SortCriteria)(lCustSortCriteria_IsUser, 2)
                    lCustSortCriteria_IsUser(1) = New SortCriteria(cFieldDescriptorNewDisPlayName, ListSortDirection.Ascending)

                    Try
                        ' If the sorted fetch throws, the same IDs are fetched again without
                        ' criteria, so the caller still gets every contact, just unordered.
                        NewSortedContacts = HostFramework.Contacts.GetContactsByID(lCustSortCriteria_IsUser, coldarray)

                    Catch ex As Exception
                        NewSortedContacts = HostFramework.Contacts.GetContactsByID(Nothing, coldarray)
                    End Try
                Else
                    'Add by First Name ( Group DisplayField - Sourted User - NO USER Sort
                    'NOTE: now added the ability to sort on any mutable entity field
                    'names can be used from ProprtyDescriptor's DisplayName or DataMember
                    Dim cFieldDescriptorNewDisPlayName As ContactFieldDescriptor

                    cFieldDescriptorNewDisPlayName = Contacts.GetContactFieldDescriptorByColumnName(HostFramework, sContactsDisplayOrder)
                    Dim lCustSortCriteria_IsUser As SortCriteria() = {New SortCriteria(cFieldDescriptorNewDisPlayName, ListSortDirection.Ascending)}

                    Try

                        NewSortedContacts = HostFramework.Contacts.GetContactsByID(lCustSortCriteria_IsUser, coldarray)

                    Catch ex As Exception
                        NewSortedContacts = HostFramework.Contacts.GetContactsByID(Nothing, coldarray)
                    End Try

                End If
            Catch ex As Exception
                ' Errors while building the criteria, such as a Nothing display type, also fall
                ' back to the unsorted fetch of the same IDs.
                NewSortedContacts = HostFramework.Contacts.GetContactsByID(Nothing, coldarray)
            End Try

            Return NewSortedContacts

        Catch ex As Exception
            ' Only failures outside the inner fallbacks reach this point, for example a Nothing
            ' list or a failing unsorted fetch.
            LogError.Write(ex, "ContactsListAttachedREOrder")
        End Try
        Return Nothing
    End Function

    Public Shared Function GetContactText(cContact As Contact) As String
        Dim sListText As String

        Try
            sListText = String.Empty

            ' The text starts empty, so no separator is ever added. The result is "FullName
            ' [Company]", with empty brackets when there is no company. A Nothing contact is
            ' logged and gives Nothing.
            sListText = sListText +
                IIf(sListText = String.Empty, "", " ; ") +
                IIf(cContact.FullName Is Nothing, "", cContact.FullName) +
                " [" +
                IIf(cContact.Company Is Nothing, "", cContact.Company) + "]"
            Return sListText

        Catch ex As Exception
            LogError.Write(ex, "GetContactText")
            Return Nothing
        End Try
    End Function

    Public Shared Function GetGroupListText(HostFramework As ActFramework,
                                            cGroupList As GroupList,
                                            lMultiLine As Boolean) As String
        Dim sListText As String

        Dim cGroup As Group
        Dim cFieldDescriptor As GroupFieldDescriptor

        Try
            sListText = String.Empty

            ' A Nothing group list gives an empty string.
            If Not cGroupList Is Nothing Then

                ' The group name field is looked up by data member first, then by the display name
                ' "Group Name".
                cFieldDescriptor = Groups.GetGroupFieldDescriptorByDataMember(HostFramework, "TBL_GROUP.NAME")
                If cFieldDescriptor Is Nothing Then cFieldDescriptor = Groups.GetGroupFieldDescriptorByDisplayName(HostFramework, "Group Name")

                If Not cFieldDescriptor Is Nothing Then

                    For Each cGroup In cGroupList
                        If lMultiLine Then
                            sListText = sListText +
                            IIf(sListText = String.Empty, "", vbCr) +
                            cFieldDescriptor.GetValue(cGroup)
                        Else
                            sListText = sListText +
                            IIf(sListText = String.Empty, "", " ; ") +
                            cFieldDescriptor.GetValue(cGroup)
                        End If
                    Next
                Else
                    ' When neither lookup finds the field, this message is returned in place of
                    ' group names.
                    sListText = "TBL_GROUP.NAME field is missing"
                End If
            End If
            Return sListText
        Catch ex As Exception
            LogError.Write(ex, "GetGroupListText")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The shown value comes from the field whose display name is sGroupsDisplayOrder, falling back
    ''' to the group name field. Names are joined with " ; " and no trailing separator. A Nothing
    ''' list returns Nothing.
    ''' </summary>
    Public Shared Function GetGroupListText(HostFramework As ActFramework,
                                            cGroupList As GroupList,
                                            lMultiLine As Boolean,
                                            sGroupsDisplayType As String,
                                            sGroupsDisplayOrder As String) As String
        Dim sListText As String

        Dim cGroup As Group
        Dim cFieldDescriptor As GroupFieldDescriptor

        Try
            If Not cGroupList Is Nothing Then

                sListText = String.Empty

                'NOTE: some how the Order Works but the Type doesn
                cFieldDescriptor = Groups.GetGroupFieldDescriptorByDisplayName(HostFramework, sGroupsDisplayOrder)
                If cFieldDescriptor Is Nothing Then cFieldDescriptor = Groups.GetGroupFieldDescriptorByDataMember(HostFramework, "TBL_GROUP.NAME")
                If cFieldDescriptor Is Nothing Then cFieldDescriptor = Groups.GetGroupFieldDescriptorByDisplayName(HostFramework, "Group Name")

                If Not cFieldDescriptor Is Nothing Then

                    For Each cGroup In cGroupList
                        Dim sSubString As String = String.Empty
                        ' A Nothing value compares equal to String.Empty in VB, so groups with no
                        ' value are skipped like empty ones and never add a stray separator.
                        sSubString = cFieldDescriptor.GetValue(cGroup)


                        If sListText = String.Empty Then
                            sListText = sSubString
                        Else
                            If sSubString <> String.Empty Then sListText = sListText + " ; " + sSubString
                        End If

                    Next
                    Return sListText

                Else
                    Return "TBL_GROUP.NAME field is missing"
                End If

            End If
        Catch ex As Exception
            LogError.Write(ex, "GetGroupText:Sorted")
        End Try
        Return Nothing
    End Function

    Public Shared Function GetGroupText(HostFramework As ActFramework,
                                        cGroup As Group) As String
        Dim sListText As String
        Dim cFieldDescriptor As GroupFieldDescriptor

        Try
            sListText = String.Empty

            cFieldDescriptor = Groups.GetGroupFieldDescriptorByDataMember(HostFramework, "TBL_GROUP.NAME")
            If cFieldDescriptor Is Nothing Then cFieldDescriptor = Groups.GetGroupFieldDescriptorByDisplayName(HostFramework, "Group Name")

            ' If both lookups fail, the descriptor is Nothing and this raises. The Catch logs it
            ' and returns Nothing.
            sListText = cFieldDescriptor.GetValue(cGroup)

            Return sListText

        Catch ex As Exception
            LogError.Write(ex, "GetGroupText")
            Return Nothing
        End Try
    End Function

    Public Shared Function GetCompanyListText(HostFramework As ActFramework,
                                              cCompanyList As CompanyList,
                                              lMultiLine As Boolean) As String
        Dim sListText As String
        Dim cCompany As Company
        Dim cFieldDescriptor As CompanyFieldDescriptor

        Try
            sListText = String.Empty

            ' The company field is looked up by display name "Company", then by data member
            ' TBL_COMPANY.NAME.
            cFieldDescriptor = Companies.GetCompanyFieldDescriptorByDisplayName(HostFramework, "Company")

            If cFieldDescriptor Is Nothing Then cFieldDescriptor = Companies.GetCompanyFieldDescriptorByDataMember(HostFramework, "TBL_COMPANY.NAME")

            'Fall Back 
            If cFieldDescriptor Is Nothing Then cFieldDescriptor = Companies.GetCompanyFieldDescriptorByDisplayName(HostFramework, "Company")

            ' The field is resolved before the list is checked. A missing field gives the message
            ' even for a Nothing list, and a Nothing list with the field found gives an empty
            ' string.
            If Not cFieldDescriptor Is Nothing Then
                If Not cCompanyList Is Nothing Then
                    For Each cCompany In cCompanyList
                        If lMultiLine Then
                            sListText = sListText +
                        IIf(sListText = String.Empty, "", vbCr) +
                        cFieldDescriptor.GetValue(cCompany)
                        Else
                            sListText = sListText +
                        IIf(sListText = String.Empty, "", " ; ") +
                        cFieldDescriptor.GetValue(cCompany)
                        End If
                    Next
                End If
            Else
                sListText = "TBL_COMPANY.NAME is missing"
            End If
            Return sListText

        Catch ex As Exception
            LogError.Write(ex, "GetCompanyListText")
            Return Nothing
        End Try
    End Function


End Class
