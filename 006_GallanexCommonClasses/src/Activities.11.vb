' Fills one DataRow behind a Janus GridEX row with values that describe a single Act framework
' activity. It walks the grid's visible root-table columns and picks each value's source by the
' DataMember prefix: CONTACT, COMPANY, GROUP, OPPORTUNITY, NOTE, HISTORY, ACTIVITY, the project
' entity's name or TOOLKITEXTENDED_ACTV; any other name is read from the project's parent custom
' entity. Field descriptors found for a column are mostly cached in its Tag, so later rows skip
' the lookup. Related-record lists are fetched the first time a column needs them and shared by
' the rest of the row. Memo text is turned into plain text through RTF.ConvertMEMOtoASC with the
' given RichTextBox, and several related records become one comma-joined string. The writes sit
' between BeginEdit and EndEdit, and most errors are logged per column through LogError.Write so
' that one failing column does not stop the others.
Imports Act.Framework
Imports Act.Shared
Imports Act.Framework.Contacts
Imports Act.Framework.Activities
Imports Act.Shared.Collections
Imports Janus.Windows.GridEX
Imports System.ComponentModel
Imports System.Globalization
Imports Act.Framework.MutableEntities
Imports Act.Framework.Groups
Imports Act.Framework.Companies
Imports Act.Framework.CustomEntities
Imports Act.Framework.Opportunities
Imports Gallanex.Common.Utilities

Partial Public Class Activities

    ''' <summary>
    ''' Takes the row to fill and the activity it describes, the grid whose columns drive the work,
    ''' the project sub-entity and its manager, and an activity-extension sub-entity and its
    ''' manager. It also takes a RichTextBox used only as a helper for memo conversion, an hour
    ''' format for the time strings, a flag passed to GetContacts, and a dynamic-membership flag
    ''' read only in the contact-table arms. Nothing is returned: results land in cRow's cells and
    ''' in each column's Tag, BoundMode and button settings.
    ''' </summary>
    Public Shared Sub PopulateActivityRowGridExV5(ByVal HostFramework As ActFramework, ByRef cRow As DataRow, ByRef CurrentActivity As Activity, _
        ByVal GridEx As Janus.Windows.GridEX.GridEX, _
        ByVal ProjectSubEntity As CustomSubEntityGallanex, _
        ByVal ProjectEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), _
        ByVal ActivityEntendedSubEntity As CustomSubEntityGallanex, _
        ByVal EntityManagerActivityEntended As CustomSubEntityManager(Of CustomSubEntityGallanex), _
        ByVal RTFTextBox As RichTextBox, ByVal HourFormat As Integer, ByVal IncludeUserData As Boolean, _
        ByVal IsUseDynamicMemberships As Boolean)
        ' This outer Try catches whatever escapes the per-branch handlers. Reaching it ends the
        ' column loop, so every column after the failing one keeps the value it held before this
        ' call.
        Try

            ' ProjectName is the prefix that marks project-entity columns. When
            ' ProjectEntityManager is Nothing it stays empty, so the prefix test further down
            ' becomes a single space and matches only DataMembers that begin with a space.
            Dim ProjectName As String = String.Empty

            If Not ProjectEntityManager Is Nothing Then
                ProjectName = ProjectEntityManager.ManagedEntity.Name
            End If

            ' oBaseEntity is the same object as ProjectSubEntity. It is the source for the
            ' parent-entity lookups in the final branch, and a Nothing value there skips that
            ' branch.
            Dim oBaseEntity As CustomSubEntityGallanex = ProjectSubEntity

            ' These lists and descriptors live for one call only. Each list starts as Nothing and
            ' is filled the first time a column needs it, so all columns of this row share one
            ' fetch; the next row calls the method again and fetches anew.
            Dim oContactList As ContactList = Nothing
            Dim oCompanyList As CompanyList = Nothing
            Dim oGroupList As GroupList = Nothing
            Dim oOpportunityList As OpportunityList = Nothing
            Dim oActivityList As ActivityList = Nothing
            Dim RowData As DataRow = Nothing
            Dim RelatedData As DataRow = Nothing

            ' The table name is fixed to TBL_ACTIVITY and is not reassigned in this method, so
            ' each Select Case on it takes the TBL_ACTIVITY arm. Contacts then come from
            ' GetContacts for CurrentActivity, and companies, groups and opportunities come from
            ' CurrentActivity's own Get methods.
            Dim PrimaryEntityTableName As ACTData.ACTTableName = ACTData.ACTTableName.TBL_ACTIVITY
            ' The parent entity's manager and sub-entity are stored here once the first unprefixed
            ' column resolves them. Later unprefixed columns in the same row reuse them instead of
            ' repeating the lookup.
            Dim oEntityManagerExtendedProject As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
            Dim oExtenedProjectSubEntity As CustomSubEntityGallanex = Nothing

            Dim oContactFieldDescriptor As ContactFieldDescriptor = Nothing
            Dim oCompanyFieldDescriptor As CompanyFieldDescriptor = Nothing
            Dim oGroupFieldDescriptor As GroupFieldDescriptor = Nothing
            Dim oOpportunityFieldDescriptor As MutableEntityFieldDescriptor = Nothing
            Dim oActivityFieldDescriptor As ActivityFieldDescriptor = Nothing
            Dim oCustomEntityFieldDescriptor As CustomEntityFieldDescriptor = Nothing

            Dim contactnotes As ArrayList = Nothing
            Dim Histories As ArrayList = Nothing

            ' BeginEdit holds back the row's change events and constraint checks until EndEdit, so
            ' the many cell writes below are committed together.
            cRow.BeginEdit()

            ' Only visible root-table columns are filled; hidden ones keep whatever the row
            ' already held. The prefix tests run in order on the upper-cased DataMember, so the
            ' first prefix that matches wins, while the exact names compared inside the branches
            ' are case-sensitive.
            For Each cColumn As GridEXColumn In GridEx.RootTable.Columns
                If cColumn.Visible Then
                    ' fieldValue is reset for each column. It collects the comma-joined text when
                    ' a column covers more than one related record.
                    Dim fieldValue As String = String.Empty

                    ' The CONTACT branch takes one of three paths: the three list columns chosen
                    ' by exact name, columns whose Tag already holds a ContactFieldDescriptor, and
                    ' all others, of which only the contact ID column is filled.
                    If cColumn.DataMember.ToUpper.StartsWith("CONTACT ") Then

                        Try
                            ' These three columns list contacts instead of showing one field. They
                            ' differ only in their ContactType filter: "No Users" keeps
                            ' ContactType.Contact and "User Only" keeps ContactType.User.
                            If cColumn.DataMember = "CONTACT Contacts - All" Or _
                                    cColumn.DataMember = "CONTACT Contacts - No Users" Or _
                                    cColumn.DataMember = "CONTACT Contacts - User Only" Then

                                Try

                                    ' The descriptor is cached in the column's Tag on first use,
                                    ' so later rows reuse it. For these columns it is the
                                    ' descriptor found for "CONTACT Contact".
                                    If TypeOf cColumn.Tag Is ContactFieldDescriptor Then
                                        oContactFieldDescriptor = CType(cColumn.Tag, ContactFieldDescriptor)
                                    Else
                                        oContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY("CONTACT Contact", HostFramework)
                                        cColumn.Tag = oContactFieldDescriptor

                                    End If
                                    If cColumn.DataMember = "CONTACT Contacts - All" Then
                                        If oContactList Is Nothing Then

                                            Select Case PrimaryEntityTableName
                                                Case ACTData.ACTTableName.TBL_OPPORTUNITY
                                                    oContactList = oOpportunityList(0).GetContacts()
                                                Case ACTData.ACTTableName.TBL_CONTACT
                                                Case ACTData.ACTTableName.TBL_COMPANY
                                                    oContactList = oCompanyList(0).GetContacts()
                                                Case ACTData.ACTTableName.TBL_GROUP
                                                    oContactList = oGroupList(0).GetContacts()
                                                Case ACTData.ACTTableName.TBL_NOTE
                                                    oContactList = contactnotes(0).GetContacts(Nothing)
                                                Case ACTData.ACTTableName.TBL_HISTORY
                                                    oContactList = Histories(0).GetContacts(Nothing)
                                                Case ACTData.ACTTableName.TBL_ACTIVITY
                                                    ' Both flags passed to GetContacts are
                                                    ' IncludeUserData. The list is kept in oContactList
                                                    ' and reused by every other contact-based column of
                                                    ' this row.
                                                    oContactList = GetContacts(HostFramework, CurrentActivity, IncludeUserData, IncludeUserData)
                                                Case Else
                                                    Dim SortCriteria(0) As SortCriteria
                                                    SortCriteria(0) = New SortCriteria(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.LASTNAME", True), ListSortDirection.Ascending)
                                                    oContactList = oBaseEntity.GetContacts(SortCriteria)
                                            End Select
                                        End If

                                        ' A Nothing list makes this loop throw. The handler below
                                        ' logs the error under "FormatRow:Visible:CONTACT" and
                                        ' leaves the cell as it was.
                                        For Each CurrentContact As Act.Framework.Contacts.Contact In oContactList
                                            ' The comparison with Nothing is late-bound, so an
                                            ' empty string value, or a zero number, also counts as
                                            ' Nothing and is treated like a missing value.
                                            If Not oContactFieldDescriptor.GetValue(CurrentContact) = Nothing Then
                                                ' The join adds ", " only when fieldValue is already
                                                ' non-empty. For example, values "Ann", Nothing and
                                                ' "Bob" give "Ann", then "Ann, ", then "Ann, , Bob",
                                                ' while a Nothing in first place adds nothing at
                                                ' all.
                                                fieldValue = IIf(fieldValue = String.Empty, "", fieldValue & ", ") + oContactFieldDescriptor.GetValue(CurrentContact).ToString()
                                                ' Once a cell has been written it is no longer
                                                ' DBNull, so the first contact with a value sets the
                                                ' cell and later contacts leave it alone.
                                                If cRow(cColumn.DataMember) Is DBNull.Value Then
                                                    cRow(cColumn.DataMember) = oContactFieldDescriptor.GetValue(CurrentContact)

                                                End If


                                            Else
                                                fieldValue = IIf(fieldValue = String.Empty, "", fieldValue & ", ") + String.Empty

                                            End If

                                        Next
                                    End If
                                    If cColumn.DataMember = "CONTACT Contacts - No Users" Then
                                        If TypeOf cColumn.Tag Is ContactFieldDescriptor Then
                                            oContactFieldDescriptor = CType(cColumn.Tag, ContactFieldDescriptor)
                                        Else
                                            oContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY("ISUSER", HostFramework)
                                            cColumn.Tag = oContactFieldDescriptor
                                        End If
                                        If oContactList Is Nothing Then

                                            Select Case PrimaryEntityTableName
                                                Case ACTData.ACTTableName.TBL_OPPORTUNITY
                                                    oContactList = oOpportunityList(0).GetContacts()
                                                Case ACTData.ACTTableName.TBL_CONTACT
                                                Case ACTData.ACTTableName.TBL_COMPANY
                                                    oContactList = oCompanyList(0).GetContacts()
                                                Case ACTData.ACTTableName.TBL_GROUP
                                                    oContactList = oGroupList(0).GetContacts()
                                                Case ACTData.ACTTableName.TBL_NOTE
                                                    oContactList = contactnotes(0).GetContacts(Nothing)
                                                Case ACTData.ACTTableName.TBL_HISTORY
                                                    oContactList = Histories(0).GetContacts(Nothing)
                                                Case ACTData.ACTTableName.TBL_ACTIVITY
                                                    oContactList = GetContacts(HostFramework, CurrentActivity, IncludeUserData, IncludeUserData)
                                                Case Else
                                                    Dim SortCriteria(0) As SortCriteria
                                                    SortCriteria(0) = New SortCriteria(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.LASTNAME", True), ListSortDirection.Ascending)
                                                    oContactList = oBaseEntity.GetContacts(SortCriteria)
                                            End Select
                                        End If

                                        For Each CurrentContact As Act.Framework.Contacts.Contact In oContactList
                                            ' Only contacts of ContactType.Contact pass this test.
                                            ' Users are skipped and add neither a value nor a
                                            ' separator to fieldValue.
                                            If CurrentContact.ContactType = Act.Framework.Contacts.ContactType.Contact Then
                                                If Not oContactFieldDescriptor.GetValue(CurrentContact) = Nothing Then
                                                    fieldValue = IIf(fieldValue = String.Empty, "", fieldValue & ", ") + oContactFieldDescriptor.GetValue(CurrentContact).ToString()
                                                    If cRow(cColumn.DataMember) Is DBNull.Value Then
                                                        cRow(cColumn.DataMember) = oContactFieldDescriptor.GetValue(CurrentContact)

                                                    End If


                                                Else
                                                    fieldValue = IIf(fieldValue = String.Empty, "", fieldValue & ", ") + String.Empty

                                                End If
                                            End If
                                        Next
                                    End If
                                    If cColumn.DataMember = "CONTACT Contacts - User Only" Then
                                        If TypeOf cColumn.Tag Is ContactFieldDescriptor Then
                                            oContactFieldDescriptor = CType(cColumn.Tag, ContactFieldDescriptor)
                                        Else
                                            oContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY("ISUSER", HostFramework)
                                            cColumn.Tag = oContactFieldDescriptor
                                        End If
                                        If oContactList Is Nothing Then

                                            Select Case PrimaryEntityTableName
                                                Case ACTData.ACTTableName.TBL_OPPORTUNITY
                                                    oContactList = oOpportunityList(0).GetContacts()
                                                Case ACTData.ACTTableName.TBL_CONTACT
                                                Case ACTData.ACTTableName.TBL_COMPANY
                                                    oContactList = oCompanyList(0).GetContacts()
                                                Case ACTData.ACTTableName.TBL_GROUP
                                                    oContactList = oGroupList(0).GetContacts()
                                                Case ACTData.ACTTableName.TBL_NOTE
                                                    oContactList = contactnotes(0).GetContacts(Nothing)
                                                Case ACTData.ACTTableName.TBL_HISTORY
                                                    oContactList = Histories(0).GetContacts(Nothing)
                                                Case ACTData.ACTTableName.TBL_ACTIVITY
                                                    oContactList = GetContacts(HostFramework, CurrentActivity, IncludeUserData, IncludeUserData)
                                                Case Else
                                                    Dim SortCriteria(0) As SortCriteria
                                                    SortCriteria(0) = New SortCriteria(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.LASTNAME", True), ListSortDirection.Ascending)
                                                    oContactList = oBaseEntity.GetContacts(SortCriteria)
                                            End Select
                                        End If

                                        For Each CurrentContact As Act.Framework.Contacts.Contact In oContactList
                                            ' This is the mirror of the filter above: only
                                            ' ContactType.User entries are considered.
                                            If CurrentContact.ContactType = Act.Framework.Contacts.ContactType.User Then
                                                If Not oContactFieldDescriptor.GetValue(CurrentContact) = Nothing Then
                                                    fieldValue = IIf(fieldValue = String.Empty, "", fieldValue & ", ") + oContactFieldDescriptor.GetValue(CurrentContact).ToString()
                                                    If cRow(cColumn.DataMember) Is DBNull.Value Then
                                                        cRow(cColumn.DataMember) = oContactFieldDescriptor.GetValue(CurrentContact)

                                                    End If


                                                Else
                                                    fieldValue = IIf(fieldValue = String.Empty, "", fieldValue & ", ") + String.Empty

                                                End If
                                            End If
                                        Next
                                    End If

                                Catch ex As Exception
                                    ' Errors in the three list columns are logged here and do not
                                    ' reach the handler at the end of the CONTACT branch.
                                    LogError.Write(ex, "FormatRow:Visible:CONTACT")
                                End Try
                            Else
                                ' Any other CONTACT column is served from a descriptor already
                                ' cached in its Tag. This path does no lookup of its own, so a
                                ' column without such a Tag goes to the ID-only path below.
                                If TypeOf cColumn.Tag Is ContactFieldDescriptor Then
                                    oContactFieldDescriptor = CType(cColumn.Tag, ContactFieldDescriptor)
                                    If oContactList Is Nothing Then

                                        Select Case PrimaryEntityTableName
                                            Case ACTData.ACTTableName.TBL_OPPORTUNITY
                                                oContactList = oOpportunityList(0).GetContacts()
                                            Case ACTData.ACTTableName.TBL_CONTACT
                                            Case ACTData.ACTTableName.TBL_COMPANY
                                                oContactList = oCompanyList(0).GetContacts()
                                            Case ACTData.ACTTableName.TBL_GROUP
                                                oContactList = oGroupList(0).GetContacts()
                                            Case ACTData.ACTTableName.TBL_NOTE
                                                oContactList = contactnotes(0).GetContacts(Nothing)
                                            Case ACTData.ACTTableName.TBL_HISTORY
                                                oContactList = Histories(0).GetContacts(Nothing)
                                            Case ACTData.ACTTableName.TBL_ACTIVITY
                                                oContactList = GetContacts(HostFramework, CurrentActivity, IncludeUserData, IncludeUserData)
                                            Case Else
                                                Dim SortCriteria(0) As SortCriteria
                                                SortCriteria(0) = New SortCriteria(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.LASTNAME", True), ListSortDirection.Ascending)
                                                oContactList = oBaseEntity.GetContacts(SortCriteria)
                                        End Select
                                    End If
                                    ' No contacts means nothing is written. Image fields are left
                                    ' as they are and memo fields take the first contact's value
                                    ' as plain text. Other fields take the typed value for a
                                    ' single contact, or a joined string for several.
                                    If Not (oContactList Is Nothing) Then
                                        If oContactList.Count > 0 Then
                                            Select Case oContactFieldDescriptor.ACTFieldType
                                                Case Database.FieldDataType.Image

                                                Case Database.FieldDataType.Memo
                                                    ' Only the first contact's memo is shown, even when
                                                    ' the activity has several contacts. The count test
                                                    ' above guarantees that oContactList(0) exists.
                                                    If Not oContactFieldDescriptor.GetValue(oContactList(0)) Is Nothing Then
                                                        Dim field As String = CStr(oContactFieldDescriptor.GetValue(oContactList(0)))
                                                        field = RTF.ConvertMEMOtoASC(field, RTFTextBox)
                                                        cRow(cColumn.DataMember) = field
                                                    End If
                                                Case Else
                                                    Try
                                                        ' With one contact the cell gets the typed value, so
                                                        ' a date stays a date. With two or more it gets text
                                                        ' such as "Ann, Bob"; if the DataColumn cannot take
                                                        ' that text, the write throws and the empty handler
                                                        ' leaves the cell as it was.
                                                        If oContactList.Count = 1 Then
                                                            cRow(cColumn.DataMember) = oContactFieldDescriptor.GetValue(oContactList(0))
                                                        Else
                                                            For Each CurrentContact As Act.Framework.Contacts.Contact In oContactList
                                                                If Not oContactFieldDescriptor.GetValue(CurrentContact) = Nothing Then
                                                                    If cRow(cColumn.DataMember) Is Nothing Then
                                                                        cRow(cColumn.DataMember) = oContactFieldDescriptor.GetValue(CurrentContact)
                                                                    End If
                                                                    If oContactList.Count > 1 Then
                                                                        fieldValue = IIf(fieldValue = String.Empty, "", fieldValue & ", ") + oContactFieldDescriptor.GetValue(CurrentContact).ToString()

                                                                    End If
                                                                Else
                                                                    If oContactList.Count > 1 Then
                                                                        fieldValue = IIf(fieldValue = String.Empty, "", fieldValue & ", ") + String.Empty

                                                                    End If
                                                                End If
                                                            Next
                                                            ' The joined text overwrites any single value the
                                                            ' loop stored, so after the loop the cell holds the
                                                            ' comma-separated list.
                                                            cRow(cColumn.DataMember) = fieldValue

                                                        End If
                                                    Catch ex As Exception

                                                    End Try

                                            End Select

                                        End If
                                    End If
                                Else

                                    ' The contact list is loaded here too, so this column also
                                    ' fills oContactList for the later columns of the row.
                                    If oContactList Is Nothing Then

                                        Select Case PrimaryEntityTableName
                                            Case ACTData.ACTTableName.TBL_OPPORTUNITY
                                                oContactList = oOpportunityList(0).GetContacts()
                                            Case ACTData.ACTTableName.TBL_CONTACT
                                            Case ACTData.ACTTableName.TBL_COMPANY
                                                oContactList = oCompanyList(0).GetContacts()
                                            Case ACTData.ACTTableName.TBL_GROUP
                                                oContactList = oGroupList(0).GetContacts()
                                            Case ACTData.ACTTableName.TBL_NOTE
                                                oContactList = contactnotes(0).GetContacts(Nothing)
                                            Case ACTData.ACTTableName.TBL_HISTORY
                                                oContactList = Histories(0).GetContacts(Nothing)
                                            Case ACTData.ACTTableName.TBL_ACTIVITY
                                                oContactList = GetContacts(HostFramework, CurrentActivity, IncludeUserData, IncludeUserData)
                                            Case Else
                                                Dim SortCriteria(0) As SortCriteria
                                                SortCriteria(0) = New SortCriteria(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.LASTNAME", True), ListSortDirection.Ascending)
                                                oContactList = oBaseEntity.GetContacts(SortCriteria)
                                        End Select
                                    End If
                                    If Not (oContactList Is Nothing) Then
                                        If oContactList.Count > 0 Then
                                            ' On this path the only column filled is "CONTACT
                                            ' ContactID", compared after upper-casing, and it
                                            ' receives the first contact's ID. Any other name
                                            ' leaves its cell untouched.
                                            If cColumn.DataMember.ToUpper() = "CONTACT CONTACTID" Then
                                                cRow(cColumn.DataMember) = oContactList(0).ID

                                            End If

                                        End If
                                    End If

                                End If
                            End If

                        Catch ex As Exception
                            ' Logs failures from the descriptor-backed and ID paths under the same
                            ' tag used for the list columns.
                            LogError.Write(ex, "FormatRow:Visible:CONTACT")

                        End Try

                    ElseIf cColumn.DataMember.ToUpper.StartsWith("COMPANY ") Then
                        ' Try column that begin with COMPANY


                        Try
                            ' The descriptor is found by the full DataMember and stored in Tag.
                            ' When the lookup returns Nothing, Tag is set to Nothing, so the next
                            ' row repeats the lookup.
                            If TypeOf cColumn.Tag Is CompanyFieldDescriptor Then
                                oCompanyFieldDescriptor = CType(cColumn.Tag, CompanyFieldDescriptor)
                            Else
                                oCompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY(cColumn.DataMember, HostFramework)
                                cColumn.Tag = oCompanyFieldDescriptor

                            End If

                            If Not oCompanyFieldDescriptor Is Nothing Then
                                If oCompanyList Is Nothing Then

                                    Select Case PrimaryEntityTableName
                                        Case ACTData.ACTTableName.TBL_OPPORTUNITY
                                            oCompanyList = oOpportunityList(0).GetCompanies()
                                        Case ACTData.ACTTableName.TBL_CONTACT
                                            If IsUseDynamicMemberships Then
                                                oCompanyList = HostFramework.Companies.GetContactDynamicCompanyMembership(oContactList(0), Nothing)
                                            Else
                                                oCompanyList = HostFramework.Companies.GetCompaniesByStaticContact(oContactList(0), Nothing)

                                            End If
                                            oCompanyList = HostFramework.Companies.GetContactDynamicCompanyMembership(oContactList(0), Nothing)

                                        Case ACTData.ACTTableName.TBL_COMPANY
                                        Case ACTData.ACTTableName.TBL_GROUP
                                        Case ACTData.ACTTableName.TBL_NOTE
                                            oCompanyList = contactnotes(0).GetCompanies(Nothing)
                                        Case ACTData.ACTTableName.TBL_HISTORY
                                            oCompanyList = Histories(0).GetCompanies(Nothing)
                                        Case ACTData.ACTTableName.TBL_ACTIVITY
                                            ' For an activity, the companies are those that
                                            ' CurrentActivity.GetCompanies returns. The list is
                                            ' fetched once per call and shared with later COMPANY
                                            ' columns.
                                            oCompanyList = CurrentActivity.GetCompanies()
                                        Case Else
                                            oCompanyList = oBaseEntity.GetCompanies()
                                    End Select
                                End If


                                ' A Nothing list leaves the cell untouched. The memo arm checks
                                ' Count itself, because reading oCompanyList(0) would fail on an
                                ' empty list.
                                If Not (oCompanyList Is Nothing) Then
                                    Select Case oCompanyFieldDescriptor.ACTFieldType
                                        Case Database.FieldDataType.Image

                                        Case Database.FieldDataType.Memo
                                            If oCompanyList.Count > 0 AndAlso Not oCompanyFieldDescriptor.GetValue(oCompanyList(0)) Is Nothing Then
                                                Dim field As String = CStr(oCompanyFieldDescriptor.GetValue(oCompanyList(0)))
                                                field = RTF.ConvertMEMOtoASC(field, RTFTextBox)
                                                cRow(cColumn.DataMember) = field
                                            End If
                                        Case Else
                                            Try
                                                ' With exactly one company the typed value is
                                                ' stored. Any other count goes through the loop, so
                                                ' zero companies writes an empty string to the cell
                                                ' instead of leaving it as it was.
                                                If oCompanyList.Count = 1 Then
                                                    cRow(cColumn.DataMember) = oCompanyFieldDescriptor.GetValue(oCompanyList(0))
                                                Else
                                                    For Each ThisCompany As Company In oCompanyList

                                                        ' CStr turns each value into text before the test.
                                                        ' An empty or missing value adds only the separator
                                                        ' after an earlier value, so "North" followed by an
                                                        ' empty name gives "North, ".
                                                        Dim companyValue As String = CStr(oCompanyFieldDescriptor.GetValue(ThisCompany))
                                                        If companyValue <> Nothing Then
                                                            fieldValue = IIf(fieldValue = String.Empty, "", fieldValue & ", ") + companyValue
                                                            If cRow(cColumn.DataMember) Is DBNull.Value Then
                                                                cRow(cColumn.DataMember) = companyValue

                                                            End If


                                                        Else
                                                            fieldValue = IIf(fieldValue = String.Empty, "", fieldValue & ", ") + String.Empty

                                                        End If

                                                    Next
                                                    ' The final joined text replaces any single value
                                                    ' stored during the loop.
                                                    cRow(cColumn.DataMember) = fieldValue

                                                End If


                                            Catch ex As Exception

                                            End Try


                                    End Select
                                End If
                            End If

                        Catch ex As Exception
                            LogError.Write(ex, "FormatRow:Visible:COMPANY")

                        End Try

                    ElseIf cColumn.DataMember.ToUpper.StartsWith("GROUP ") Then
                        ' Try column that begin with GROUP


                        Try
                            ' Group descriptors follow the company rules: found by the full
                            ' DataMember and cached in Tag, with a Nothing result looked up again
                            ' on the next row.
                            If TypeOf cColumn.Tag Is GroupFieldDescriptor Then
                                oGroupFieldDescriptor = CType(cColumn.Tag, GroupFieldDescriptor)
                            Else
                                oGroupFieldDescriptor = Groups.GetGroupFieldDescriptorByANY(cColumn.DataMember, HostFramework)
                                cColumn.Tag = oGroupFieldDescriptor

                            End If

                            If Not oGroupFieldDescriptor Is Nothing Then
                                If oGroupList Is Nothing Then

                                    Select Case PrimaryEntityTableName
                                        Case ACTData.ACTTableName.TBL_OPPORTUNITY
                                            oGroupList = oOpportunityList(0).GetGroups()
                                        Case ACTData.ACTTableName.TBL_CONTACT
                                            If IsUseDynamicMemberships Then
                                                oGroupList = HostFramework.Groups.GetContactDynamicGroupMembership(oContactList(0), Nothing)
                                            Else
                                                oGroupList = HostFramework.Groups.GetGroupsByStaticContact(oContactList(0), Nothing)

                                            End If

                                        Case ACTData.ACTTableName.TBL_COMPANY
                                        Case ACTData.ACTTableName.TBL_GROUP
                                        Case ACTData.ACTTableName.TBL_NOTE
                                            oGroupList = contactnotes(0).GetGroups(Nothing)
                                        Case ACTData.ACTTableName.TBL_HISTORY
                                            oGroupList = Histories(0).GetGroups(Nothing)
                                        Case ACTData.ACTTableName.TBL_ACTIVITY
                                            ' For an activity, the groups come from
                                            ' CurrentActivity.GetGroups. The list is shared with
                                            ' the row's later GROUP columns.
                                            oGroupList = CurrentActivity.GetGroups()
                                        Case Else
                                            oGroupList = oBaseEntity.GetGroups()
                                    End Select
                                End If
                                If Not (oGroupList Is Nothing) Then
                                    Select Case oGroupFieldDescriptor.ACTFieldType
                                        Case Database.FieldDataType.Image

                                        Case Database.FieldDataType.Memo
                                            If oGroupList.Count > 0 AndAlso Not oGroupFieldDescriptor.GetValue(oGroupList(0)) Is Nothing Then
                                                Dim field As String = CStr(oGroupFieldDescriptor.GetValue(oGroupList(0)))
                                                field = RTF.ConvertMEMOtoASC(field, RTFTextBox)
                                                cRow(cColumn.DataMember) = field
                                            End If
                                        Case Else
                                            Try
                                                ' One group stores the typed value. Any other count
                                                ' stores the joined text, so an activity with no
                                                ' groups gets an empty string.
                                                If oGroupList.Count = 1 Then
                                                    cRow(cColumn.DataMember) = oGroupFieldDescriptor.GetValue(oGroupList(0))
                                                Else

                                                    For Each ThisGroup As Group In oGroupList
                                                        ' As with contacts, this late-bound test treats an
                                                        ' empty string as Nothing, so such a group adds only
                                                        ' a separator.
                                                        If Not oGroupFieldDescriptor.GetValue(ThisGroup) = Nothing Then
                                                            fieldValue = IIf(fieldValue = String.Empty, "", fieldValue & ", ") + oGroupFieldDescriptor.GetValue(ThisGroup).ToString
                                                            If cRow(cColumn.DataMember) Is DBNull.Value Then
                                                                cRow(cColumn.DataMember) = oGroupFieldDescriptor.GetValue(ThisGroup)


                                                            End If
                                                        Else
                                                            fieldValue = IIf(fieldValue = String.Empty, "", fieldValue & ", ") + String.Empty

                                                        End If
                                                    Next
                                                    cRow(cColumn.DataMember) = fieldValue

                                                End If
                                            Catch ex As Exception

                                            End Try

                                    End Select
                                End If

                            End If

                        Catch ex As Exception
                            LogError.Write(ex, "FormatRow:Visible:GROUP")

                        End Try


                    ElseIf cColumn.DataMember.ToUpper.StartsWith("OPPORTUNITY ") Then
                        ' Try column that begin with OPPORTUNITY


                        Try
                            ' The lookup first removes "OPPORTUNITY " from the DataMember, so
                            ' "OPPORTUNITY Stage" looks up "Stage". The result is cached in Tag
                            ' like the other prefixes.
                            If TypeOf cColumn.Tag Is MutableEntityFieldDescriptor Then
                                oOpportunityFieldDescriptor = CType(cColumn.Tag, MutableEntityFieldDescriptor)
                            Else
                                oOpportunityFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, cColumn.DataMember.Replace("OPPORTUNITY ", ""))
                                cColumn.Tag = oOpportunityFieldDescriptor

                            End If

                            If Not oOpportunityFieldDescriptor Is Nothing Then
                                If oOpportunityList Is Nothing Then

                                    Select Case PrimaryEntityTableName
                                        Case ACTData.ACTTableName.TBL_OPPORTUNITY
                                        Case ACTData.ACTTableName.TBL_CONTACT
                                            oOpportunityList = oContactList(0).GetOpportunities(Nothing, Nothing)
                                        Case ACTData.ACTTableName.TBL_COMPANY
                                            oOpportunityList = oCompanyList(0).GetOpportunities()
                                        Case ACTData.ACTTableName.TBL_GROUP
                                            oOpportunityList = oGroupList(0).GetOpportunities()
                                        Case ACTData.ACTTableName.TBL_NOTE
                                            oOpportunityList = contactnotes(0).GetOpportunities(Nothing)
                                        Case ACTData.ACTTableName.TBL_HISTORY
                                            oOpportunityList = Histories(0).GetOpportunities(Nothing)
                                        Case ACTData.ACTTableName.TBL_ACTIVITY
                                            ' For an activity, the opportunities come from
                                            ' CurrentActivity.GetOpportunities, and later
                                            ' OPPORTUNITY columns in the row reuse this list.
                                            oOpportunityList = CurrentActivity.GetOpportunities()
                                        Case Else
                                            oOpportunityList = oBaseEntity.GetOpportunities()
                                    End Select
                                End If
                                If Not (oOpportunityList Is Nothing) Then
                                    Select Case oOpportunityFieldDescriptor.ACTFieldType
                                        Case Database.FieldDataType.Image

                                        Case Database.FieldDataType.Memo
                                            If oOpportunityList.Count > 0 AndAlso Not oOpportunityFieldDescriptor.GetValue(oOpportunityList(0)) Is Nothing Then
                                                Dim field As String = CStr(oOpportunityFieldDescriptor.GetValue(oOpportunityList(0)))
                                                field = RTF.ConvertMEMOtoASC(field, RTFTextBox)
                                                cRow(cColumn.DataMember) = field
                                            End If
                                        Case Else
                                            Try
                                                ' One opportunity gives the typed value. Any other
                                                ' count gives the joined text, which is empty when
                                                ' there are no opportunities.
                                                If oOpportunityList.Count = 1 Then
                                                    cRow(cColumn.DataMember) = oOpportunityFieldDescriptor.GetValue(oOpportunityList(0))
                                                Else
                                                    For Each ThisOpp As Opportunity In oOpportunityList
                                                        If Not oOpportunityFieldDescriptor.GetValue(ThisOpp) = Nothing Then
                                                            fieldValue = IIf(fieldValue = String.Empty, "", fieldValue & ", ") + oOpportunityFieldDescriptor.GetValue(ThisOpp).ToString
                                                            If cRow(cColumn.DataMember) Is DBNull.Value Then
                                                                cRow(cColumn.DataMember) = oOpportunityFieldDescriptor.GetValue(ThisOpp)


                                                            End If
                                                        Else
                                                            fieldValue = IIf(fieldValue = String.Empty, "", fieldValue & ", ") + String.Empty

                                                        End If
                                                    Next
                                                    cRow(cColumn.DataMember) = fieldValue

                                                End If
                                            Catch ex As Exception

                                            End Try

                                    End Select
                                End If

                            End If

                        Catch ex As Exception
                            LogError.Write(ex, "FormatRow:Visible:OPPORTUNITY")

                        End Try

                    ElseIf cColumn.DataMember.ToUpper.StartsWith("NOTE ") Then
                        ' NOTE columns are switched to Bound mode on every call. The value is
                        ' copied as text from the column of RelatedData named by the DataMember
                        ' without its prefix, so "NOTE Regarding" reads "Regarding".
                        cColumn.BoundMode = ColumnBoundMode.Bound

                        ' When RelatedData is Nothing, the cell is left alone and only the bound
                        ' mode changes.
                        If Not RelatedData Is Nothing Then
                            cRow(cColumn.DataMember) = RelatedData.Item(cColumn.DataMember.Replace("NOTE ", "")).ToString
                        End If

                    ElseIf cColumn.DataMember.ToUpper.StartsWith("HISTORY ") Then

                        ' HISTORY columns work the same way against RowData: "HISTORY Result"
                        ' reads "Result" and stores its ToString text, and a Nothing RowData
                        ' leaves the cell alone.
                        cColumn.BoundMode = ColumnBoundMode.Bound


                        If Not RowData Is Nothing Then
                            cRow(cColumn.DataMember) = RowData.Item(cColumn.DataMember.Replace("HISTORY ", "")).ToString
                        End If
                    ElseIf cColumn.DataMember.ToUpper().StartsWith("ACTIVITY ") Then
                        ' ACTIVITY columns are matched by exact, case-sensitive names. Some names
                        ' write the same property, such as "IsCleared", "Is Cleared" and
                        ' "Cleared", and any name not listed falls to the descriptor lookup at the
                        ' end.
                        Try
                            Select Case cColumn.DataMember
                                Case "ACTIVITY LocalTime"
                                    ' This replaces oContactList with a fresh GetContacts result,
                                    ' and later CONTACT columns of this row use this list. An
                                    ' empty list leaves the cell untouched.
                                    oContactList = GetContacts(HostFramework, CurrentActivity, IncludeUserData, IncludeUserData)
                                    If oContactList.Count > 0 Then
                                        ' The UniversalTimeCoordinate descriptor is looked up on
                                        ' every call and is not cached in Tag. A Nothing result
                                        ' leaves the cell untouched.
                                        Dim UTCcode As ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY("UniversalTimeCoordinate", HostFramework)
                                        If Not UTCcode Is Nothing Then

                                            ' The activity time is shifted by the first
                                            ' contact's whole-hour UTC value minus the local
                                            ' offset hours. For example, a contact value of -5
                                            ' with a local offset of +1 shifts the time by -6
                                            ' hours. Minutes count too, so a +5:30 offset
                                            ' counts as 5.5. The local offset is taken at the
                                            ' activity's time.
                                            cRow(cColumn.DataMember) = CurrentActivity.OccurTime.AddHours(Convert.ToInt32(UTCcode.GetValue(oContactList(0))) - TimeZone.CurrentTimeZone.GetUtcOffset(CurrentActivity.OccurTime).TotalHours)
                                        End If
                                    End If

                                ' These simple cases copy one activity property as it is, so the
                                ' stored type follows the property. A DataColumn that rejects it
                                ' makes the write throw, and the ACTIVITY handler logs the error.
                                Case "ACTIVITY ActivityId"
                                    cRow(cColumn.DataMember) = CurrentActivity.ActivityId
                                Case "ACTIVITY AssociatedWith"
                                    cRow(cColumn.DataMember) = CurrentActivity.AssociatedWith
                                Case "ACTIVITY TimeZone"
                                    ' This case writes the fixed text "TimeZone", not a value read
                                    ' from the activity.
                                    cRow(cColumn.DataMember) = "TimeZone"
                                Case "ACTIVITY AlarmDue"
                                    cRow(cColumn.DataMember) = CurrentActivity.AlarmDue
                                Case "ACTIVITY CreateDate"
                                    cRow(cColumn.DataMember) = CurrentActivity.CreateDate
                                Case "ACTIVITY ContactCount"
                                    cRow(cColumn.DataMember) = CurrentActivity.ContactCount
                                Case "ACTIVITY Date"
                                    cRow(cColumn.DataMember) = CurrentActivity.OccurTime
                                Case "ACTIVITY Details"
                                    If CurrentActivity.Details <> String.Empty Then
                                    End If
                                Case "ACTIVITY DetailsIcon"
                                    ' The icon column gets True when Details is non-empty and
                                    ' False otherwise, so it is never left DBNull.
                                    If CurrentActivity.Details <> String.Empty Then
                                        cRow(cColumn.DataMember) = True
                                    Else
                                        cRow(cColumn.DataMember) = False

                                    End If
                                Case "ACTIVITY Duration"
                                    cRow(cColumn.DataMember) = CurrentActivity.Duration
                                Case "ACTIVITY DurationValue"
                                    ' The value is divided by 10,000,000 and then by 60. A
                                    ' DurationValue of 18,000,000,000 gives 30, which is minutes
                                    ' if the value counts TimeSpan ticks (10,000,000 per second).
                                    ' The result is a Double.
                                    cRow(cColumn.DataMember) = CurrentActivity.DurationValue / 10000000 / 60
                                ' The same value is divided once more by 60, so 18,000,000,000
                                ' gives 0.5; the result is not rounded.
                                Case "ACTIVITY DurationValueHours"
                                    ' In hours
                                    cRow(cColumn.DataMember) = CurrentActivity.DurationValue / 10000000 / 60 / 60
                                Case "ACTIVITY DurationDaysUp"
                                    cRow(cColumn.DataMember) = CurrentActivity.DurationDaysUp
                                Case "ACTIVITY EditDate"
                                    cRow(cColumn.DataMember) = CurrentActivity.EditDate
                                Case "ACTIVITY EndTime"
                                    cRow(cColumn.DataMember) = CurrentActivity.EndTime
                                Case "ACTIVITY HasAttachment"
                                    cRow(cColumn.DataMember) = CurrentActivity.HasAttachment
                                Case "ACTIVITY AttachmentFile"
                                    ' The attachment's file name is written only when
                                    ' HasAttachment is true; otherwise the cell stays as it was.
                                    If CurrentActivity.HasAttachment Then
                                        cRow(cColumn.DataMember) = CurrentActivity.Attachment.FileName
                                    End If
                                Case "ACTIVITY InvitationStatus"
                                    ' InvitationStatus is stored as the text of its enum name, not
                                    ' as its number.
                                    cRow(cColumn.DataMember) = CurrentActivity.InvitationStatus.ToString()

                                Case "ACTIVITY IsAlarmed"
                                    cRow(cColumn.DataMember) = CurrentActivity.IsAlarmed
                                Case "ACTIVITY Alarmed"
                                    cRow(cColumn.DataMember) = CurrentActivity.IsAlarmed

                                Case "ACTIVITY IsCleared"
                                    cRow(cColumn.DataMember) = CurrentActivity.IsCleared
                                Case "ACTIVITY Is Cleared"
                                    cRow(cColumn.DataMember) = CurrentActivity.IsCleared
                                Case "ACTIVITY Cleared"
                                    cRow(cColumn.DataMember) = CurrentActivity.IsCleared
                                Case "ACTIVITY IsTimeless"
                                    cRow(cColumn.DataMember) = CurrentActivity.IsTimeless
                                Case "ACTIVITY IsInvitationAcknowledged"
                                    cRow(cColumn.DataMember) = CurrentActivity.IsInvitationAcknowledged

                                Case "ACTIVITY IsPrivate"
                                    cRow(cColumn.DataMember) = CurrentActivity.IsPrivate
                                Case "ACTIVITY Private"
                                    cRow(cColumn.DataMember) = CurrentActivity.IsPrivate
                                Case "ACTIVITY LeadMinutes"
                                    cRow(cColumn.DataMember) = CurrentActivity.LeadMinutes
                                Case "ACTIVITY Location"
                                    cRow(cColumn.DataMember) = CurrentActivity.Location

                                Case "ACTIVITY OccurTime"
                                    ' A timeless activity leaves the OccurTime, OccurEndTime,
                                    ' StartTime and Time cells as they were, so on a new row they
                                    ' stay DBNull.
                                    If CurrentActivity.IsTimeless Then

                                    Else
                                        cRow(cColumn.DataMember) = CurrentActivity.OccurTime

                                    End If
                                Case "ACTIVITY OccurEndTime"
                                    If CurrentActivity.IsTimeless Then

                                    Else
                                        cRow(cColumn.DataMember) = CurrentActivity.OccurEndTime

                                    End If

                                Case "ACTIVITY OriginalTime"
                                    cRow(cColumn.DataMember) = CurrentActivity.OriginalTime
                                Case "ACTIVITY Organizer"
                                    ' Organizer.Name is read without a check. A Nothing organizer
                                    ' makes this line throw; the ACTIVITY handler logs it and the
                                    ' cell is not written.
                                    cRow(cColumn.DataMember) = CurrentActivity.Organizer.Name
                                Case "ACTIVITY PriorityName"
                                    cRow(cColumn.DataMember) = CurrentActivity.PriorityName
                                Case "ACTIVITY PrioritySortId"
                                    cRow(cColumn.DataMember) = CurrentActivity.PrioritySortId
                                Case "ACTIVITY Regarding"
                                    cRow(cColumn.DataMember) = CurrentActivity.Regarding
                                Case "ACTIVITY Recurringspec"
                                    ' The recurrence text is written only for recurring
                                    ' activities, and a RepeatType.None spec leaves the cell
                                    ' untouched. The "Recurring" column below always gets True or
                                    ' False.
                                    If CurrentActivity.RecurSpec.Period <> RepeatType.None Then
                                        cRow(cColumn.DataMember) = CurrentActivity.RecurSpec.ToString
                                    End If
                                Case "ACTIVITY Recurring"
                                    If CurrentActivity.RecurSpec.Period <> RepeatType.None Then
                                        cRow(cColumn.DataMember) = True
                                    Else
                                        cRow(cColumn.DataMember) = False

                                    End If

                                Case "ACTIVITY Resources"
                                    ' UnAssignedResourceText is both the start value and the sign
                                    ' that nothing has been added yet. With no resources it is
                                    ' what the cell shows, and the first resource replaces it.
                                    ' Later names are joined with "," and no space, giving for
                                    ' example "Room A,Projector".
                                    Dim scheduledwith As String = UnAssignedResourceText
                                    For Each oActivityResource As Act.Framework.ActivityResources.ActivityResource In CurrentActivity.GetActivityResourcesFromDB
                                        If scheduledwith = UnAssignedResourceText Then
                                            scheduledwith = oActivityResource.Name
                                        Else
                                            scheduledwith &= "," & oActivityResource.Name
                                        End If
                                    Next
                                    cRow(cColumn.DataMember) = scheduledwith


                                Case "ACTIVITY ScheduledBy"
                                    cRow(cColumn.DataMember) = CurrentActivity.ScheduledBy
                                Case "ACTIVITY ScheduledFor"
                                    cRow(cColumn.DataMember) = CurrentActivity.ScheduledFor
                                Case "ACTIVITY ScheduledWith"
                                    ' With exactly one contact, the activity's own ScheduledWith
                                    ' text is used. Any other count, including zero, joins each
                                    ' ActivityContact's DisplayName with ", ", so zero contacts
                                    ' gives an empty string.
                                    If CurrentActivity.ContactCount = 1 Then
                                        cRow(cColumn.DataMember) = CurrentActivity.ScheduledWith
                                    Else
                                        Dim multischeduledwith As String = String.Empty
                                        For Each oActivityContact As Act.Framework.Activities.ActivityContact In CurrentActivity.ActivityContacts
                                            If multischeduledwith = String.Empty Then
                                                multischeduledwith = oActivityContact.DisplayName
                                            Else
                                                multischeduledwith &= ", " & oActivityContact.DisplayName
                                            End If
                                        Next
                                        cRow(cColumn.DataMember) = multischeduledwith
                                    End If

                                ' Company names follow the same rule. An empty name after an
                                ' earlier one adds only the separator, so "North" followed by an
                                ' empty name gives "North, ".
                                Case "ACTIVITY ScheduledWithCompany"
                                    If CurrentActivity.ContactCount = 1 Then
                                        cRow(cColumn.DataMember) = CurrentActivity.ScheduledWithCompany
                                    Else
                                        Dim multischeduledwith As String = String.Empty
                                        For Each oActivityContact As Act.Framework.Activities.ActivityContact In CurrentActivity.ActivityContacts
                                            If multischeduledwith = String.Empty Then
                                                multischeduledwith = oActivityContact.CompanyName
                                            Else
                                                multischeduledwith &= ", " & oActivityContact.CompanyName
                                            End If
                                        Next
                                        cRow(cColumn.DataMember) = multischeduledwith

                                    End If

                                ' Email addresses follow the same rule: the activity's own value
                                ' for one contact, otherwise each contact's address joined with ",
                                ' ".
                                Case "ACTIVITY ScheduledWithEmail"
                                    If CurrentActivity.ContactCount = 1 Then
                                        cRow(cColumn.DataMember) = CurrentActivity.ScheduledWithEmail
                                    Else
                                        Dim multischeduledwith As String = String.Empty
                                        For Each oActivityContact As Act.Framework.Activities.ActivityContact In CurrentActivity.ActivityContacts
                                            If multischeduledwith = String.Empty Then
                                                multischeduledwith = oActivityContact.EmailAddress
                                            Else
                                                multischeduledwith &= ", " & oActivityContact.EmailAddress
                                            End If
                                        Next
                                        cRow(cColumn.DataMember) = multischeduledwith
                                    End If

                                Case "ACTIVITY ScheduledWithPhone"
                                    ' The phone columns always use the activity's
                                    ' ScheduledWithPhone values, whatever the number of contacts.
                                    cRow(cColumn.DataMember) = CurrentActivity.ScheduledWithPhone
                                Case "ACTIVITY ScheduledWithPhoneExt"
                                    cRow(cColumn.DataMember) = CurrentActivity.ScheduledWithPhoneExt
                                Case "ACTIVITY StartTimeWeek"
                                    ' Weeks are counted from the year's first day, with Monday as
                                    ' the first day of each week. If the year begins on a Sunday,
                                    ' that day alone is week 1 and the following Monday starts
                                    ' week 2.
                                    Dim myCalendar As Calendar = New GregorianCalendar
                                    cRow(cColumn.DataMember) = myCalendar.GetWeekOfYear(CurrentActivity.OccurTime, CalendarWeekRule.FirstDay, DayOfWeek.Monday)
                                Case "ACTIVITY StartTimeMonth"
                                    Dim myCalendar As Calendar = New GregorianCalendar
                                    ' Stores the month number, 1 to 12, taken from OccurTime.
                                    cRow(cColumn.DataMember) = CurrentActivity.OccurTime.Month
                                Case "ACTIVITY StartTime"
                                    If CurrentActivity.IsTimeless Then

                                    Else
                                        cRow(cColumn.DataMember) = CurrentActivity.StartTime

                                    End If
                                Case "ACTIVITY Time"
                                    If CurrentActivity.IsTimeless Then
                                    Else

                                        cRow(cColumn.DataMember) = CurrentActivity.StartTime
                                    End If

                                Case "ACTIVITY TimeAndDurationString"
                                    ' Timeless activities show the fixed text "Timeless".
                                    ' Otherwise the short start and end times are each passed
                                    ' through DateString.GetFormattedTime with HourFormat, joined
                                    ' by " - ", and followed by Duration in square brackets.
                                    If CurrentActivity.IsTimeless Then
                                        cRow(cColumn.DataMember) = "Timeless"
                                    Else
                                        cRow(cColumn.DataMember) = DateString.GetFormattedTime(CurrentActivity.StartTime.ToShortTimeString, HourFormat) + " - " + _
                                            DateString.GetFormattedTime(CurrentActivity.EndTime.ToShortTimeString, HourFormat) + " [" + _
                                            CurrentActivity.Duration + "]"
                                    End If
                                Case "ACTIVITY TimeString"

                                    ' Same as the case above but without the bracketed duration.
                                    If CurrentActivity.IsTimeless Then

                                        cRow(cColumn.DataMember) = "Timeless"
                                    Else
                                        cRow(cColumn.DataMember) = DateString.GetFormattedTime(CurrentActivity.StartTime.ToShortTimeString, HourFormat) + " - " + _
                                                DateString.GetFormattedTime(CurrentActivity.EndTime.ToShortTimeString, HourFormat)

                                    End If
                                ' "ACTIVITY TypeName" and "ACTIVITY Type" both store TypeName.
                                Case "ACTIVITY TypeName"
                                    cRow(cColumn.DataMember) = CurrentActivity.TypeName

                                Case "ACTIVITY Type"
                                    cRow(cColumn.DataMember) = CurrentActivity.TypeName

                                Case Else
                                    ' For an ACTIVITY column not listed above, the descriptor is
                                    ' looked up by the localized DataMember and, failing that, by
                                    ' the column caption. The result is stored in Tag even when it
                                    ' is Nothing, so a failed lookup runs again on the next row.
                                    If TypeOf cColumn.Tag Is ActivityFieldDescriptor Then
                                        oActivityFieldDescriptor = CType(cColumn.Tag, ActivityFieldDescriptor)
                                    Else
                                        oActivityFieldDescriptor = GetActivityFieldDescriptorLocalized(HostFramework, cColumn.DataMember)
                                        If oActivityFieldDescriptor Is Nothing Then
                                            oActivityFieldDescriptor = GetActivityFieldDescriptorByANY(HostFramework, cColumn.Caption)

                                        End If
                                        cColumn.Tag = oActivityFieldDescriptor
                                    End If

                                    If Not oActivityFieldDescriptor Is Nothing Then
                                        If oActivityList Is Nothing Then

                                            Select Case PrimaryEntityTableName
                                                Case ACTData.ACTTableName.TBL_OPPORTUNITY
                                                    oActivityList = HostFramework.Activities.GetActivitiesForOpportunities(Nothing, Nothing, oOpportunityList(0), Now.Date.AddYears(-1), Now.Date.AddYears(1), FirstInstanceRestriction.NotSpecified, False)
                                                Case ACTData.ACTTableName.TBL_CONTACT
                                                    oActivityList = HostFramework.Activities.GetActivitiesForContact(Nothing, Nothing, oContactList(0), Now.Date.AddYears(-1), Now.Date.AddYears(1), FirstInstanceRestriction.NotSpecified, False)
                                                Case ACTData.ACTTableName.TBL_COMPANY
                                                    oActivityList = HostFramework.Activities.GetActivitiesForCompany(Nothing, Nothing, oCompanyList(0), Now.Date.AddYears(-1), Now.Date.AddYears(1), FirstInstanceRestriction.NotSpecified, False)
                                                Case ACTData.ACTTableName.TBL_GROUP
                                                    oActivityList = HostFramework.Activities.GetActivitiesForGroups(oGroupList(0), FirstInstanceRestriction.NotSpecified)
                                                Case ACTData.ACTTableName.TBL_NOTE
                                                    oActivityList = contactnotes(0).GetOpportunities(Nothing)
                                                Case ACTData.ACTTableName.TBL_HISTORY
                                                    oActivityList = Histories(0).GetOpportunities(Nothing)
                                                Case ACTData.ACTTableName.TBL_ACTIVITY
                                                    ' In this arm the value is read straight from
                                                    ' CurrentActivity and written here, and
                                                    ' oActivityList stays Nothing, so the list block
                                                    ' below is skipped. Memo text is converted to plain
                                                    ' text, image fields are skipped, and a Nothing
                                                    ' value leaves the cell untouched.
                                                    If oActivityFieldDescriptor.ACTFieldType = Database.FieldDataType.Memo Then
                                                        If Not oActivityFieldDescriptor.GetValue(CurrentActivity) Is Nothing Then
                                                            cRow(cColumn.DataMember) = RTF.ConvertMEMOtoASC(CStr(oActivityFieldDescriptor.GetValue(CurrentActivity)), RTFTextBox)
                                                        End If
                                                    ElseIf oActivityFieldDescriptor.ACTFieldType <> Database.FieldDataType.Image Then
                                                        If Not oActivityFieldDescriptor.GetValue(CurrentActivity) Is Nothing Then
                                                            cRow(cColumn.DataMember) = oActivityFieldDescriptor.GetValue(CurrentActivity)
                                                        End If
                                                    End If
                                                Case Else
                                                    oOpportunityList = oBaseEntity.GetOpportunities()
                                            End Select
                                        End If
                                        ' The list block runs only when an arm has filled
                                        ' oActivityList. It writes the memo of the first entry,
                                        ' the typed value of a single entry, or the joined text
                                        ' for any other count.
                                        If Not (oActivityList Is Nothing) Then
                                            Select Case oActivityFieldDescriptor.ACTFieldType
                                                Case Database.FieldDataType.Image

                                                Case Database.FieldDataType.Memo
                                                    If Not oActivityFieldDescriptor.GetValue(oActivityList(0)) Is Nothing Then
                                                        Dim field As String = CStr(oActivityFieldDescriptor.GetValue(oActivityList(0)))
                                                        field = RTF.ConvertMEMOtoASC(field, RTFTextBox)
                                                        cRow(cColumn.DataMember) = field
                                                    End If
                                                Case Else
                                                    Try
                                                        If oActivityList.Count = 1 Then
                                                            cRow(cColumn.DataMember) = oActivityFieldDescriptor.GetValue(oActivityList(0))
                                                        Else
                                                            For Each ThisActivity As Activity In oActivityList
                                                                If Not oActivityFieldDescriptor.GetValue(CurrentActivity) = Nothing Then
                                                                    fieldValue = IIf(fieldValue = String.Empty, "", fieldValue & ", ") + oActivityFieldDescriptor.GetValue(ThisActivity).ToString()
                                                                    If cRow(cColumn.DataMember) Is DBNull.Value Then
                                                                        cRow(cColumn.DataMember) = oActivityFieldDescriptor.GetValue(ThisActivity)

                                                                    End If


                                                                Else
                                                                    fieldValue = IIf(fieldValue = String.Empty, "", fieldValue & ", ") + String.Empty
                                                                End If
                                                            Next
                                                            cRow(cColumn.DataMember) = fieldValue

                                                        End If

                                                    Catch ex As Exception

                                                    End Try

                                            End Select

                                        End If




                                    End If
                            End Select
                        Catch ex As Exception
                            LogError.Write(ex, "FormatRow:Visible:ACTIVITY")
                        End Try

                    ElseIf cColumn.DataMember.ToUpper.StartsWith(ProjectName.ToUpper & " ") Then

                        Try
                            ' For project columns, the descriptor is found in ProjectEntityManager
                            ' by the full DataMember and cached in Tag. Values are read from
                            ' ProjectSubEntity.
                            If TypeOf cColumn.Tag Is CustomEntityFieldDescriptor Then
                                oCustomEntityFieldDescriptor = CType(cColumn.Tag, CustomEntityFieldDescriptor)
                            Else
                                oCustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(cColumn.DataMember, ProjectEntityManager)
                                cColumn.Tag = oCustomEntityFieldDescriptor

                            End If

                            If Not oCustomEntityFieldDescriptor Is Nothing Then

                                ' Image fields are left untouched, memo fields become plain text,
                                ' and other values are copied as they are. A Nothing value leaves
                                ' the cell untouched.
                                Select Case oCustomEntityFieldDescriptor.ACTFieldType

                                    Case Database.FieldDataType.Image

                                    Case Database.FieldDataType.Memo
                                        If Not oCustomEntityFieldDescriptor.GetValue(ProjectSubEntity) Is Nothing Then
                                            Dim field As String = CStr(oCustomEntityFieldDescriptor.GetValue(ProjectSubEntity))
                                            field = RTF.ConvertMEMOtoASC(field, RTFTextBox)
                                            cRow(cColumn.DataMember) = field
                                        End If

                                    Case Else
                                        If Not oCustomEntityFieldDescriptor.GetValue(ProjectSubEntity) Is Nothing Then
                                            cRow(cColumn.DataMember) = oCustomEntityFieldDescriptor.GetValue(ProjectSubEntity)
                                        End If

                                End Select

                            Else
                                ' When no descriptor matches, only the ID column is filled. With
                                ' ProjectName "Project", a DataMember of "PROJECT PROJECTID" in
                                ' any letter case receives ProjectSubEntity.ID as text.
                                If cColumn.DataMember.ToUpper = ProjectName.ToUpper & " " & ProjectName.ToUpper & "ID" Then
                                    cRow(cColumn.DataMember) = ProjectSubEntity.ID.ToString()
                                End If
                            End If

                        Catch ex As Exception
                            LogError.Write(ex, "FormatRow:Visible:ENTITY:UnBound")
                        End Try


                    ElseIf cColumn.DataMember.ToUpper.StartsWith("TOOLKITEXTENDED_ACTV") Then

                        Try
                            If TypeOf cColumn.Tag Is CustomEntityFieldDescriptor Then
                                oCustomEntityFieldDescriptor = CType(cColumn.Tag, CustomEntityFieldDescriptor)
                            Else
                                ' The descriptor comes from EntityManagerActivityEntended, as
                                ' the values below are read from ActivityEntendedSubEntity.
                                oCustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(cColumn.DataMember, EntityManagerActivityEntended)
                                cColumn.Tag = oCustomEntityFieldDescriptor

                            End If

                            ' Field handling here matches the project branch, but the values are
                            ' read from ActivityEntendedSubEntity.
                            If Not oCustomEntityFieldDescriptor Is Nothing Then

                                Select Case oCustomEntityFieldDescriptor.ACTFieldType

                                    Case Database.FieldDataType.Image

                                    Case Database.FieldDataType.Memo
                                        If Not oCustomEntityFieldDescriptor.GetValue(ActivityEntendedSubEntity) Is Nothing Then
                                            Dim field As String = CStr(oCustomEntityFieldDescriptor.GetValue(ActivityEntendedSubEntity))

                                            field = RTF.ConvertMEMOtoASC(field, RTFTextBox)
                                            cRow(cColumn.DataMember) = field
                                        End If

                                    Case Else

                                        If Not oCustomEntityFieldDescriptor.GetValue(ActivityEntendedSubEntity) Is Nothing Then
                                            cRow(cColumn.DataMember) = oCustomEntityFieldDescriptor.GetValue(ActivityEntendedSubEntity)
                                        End If

                                End Select

                            Else
                                ' The ID column is named after the managed entity, so a name of
                                ' "Ext" matches "EXT EXTID" in any case. If
                                ' EntityManagerActivityEntended is Nothing this line throws, and
                                ' the handler below logs the error.
                                If cColumn.DataMember.ToUpper = EntityManagerActivityEntended.ManagedEntity.Name.ToUpper() & " " & EntityManagerActivityEntended.ManagedEntity.Name.ToUpper() & "ID" Then
                                    cRow(cColumn.DataMember) = ActivityEntendedSubEntity.ID.ToString()

                                End If
                            End If

                        Catch ex As Exception
                            LogError.Write(ex, "FormatRow:Visible:ENTITY:UnBound")

                        End Try

                        ' After the column's own value, every field of the extended entity is
                        ' copied into the row column named "<entity name> <display name>", so one
                        ' TOOLKITEXTENDED_ACTV column can fill several cells. The sweep runs again
                        ' for each such visible column.
                        Try
                            If Not (ActivityEntendedSubEntity Is Nothing) And Not (EntityManagerActivityEntended Is Nothing) Then
                                For Each ThisCustomEntityFieldDescriptor As CustomEntityFieldDescriptor In EntityManagerActivityEntended.GetCustomEntityFieldDescriptors
                                    ' Fields whose value is Nothing are skipped, so their cells
                                    ' stay as they were.
                                    If Not ThisCustomEntityFieldDescriptor.GetValue(ActivityEntendedSubEntity) Is Nothing Then

                                        Try
                                            ' DataColumnCollection's name indexer returns Nothing
                                            ' for a name it does not hold, so fields without a
                                            ' matching table column are skipped without an
                                            ' exception.
                                            If Not cRow.Table.Columns(EntityManagerActivityEntended.ManagedEntity.Name + " " + ThisCustomEntityFieldDescriptor.DisplayName) Is Nothing Then

                                                If ThisCustomEntityFieldDescriptor.ACTFieldType = Database.FieldDataType.Memo Then

                                                    Dim field As String = CStr(ThisCustomEntityFieldDescriptor.GetValue(ActivityEntendedSubEntity))

                                                    field = RTF.ConvertMEMOtoASC(field, RTFTextBox)
                                                    cRow(EntityManagerActivityEntended.ManagedEntity.Name + " " + ThisCustomEntityFieldDescriptor.DisplayName) = field

                                                Else
                                                    cRow(EntityManagerActivityEntended.ManagedEntity.Name + " " + ThisCustomEntityFieldDescriptor.DisplayName) = ThisCustomEntityFieldDescriptor.GetValue(ActivityEntendedSubEntity)

                                                End If
                                            End If

                                        Catch ex As Exception

                                        End Try
                                    End If
                                Next
                            End If
                        Catch
                        End Try

                    Else
                        ' Columns with no known prefix and a non-empty DataMember are looked up on
                        ' the project's parent entity, which is named by the ParentEntityID and
                        ' ParentEntityName fields of oBaseEntity. This branch has no handler of
                        ' its own, so any exception here goes to the outer handler and stops the
                        ' rest of the row.
                        If cColumn.DataMember <> String.Empty Then
                            ' Try column NOT is scalar field mapping and is a custom entity field reference
                            If Not oBaseEntity Is Nothing Then
                                Dim ParentEntityId As String = String.Empty
                                Dim ParentEntityName As String = String.Empty
                                ' The alias descriptor is looked up twice, once for the test and
                                ' once for the value. If the lookup yields Nothing, calling
                                ' GetValue on it throws.
                                If Not CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", ProjectEntityManager).GetValue(oBaseEntity) Is Nothing Then
                                    ParentEntityId = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", ProjectEntityManager).GetValue(oBaseEntity).ToString()
                                End If

                                If Not CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", ProjectEntityManager).GetValue(oBaseEntity) Is Nothing Then
                                    ParentEntityName = CType(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", ProjectEntityManager).GetValue(oBaseEntity), String)
                                End If

                                ' Both parent values must be non-empty; if either one is empty,
                                ' the column is left untouched.
                                If ParentEntityId = String.Empty Or ParentEntityName = String.Empty Then
                                Else

                                    If oEntityManagerExtendedProject Is Nothing Then
                                        ' The entity manager is resolved by ParentEntityName only
                                        ' once and kept for the rest of the row.
                                        oEntityManagerExtendedProject = CustomSubEntity.GetEntityManager(HostFramework, ParentEntityName)
                                    End If

                                    If Not oEntityManagerExtendedProject Is Nothing Then
                                        If oExtenedProjectSubEntity Is Nothing Then
                                            ' ParentEntityId must be GUID text, because New Guid
                                            ' throws FormatException otherwise and the outer
                                            ' handler then ends the row. The sub-entity found here
                                            ' is cached like the manager.
                                            oExtenedProjectSubEntity = CustomSubEntity.GetCustomSubEntityByGuid(New Guid(ParentEntityId), oEntityManagerExtendedProject)
                                        End If

                                        If Not oExtenedProjectSubEntity Is Nothing Then
                                            ' Unlike the other branches, this descriptor is not
                                            ' cached in the column's Tag, so it is looked up for
                                            ' each such column on every row.
                                            Dim oExtendedFieldDescriptor As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(cColumn.DataMember, oEntityManagerExtendedProject)

                                            If Not oExtendedFieldDescriptor Is Nothing Then

                                                Select Case oExtendedFieldDescriptor.ACTFieldType
                                                    Case Database.FieldDataType.Image
                                                        If Not oExtendedFieldDescriptor.GetValue(oExtenedProjectSubEntity) Is Nothing Then

                                                            ' The image is copied into a new Bitmap scaled to
                                                            ' the column's BoundImageSize. The column is then
                                                            ' set to show image-and-text buttons when they are
                                                            ' specified.
                                                            cRow(cColumn.DataMember) = New Bitmap(CType(oExtendedFieldDescriptor.GetValue(oExtenedProjectSubEntity), Image), cColumn.BoundImageSize)
                                                            cColumn.ButtonStyle = ButtonStyle.ImageAndText
                                                            cColumn.ButtonDisplayMode = CellButtonDisplayMode.ShowWhenSpecified

                                                        End If

                                                    Case Database.FieldDataType.Memo
                                                        If Not oExtendedFieldDescriptor.GetValue(oExtenedProjectSubEntity) Is Nothing Then
                                                            Dim field As String = CStr(oExtendedFieldDescriptor.GetValue(oExtenedProjectSubEntity))
                                                            field = RTF.ConvertMEMOtoASC(field, RTFTextBox)


                                                            cRow(cColumn.DataMember) = field
                                                        End If
                                                    Case Else
                                                        ' As in the memo path, a Nothing value leaves the
                                                        ' cell untouched.
                                                        If Not oExtendedFieldDescriptor.GetValue(oExtenedProjectSubEntity) Is Nothing Then
                                                            cRow(cColumn.DataMember) = oExtendedFieldDescriptor.GetValue(oExtenedProjectSubEntity)
                                                        End If

                                                End Select

                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If

                    End If

                End If

            Next
            ' EndEdit commits the edits made since BeginEdit. When an exception reaches the
            ' outer handler, the edit is ended there, keeping the cells filled before it.
            cRow.EndEdit()

        Catch ex As Exception
            ' EndEdit runs inside its own Try, so a failure there still lets the original error be
            ' logged under "PopulateGridExRow".
            Try
                If Not cRow Is Nothing Then cRow.EndEdit()
            Catch
            End Try
            LogError.Write(ex, "PopulateGridExRow")

        End Try


    End Sub

End Class
