' Shared helpers that connect Act framework contact data with the plug-in's Janus GridEX grids,
' DataTables, picker dialogs and formula text. Field names are resolved through
' GetContactFieldDescriptorByANY, which both value formatters, GetTableValue and
' GetTableValueforMathFormula, call before reading a value. The AddColumn methods build grid
' columns whose Tags GetDataTableFromGridEX reads to choose DataTable column types.
' GetContactAsDataTable then fills one row per contact from the same Tags and skips string-tagged
' columns. The relationship helpers collect the IDs of companies, groups or opportunities linked
' to a set of contacts, and return either that set or its complement.
Imports Act.Framework
Imports Act.Framework.Contacts
Imports System.ComponentModel
Imports Act.Framework.Database

Imports Act.Shared.Collections
Imports Janus.Windows.GridEX
Imports System.IO
Imports Act.Framework.CustomEntities
Imports Janus.Windows.UI.Dock
Imports System.Drawing.Imaging
Imports Act.Framework.Lookups
Imports Act.Framework.Groups

''' <summary>
''' Holds only Shared members and keeps no state of its own. Framework access comes from the
''' ActFramework argument, or from CommonPlugin.ACTFM in the picker's Activated handler.
''' </summary>
Public Class Contacts
#Region "Get"
    ''' <summary>
    ''' Collects the IDs of companies linked to each contact in three ways, in this order: the
    ''' contact's own CompanyID when it is set, its static company memberships, and its dynamic
    ''' company memberships. Duplicates are not removed. With lReverseLookup False the collected IDs
    ''' are loaded as a CompanyList. With True the method instead returns every company in the
    ''' database whose ID was not collected.
    ''' </summary>
    Public Shared Function GetCompanies(ByVal HostFramework As ActFramework, ByVal contactList As ContactList, ByVal lReverseLookup As Boolean) As Act.Framework.Companies.CompanyList
        Try
            Dim lContactUserID(0) As Guid
            Dim iCountContact As Integer = 0
            Dim drContacts As DataRow
            Dim oContact As Act.Framework.Contacts.Contact
            Dim oReturnCompany As Act.Framework.Companies.Company
            For Each oContact In contactList
                ' Comparisons bind left to right, so this reads as (CompanyID = Nothing) <> True.
                ' The contact's own company is therefore added only when its CompanyID is set.
                If oContact.CompanyID = Nothing <> True Then
                    ' The first ID fills the slot the array was declared with, and each later ID
                    ' widens the array by one. For example, after three IDs the upper bound is 2.
                    ReDim Preserve lContactUserID(iCountContact)
                    lContactUserID(iCountContact) = oContact.CompanyID
                    iCountContact = iCountContact + 1
                End If
                ' The static membership list is requested once for the Nothing test and again for
                ' the loop. Each contact therefore costs two framework calls here, and two more
                ' for dynamic membership below.
                If HostFramework.Companies.GetCompaniesByStaticContact(oContact, Nothing) IsNot Nothing Then
                    For Each oReturnCompany In HostFramework.Companies.GetCompaniesByStaticContact(oContact, Nothing)
                        ReDim Preserve lContactUserID(iCountContact)
                        lContactUserID(iCountContact) = oReturnCompany.ID
                        iCountContact = iCountContact + 1
                    Next
                End If
                If HostFramework.Companies.GetContactDynamicCompanyMembership(oContact, Nothing) IsNot Nothing Then
                    For Each oReturnCompany In HostFramework.Companies.GetContactDynamicCompanyMembership(oContact, Nothing)
                        ReDim Preserve lContactUserID(iCountContact)
                        lContactUserID(iCountContact) = oReturnCompany.ID
                        iCountContact = iCountContact + 1
                    Next
                End If
            Next

            ' Example: if the contacts link to companies A and B, and the database holds A, B and
            ' C, the forward path returns A and B and the reverse path returns only C.
            If lReverseLookup = False Then
                Return Companies.GetCompanyListByIDs(HostFramework, Nothing, lContactUserID)
            Else
                ' The collected IDs are copied into an ArrayList so Contains can test membership.
                ' Boxed Guids compare by value, so equal IDs match even as different objects. Each
                ' test scans the whole list, so the cost grows with the number of collected IDs
                ' times the number of companies.
                Dim slReverseList As ArrayList = New ArrayList
                slReverseList.AddRange(lContactUserID)
                Dim lReverseLookupCompanyID(0) As Guid
                Dim iCountChecklist As Integer = 0
                Dim oGroupUser As Act.Framework.Companies.Company
                ' Every company in the database is walked here, fetched with Nothing as its sort
                ' argument.
                For Each oGroupUser In HostFramework.Companies.GetCompanies(Nothing)
                    If slReverseList.Contains(oGroupUser.ID) = False Then
                        ReDim Preserve lReverseLookupCompanyID(iCountChecklist)
                        lReverseLookupCompanyID(iCountChecklist) = oGroupUser.ID
                        iCountChecklist = iCountChecklist + 1
                    End If
                Next
                Return Companies.GetCompanyListByIDs(HostFramework, Nothing, lReverseLookupCompanyID)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Works like GetCompanies, but for groups. The static and dynamic group memberships of every
    ''' contact are gathered into one ID array. That array is returned as a GroupList or, when
    ''' lReverseLookup is True, replaced by the list of all groups not in it. A group reached both
    ''' statically and dynamically is recorded twice.
    ''' </summary>
    Public Shared Function GetGroups(ByVal HostFramework As ActFramework, ByVal contactList As ContactList, ByVal lReverseLookup As Boolean) As Act.Framework.Groups.GroupList
        Try
            Dim lContactUserID(0) As Guid
            Dim iCountContact As Integer = 0
            Dim drContacts As DataRow
            Dim oContact As Act.Framework.Contacts.Contact
            Dim oGroup As Act.Framework.Groups.Group
            For Each oContact In contactList
                ' Each membership list is fetched twice, once for the Nothing test and once for
                ' the loop.
                If HostFramework.Groups.GetGroupsByStaticContact(oContact, Nothing) IsNot Nothing Then
                    For Each oGroup In HostFramework.Groups.GetGroupsByStaticContact(oContact, Nothing)
                        ReDim Preserve lContactUserID(iCountContact)
                        lContactUserID(iCountContact) = oGroup.ID
                        iCountContact = iCountContact + 1
                    Next
                End If
                If HostFramework.Groups.GetContactDynamicGroupMembership(oContact, Nothing) IsNot Nothing Then
                    For Each oGroup In HostFramework.Groups.GetContactDynamicGroupMembership(oContact, Nothing)
                        ReDim Preserve lContactUserID(iCountContact)
                        lContactUserID(iCountContact) = oGroup.ID
                        iCountContact = iCountContact + 1
                    Next
                End If
            Next

            ' Example: suppose three contacts belong together to groups G1 and G2, and G3 also
            ' exists. The forward result holds G1 and G2, and the reverse result holds G3 alone.
            If lReverseLookup = False Then
                Return Groups.GetGroupListByIDs(HostFramework, Nothing, lContactUserID)
            Else
                ' Membership test against the collected IDs. The reverse array starts with one
                ' slot and widens by one for each group kept, in the same way as the forward
                ' collection.
                Dim slReverseList As ArrayList = New ArrayList
                slReverseList.AddRange(lContactUserID)
                Dim lReverseLookupGroupID(0) As Guid
                Dim iCountChecklist As Integer = 0
                Dim oGroupUser As Group
                For Each oGroupUser In HostFramework.Groups.GetGroups(Nothing)
                    If slReverseList.Contains(oGroupUser.ID) = False Then
                        ReDim Preserve lReverseLookupGroupID(iCountChecklist)
                        lReverseLookupGroupID(iCountChecklist) = oGroupUser.ID
                        iCountChecklist = iCountChecklist + 1
                    End If
                Next
                Return Groups.GetGroupListByIDs(HostFramework, Nothing, lReverseLookupGroupID)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Gathers the opportunities attached to each contact through Contact.GetOpportunities and
    ''' returns them. With lReverseLookup True it returns every opportunity in the database that is
    ''' not attached to any of the contacts. An opportunity shared by two contacts appears twice in
    ''' the ID array.
    ''' </summary>
    Public Shared Function GetOpportunities(ByVal HostFramework As ActFramework, ByVal contactList As ContactList, ByVal lReverseLookup As Boolean) As Act.Framework.Opportunities.OpportunityList
        Try
            Dim lContactUserID(0) As Guid
            Dim iCountContact As Integer = 0
            Dim drContacts As DataRow
            Dim oContact As Act.Framework.Contacts.Contact
            Dim oOpportunity As Act.Framework.Opportunities.Opportunity
            For Each oContact In contactList
                ' Both arguments of the contact's opportunity query are Nothing. The query runs
                ' once for the test and again for the loop.
                If oContact.GetOpportunities(Nothing, Nothing) IsNot Nothing Then
                    For Each oOpportunity In oContact.GetOpportunities(Nothing, Nothing)
                        ReDim Preserve lContactUserID(iCountContact)
                        lContactUserID(iCountContact) = oOpportunity.ID
                        iCountContact = iCountContact + 1
                    Next
                End If
            Next

            If lReverseLookup = False Then
                Return Opportunities.GetOpportunityListByIDs(HostFramework, Nothing, lContactUserID)
            Else
                Dim slReverseList As ArrayList = New ArrayList
                slReverseList.AddRange(lContactUserID)
                Dim lReverseLookupGroupID(0) As Guid
                Dim iCountChecklist As Integer = 0
                Dim oGroupUser As Act.Framework.Opportunities.Opportunity
                ' All opportunities are walked to build the complement. Despite their names,
                ' oGroupUser and lReverseLookupGroupID hold opportunities and opportunity IDs
                ' here.
                For Each oGroupUser In HostFramework.Opportunities.GetOpportunities(Nothing)
                    If slReverseList.Contains(oGroupUser.ID) = False Then
                        ReDim Preserve lReverseLookupGroupID(iCountChecklist)
                        lReverseLookupGroupID(iCountChecklist) = oGroupUser.ID
                        iCountChecklist = iCountChecklist + 1
                    End If
                Next
                Return Opportunities.GetOpportunityListByIDs(HostFramework, Nothing, lReverseLookupGroupID)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Maps a contact field descriptor to the general FieldDescriptor for the contact record type
    ''' by comparing ColumnName case-insensitively, so BUSINESS_PHONE matches business_phone. The
    ''' first match wins, and Nothing is returned when no contact field shares the column name.
    ''' </summary>
    Public Shared Function GetFieldDescriptorFromContactFieldDescriptor(ByVal HostFramework As ActFramework, ByVal ContactFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor) As Act.Framework.Database.FieldDescriptor
        Try
            For Each oFieldDescriptor As Act.Framework.Database.FieldDescriptor In HostFramework.Fields.GetFields(Act.Framework.RecordType.Contact)
                If oFieldDescriptor.ColumnName.ToString.ToUpper = ContactFieldDescriptor.ColumnName.ToString.ToUpper Then
                    Return oFieldDescriptor
                End If
            Next
            Return Nothing
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Opens the shared edit form for one contact, either non-modally or as a dialog. The caller
    ''' keeps the form in frmContactEditGallanex across calls: a missing or disposed form is
    ''' rebuilt, and a live one is reused as it is. Returns True only when the dialog closes with OK
    ''' and the binding source's current item is updated. Ignore disposes the cached form and clears
    ''' the caller's reference, and every other path returns False.
    ''' </summary>
    Public Shared Function ContactItemEdit(ByVal HostApplication As Object, _
                               ByVal HostFramework As Act.Framework.ActFramework, _
                             ByVal EntityViewMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode, _
                             ByVal EntityTabMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode, _
                             ByVal Contact As Act.Framework.Contacts.Contact, _
                             ByVal parententitymanager As Object, _
                             ByVal parententityitem As CustomSubEntityGallanex, _
                             ByVal entityname As String, _
                             ByVal entitymanager As Object, _
                             ByVal entitybindingsource As BindingSource, _
                             ByVal gridex As Janus.Windows.GridEX.GridEX, _
                             ByVal prefsEntityView As Preferences_View, _
                             ByVal prefsToolkit As Preferences_Impact, _
                             ByVal ShowDialog As Boolean, _
                             ByVal CurrentLayoutFileNameandPath As String, _
                             ByRef frmContactEditGallanex As frmSubEntityItemEditGallanex _
                                                             ) As Boolean
        Dim frmEditGallanex As frmSubEntityItemEditGallanex
        Try
            frmEditGallanex = Nothing

            ' A new form is built only when none is cached or the cached one was disposed. A live
            ' form keeps its existing binding source and position.
            If frmContactEditGallanex Is Nothing OrElse frmContactEditGallanex.IsDisposed = True Then


                'Set the contents of the selected item the reason for the movement of the list (Reverse Engineering) 
                For i As Integer = 0 To CInt(entitybindingsource.DataSource.Count() - 1)
                    ' DataSource is reached late bound, so each item must expose an ID convertible
                    ' to Guid. The first item whose ID equals the contact's moves the binding
                    ' source there, and that is the record the new form shows. If no item matches,
                    ' the position stays where it was.
                    If Contact.ID = CType(entitybindingsource.DataSource(i).ID, Guid) Then
                        Try
                            entitybindingsource.Position = i
                        Catch ex As Exception
                            Throw
                        End Try
                        Exit For
                    End If
                Next
                ' The form is built for the contact table, with the three Nothing arguments left
                ' empty. It receives the same binding source whose position was just set.
                frmEditGallanex = New frmSubEntityItemEditGallanex(HostApplication, _
                                                        HostFramework, _
                                                        ACTData.ACTTableName.TBL_CONTACT, _
                                                        EntityViewMode, _
                                                        EntityTabMode, _
                                                        entitymanager, _
                                                        entitybindingsource, _
                                                        Nothing, _
                                                        Nothing, _
                                                        Nothing, _
                                                        gridex, _
                                                        prefsEntityView, _
                                                        prefsToolkit, _
                                                        CurrentLayoutFileNameandPath)
                ' Writing the new form back through the ByRef parameter lets the caller reuse it
                ' on the next call.
                frmContactEditGallanex = frmEditGallanex
            Else

                frmEditGallanex = frmContactEditGallanex

            End If
            If Not frmContactEditGallanex Is Nothing Then
                ' On either branch both references point at the same form, so it is made resizable
                ' whether it was just built or reused.
                frmContactEditGallanex.FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable
            End If
            If Not frmEditGallanex Is Nothing Then
                frmEditGallanex.FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable
            End If
            ' Non-modal path: ShowEntity returns at once and the method falls through to the final
            ' Return False, whatever the user later does in the form.
            If Not ShowDialog = True Then
                frmEditGallanex.ShowEntity()

            Else
                ' Modal path: the dialog receives the contact and the whole data source, and its
                ' result decides what this method returns.
                Dim iReturnStatus As Windows.Forms.DialogResult = frmEditGallanex.ShowEntityDialog(Contact, entitybindingsource.DataSource)
                ' OK writes the binding source's current item back through Update. Current must be
                ' a CustomSubEntityGallanex, or the assignment fails.
                If iReturnStatus = Windows.Forms.DialogResult.OK Then
                    Dim eEntityItem As CustomSubEntityGallanex = entitybindingsource.Current
                    If Not eEntityItem Is Nothing Then
                        eEntityItem.Update()
                        Return True
                    Else
                        Return False
                    End If
                ElseIf iReturnStatus = Windows.Forms.DialogResult.Ignore Then
                    ' Ignore discards the cached form: it is closed, disposed and cleared so the
                    ' next call builds a fresh one. The method then reaches the final Return
                    ' False.
                    If Not frmContactEditGallanex Is Nothing Then

                        frmContactEditGallanex.Close()
                        frmContactEditGallanex.Dispose()

                        frmContactEditGallanex = Nothing
                    End If
                Else
                    ' Cancel and any other result leave the cached form alive for reuse.
                    Return False
                End If
            End If
        Catch ex As Exception

            Throw ex
        End Try
        Return False
    End Function


    ''' <summary>
    ''' Turns a ContactList into a DataTable shaped by the grid. GetDataTableFromGridEX builds the
    ''' columns, then each contact adds one row keyed by its ID in CONTACT CONTACTID. Only visible
    ''' grid columns whose Tag is not a string receive values, read through the Tag's GetValue.
    ''' Hidden columns and string-tagged ones stay DBNull. A Nothing list returns the empty schema.
    ''' </summary>
    Public Shared Function GetContactAsDataTable(ByVal HostFramework As ActFramework, _
                                                ByVal ContactList As ContactList, _
                                             ByVal GridEX As Janus.Windows.GridEX.GridEX) As System.Data.DataTable
        Try
            Dim dtDataTable As DataTable
            Dim oGridExColumn As Janus.Windows.GridEX.GridEXColumn


            dtDataTable = Contacts.GetDataTableFromGridEX("EntityItems", GridEX)

            If ContactList Is Nothing = False Then
                Dim sLastEntityID As String = String.Empty
                Dim drDataRow As DataRow
                For Each oContact As Act.Framework.Contacts.Contact In ContactList
                    drDataRow = dtDataTable.NewRow
                    drDataRow.Item("CONTACT CONTACTID") = oContact.ID
                    For Each oGridExColumn In GridEX.RootTable.Columns
                        ' String Tags, such as FLD_CUSTOM and WEB_SERVICE set by
                        ' AddColumnForCustomFields and AddColumnForIHSFields, are skipped here,
                        ' since a string has no GetValue to call.
                        If oGridExColumn.Visible = True AndAlso Not TypeOf oGridExColumn.Tag Is String Then
                            ' Every visible column without a string Tag must carry a Tag with a
                            ' GetValue(Contact) member, called late bound. A visible column whose
                            ' Tag is Nothing fails here for the whole table.
                            Dim oValue As Object = oGridExColumn.Tag.GetValue(oContact)
                            ' A Nothing value leaves the cell DBNull. The target column exists
                            ' because GetDataTableFromGridEX adds one for each grid column that
                            ' has a Tag.
                            If oValue Is Nothing = False Then
                                drDataRow.Item(oGridExColumn.DataMember) = oValue
                            End If
                        End If
                    Next
                    dtDataTable.Rows.Add(drDataRow)
                Next
            End If
            ' AcceptChanges marks every added row Unchanged, so consumers of the table see no
            ' pending insertions.
            dtDataTable.AcceptChanges()
            Return dtDataTable
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Builds an empty DataTable with a Guid CONTACT CONTACTID column, plus one column per tagged
    ''' grid column, named by that column's DataMember. The .NET type comes from the Tag's
    ''' ACTFieldType when the Tag exposes such a property, and is String otherwise. Example: a Tag
    ''' reporting Currency gives System.Decimal, and a plain string Tag gives System.String.
    ''' </summary>
    Public Shared Function GetDataTableFromGridEX(ByVal TableName As String, _
                                                 ByVal GridEX As Janus.Windows.GridEX.GridEX) As System.Data.DataTable
        Try
            Dim dtDataTable As New DataTable(TableName)
            ' The Guid key column comes first, so GetContactAsDataTable can store each contact's
            ' ID in every row.
            dtDataTable.Columns.Add("CONTACT CONTACTID", Type.GetType("System.Guid"))
            For Each oGridExColumn As Janus.Windows.GridEX.GridEXColumn In GridEX.RootTable.Columns
                If Not oGridExColumn.Tag Is Nothing Then
                    Dim sDatatype As String = String.Empty
                    ' TypeDescriptor checks for an ACTFieldType property before the late-bound
                    ' read. Tags of other types, strings included, skip the Select and default to
                    ' String.
                    If Not ComponentModel.TypeDescriptor.GetProperties(oGridExColumn.Tag)("ACTFieldType") Is Nothing Then
                        Select Case oGridExColumn.Tag.ACTFieldType
                            ' Dates and times map to DateTime, and money, percent and decimal to
                            ' Decimal. Number maps to Int32, YesNo to Boolean, Picture to Object,
                            ' and every text-like type to String.
                            Case Act.Framework.Database.FieldDataType.AnnualEvent
                                sDatatype = "System.DateTime"
                            Case Act.Framework.Database.FieldDataType.Percent
                                sDatatype = "System.Decimal"
                            Case Act.Framework.Database.FieldDataType.Character
                                sDatatype = "System.String"
                            Case Act.Framework.Database.FieldDataType.Currency
                                sDatatype = "System.Decimal"
                            Case Act.Framework.Database.FieldDataType.Date
                                sDatatype = "System.DateTime"
                            Case Act.Framework.Database.FieldDataType.DateTime
                                sDatatype = "System.DateTime"
                            Case Act.Framework.Database.FieldDataType.Decimal
                                sDatatype = "System.Decimal"
                            Case Act.Framework.Database.FieldDataType.URL
                                sDatatype = "System.String"
                            Case Act.Framework.Database.FieldDataType.InitialCaps
                                sDatatype = "System.String"
                            Case Act.Framework.Database.FieldDataType.Lowercase
                                sDatatype = "System.String"
                            Case Act.Framework.Database.FieldDataType.Memo
                                sDatatype = "System.String"
                            Case Act.Framework.Database.FieldDataType.Number
                                sDatatype = "System.Int32"
                            Case Act.Framework.Database.FieldDataType.Email
                                sDatatype = "System.String"
                            Case Act.Framework.Database.FieldDataType.Picture
                                sDatatype = "System.Object"
                            Case Act.Framework.Database.FieldDataType.Time
                                sDatatype = "System.DateTime"
                            Case Act.Framework.Database.FieldDataType.Uppercase
                                sDatatype = "System.String"
                            Case Act.Framework.Database.FieldDataType.Phone
                                sDatatype = "System.String"
                            Case Act.Framework.Database.FieldDataType.YesNo
                                sDatatype = "System.Boolean"

                        End Select
                    Else
                        sDatatype = "System.String"
                    End If
                    ' DataColumnCollection lookups ignore case when no exact match exists, so a
                    ' later grid column whose DataMember repeats an earlier one, even in another
                    ' case, is not added. The first column's type stands, and without this check
                    ' Add would throw on the duplicate name.
                    If dtDataTable.Columns(oGridExColumn.DataMember) Is Nothing Then
                        dtDataTable.Columns.Add(oGridExColumn.DataMember, Type.GetType(sDatatype))
                    End If
                End If
            Next
            Return dtDataTable
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Builds an empty DataTable from the framework's contact field descriptors rather than from a
    ''' grid. It starts with a Guid CONTACT CONTACTID column, then adds one column per field named
    ''' CONTACT plus a space plus the field's display name. The column name is used instead when the
    ''' display name is empty.
    ''' </summary>
    Public Shared Function GetDataTableFromFieldDescriptors(ByVal HostFramework As ActFramework, _
                                        ByVal TableName As String, ByVal GridEX As Janus.Windows.GridEX.GridEX) As System.Data.DataTable
        Try
            Dim dtDataTable As New DataTable(TableName)
            dtDataTable.Columns.Add("CONTACT CONTACTID", Type.GetType("System.Guid"))
            For Each oActfiel As Act.Framework.ComponentModel.DBFieldDescriptor In HostFramework.Contacts.GetFieldDescriptors()
                Dim sColumnName As String = String.Empty
                ' A String compared with Nothing is also True for an empty string, so an empty
                ' display name also falls back to the column name. Example: ColumnName
                ' BUSINESS_PHONE with no display name gives CONTACT BUSINESS_PHONE.
                If oActfiel.DisplayName = Nothing Then
                    sColumnName = "CONTACT " & oActfiel.ColumnName
                Else
                    sColumnName = "CONTACT " & oActfiel.DisplayName
                End If
                If dtDataTable.Columns(sColumnName) Is Nothing Then

                    ' Type.GetType resolves a bare full name only for types it can find without an
                    ' assembly name, such as System.String or System.DateTime. Other property
                    ' types fall back to Object.
                    If Not Type.GetType(oActfiel.PropertyType.FullName) Is Nothing Then
                        dtDataTable.Columns.Add(sColumnName, Type.GetType(oActfiel.PropertyType.FullName))

                    Else
                        dtDataTable.Columns.Add(sColumnName, Type.GetType("System.Object"))
                    End If
                Else
                    ' A repeated column name takes this path instead. Its type is recomputed from
                    ' ACTFieldType with the same mapping as GetDataTableFromGridEX, and the
                    ' existing column is replaced when the type names differ. Example: an earlier
                    ' Object column followed by a Currency field of the same name becomes a
                    ' Decimal column, moved to the end of the table.
                    Dim sDatatype As String = String.Empty
                    Select Case oActfiel.ACTFieldType
                        Case Act.Framework.Database.FieldDataType.AnnualEvent
                            sDatatype = "System.DateTime"
                        Case Act.Framework.Database.FieldDataType.Percent
                            sDatatype = "System.Decimal"
                        Case Act.Framework.Database.FieldDataType.Character
                            sDatatype = "System.String"
                        Case Act.Framework.Database.FieldDataType.Currency
                            sDatatype = "System.Decimal"
                        Case Act.Framework.Database.FieldDataType.Date
                            sDatatype = "System.DateTime"
                        Case Act.Framework.Database.FieldDataType.DateTime
                            sDatatype = "System.DateTime"
                        Case Act.Framework.Database.FieldDataType.Decimal
                            sDatatype = "System.Decimal"
                        Case Act.Framework.Database.FieldDataType.URL
                            sDatatype = "System.String"
                        Case Act.Framework.Database.FieldDataType.InitialCaps
                            sDatatype = "System.String"
                        Case Act.Framework.Database.FieldDataType.Lowercase
                            sDatatype = "System.String"
                        Case Act.Framework.Database.FieldDataType.Memo
                            sDatatype = "System.String"
                        Case Act.Framework.Database.FieldDataType.Number
                            sDatatype = "System.Int32"
                        Case Act.Framework.Database.FieldDataType.Email
                            sDatatype = "System.String"
                        Case Act.Framework.Database.FieldDataType.Picture
                            sDatatype = "System.Object"
                        Case Act.Framework.Database.FieldDataType.Time
                            sDatatype = "System.DateTime"
                        Case Act.Framework.Database.FieldDataType.Uppercase
                            sDatatype = "System.String"
                        Case Act.Framework.Database.FieldDataType.Phone
                            sDatatype = "System.String"
                        Case Act.Framework.Database.FieldDataType.YesNo
                            sDatatype = "System.Boolean"

                    End Select
                    ' The lookup and Remove use the upper-cased name. DataColumnCollection finds
                    ' columns regardless of case, so this reaches the column added under its first
                    ' casing.
                    If Not sDatatype = dtDataTable.Columns(sColumnName.ToString.ToUpper).DataType.FullName Then
                        dtDataTable.Columns.Remove(sColumnName.ToString.ToUpper)
                        dtDataTable.Columns.Add(sColumnName, Type.GetType(sDatatype))
                    End If

                End If
            Next
            Return dtDataTable
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Reads only the column layout of the CONTACT table behind an OLE DB connection string. It
    ''' returns an empty DataTable named CONTACT with matching columns. Each schema row supplies the
    ''' column's name and .NET type, plus its Unique, AllowDBNull and AutoIncrement flags. If the
    ''' source has no CONTACT table, the command fails and the exception is rethrown.
    ''' </summary>
    Public Shared Function GetDataTableSchemaOnly(ByVal CurrentConnectionString As String) As System.Data.DataTable
        Dim cnImportDataFileConnection As New System.Data.OleDb.OleDbConnection
        Dim drImportFileReader As System.Data.OleDb.OleDbDataReader = Nothing
        Try
            Dim dtReturnDatatable As DataTable

            Dim cmCommand As New OleDb.OleDbCommand
            cnImportDataFileConnection.ConnectionString = CurrentConnectionString
            cnImportDataFileConnection.Open()
            cmCommand.Connection = cnImportDataFileConnection
            cmCommand.CommandText = "SELECT * FROM CONTACT"


            ' CommandBehavior.SchemaOnly returns column metadata without fetching rows.
            ' GetSchemaTable then yields one row per source column.
            drImportFileReader = cmCommand.ExecuteReader(CommandBehavior.SchemaOnly)

            Dim dtImportTable As DataTable = drImportFileReader.GetSchemaTable
            ' Create the Target Table for the Preview
            dtReturnDatatable = New DataTable("CONTACT")
            Dim lSchemaDefinition As New List(Of DataColumn)
            If Not dtImportTable Is Nothing Then
                Dim sColumnName As String
                Dim dcColumn As DataColumn
                For Each drRow As DataRow In dtImportTable.Rows
                    sColumnName = Convert.ToString(drRow("ColumnName"))
                    dcColumn = New DataColumn(sColumnName, CType(drRow("DataType"), System.Type))
                    dcColumn.Unique = CBool(drRow("IsUnique"))
                    dcColumn.AllowDBNull = CBool(drRow("AllowDBNull"))
                    dcColumn.AutoIncrement = CBool(drRow("IsAutoIncrement"))
                    lSchemaDefinition.Add(dcColumn)
                    ' When two source columns share a name, only the first is added to the
                    ' returned table.
                    If dtReturnDatatable.Columns(sColumnName) Is Nothing Then
                        dtReturnDatatable.Columns.Add(dcColumn)
                    End If
                Next
            End If
            drImportFileReader.Close()
            cnImportDataFileConnection.Close()
            Return dtReturnDatatable
        Catch ex As Exception
            Throw ex
        Finally
            ' The Finally block closes the reader and connection on every path, including after
            ' the explicit closes above. Closing an already closed reader or connection has no
            ' effect.
            If drImportFileReader IsNot Nothing Then drImportFileReader.Close()
            cnImportDataFileConnection.Close()
        End Try
    End Function
    ''' <summary>
    ''' Shows the framework's contact picker over all contacts, with SelectedContacts preselected,
    ''' and returns the first contact chosen. Cancel, or OK with nothing chosen, returns Nothing.
    ''' The Using block disposes the dialog on every return path, after the return value has been
    ''' read.
    ''' </summary>
    Public Shared Function GetContactfromPicker(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As ActFramework, ByVal SelectedContacts As ContactList) As Contact
        Try
            ' Both descriptors are requested by table-qualified names. The two SortCriteria below
            ' sort ascending, last name first and then first name, so Adams Zoe comes before Baker
            ' Amy.
            Dim oLastNameSortCriteria As Act.Framework.Contacts.ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.LASTNAME", True)
            Dim oFirstNameSortCriteria As Act.Framework.Contacts.ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.FIRSTNAME", True)
            ' Create sort criteria.
            Dim SortCriteria() As Act.Shared.Collections.SortCriteria = _
                {New Act.Shared.Collections.SortCriteria(oLastNameSortCriteria, ListSortDirection.Ascending), _
                 New Act.Shared.Collections.SortCriteria(oFirstNameSortCriteria, ListSortDirection.Ascending)}
            Using oformPicker As New Act.UI.Contacts.ContactPickerDialog(HostApplication, HostFramework.Contacts.GetContacts(SortCriteria), SelectedContacts)

            ' The Activated handler adds address, phone, email and category columns to the
            ' picker's grid the first time the dialog activates.
            AddHandler oformPicker.Activated, AddressOf oformPicker_Activated
            oformPicker.SelectedContactRequired = True
            oformPicker.Text = "Select Contacts"
            ' SelectedContactRequired is set before showing, yet the count is still checked. An
            ' empty selection therefore returns Nothing instead of indexing an empty list.
            If oformPicker.ShowDialog = Windows.Forms.DialogResult.OK Then
                If oformPicker.SelectedContacts.Count = 0 Then
                    Return Nothing
                Else
                    Return oformPicker.SelectedContacts(0)
                End If
            Else
                Return Nothing
            End If
            End Using
        Catch ex As Exception
            Throw ex
        End Try
        Return Nothing

    End Function

    ''' <summary>
    ''' Same picker setup as GetContactfromPicker, but returns the whole SelectedContacts list.
    ''' Nothing means the dialog was cancelled or no contact was chosen; an empty list is never
    ''' returned.
    ''' </summary>
    Public Shared Function GetContactsfromPicker(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As ActFramework, ByVal SelectedContacts As ContactList) As ContactList
        Try
            Dim oLastNameSortCriteria As Act.Framework.Contacts.ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.LASTNAME", True)
            Dim oFirstNameSortCriteria As Act.Framework.Contacts.ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.FIRSTNAME", True)
            ' Create sort criteria.
            Dim SortCriteria() As Act.Shared.Collections.SortCriteria = _
                {New Act.Shared.Collections.SortCriteria(oLastNameSortCriteria, ListSortDirection.Ascending), _
                 New Act.Shared.Collections.SortCriteria(oFirstNameSortCriteria, ListSortDirection.Ascending)}
            Using oformPicker As New Act.UI.Contacts.ContactPickerDialog(HostApplication, HostFramework.Contacts.GetContacts(SortCriteria), SelectedContacts)

            AddHandler oformPicker.Activated, AddressOf oformPicker_Activated
            oformPicker.SelectedContactRequired = True
            oformPicker.Text = "Select Contacts"
            If oformPicker.ShowDialog = Windows.Forms.DialogResult.OK Then
                If oformPicker.SelectedContacts.Count = 0 Then
                    Return Nothing
                Else
                    Return oformPicker.SelectedContacts
                End If
            Else
                Return Nothing
            End If
            End Using
        Catch ex As Exception
            Throw ex
        End Try
        Return Nothing

    End Function

    Public Shared Sub oformPicker_Activated(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The control is found by name and used late bound. A listFromGrid control must therefore
        ' exist on the dialog, and its DataSource must be a ContactList, or the casts below fail.
        Dim oFromGrid As Object = ACTAPPFunctions.FindControlByName("listFromGrid", sender)
        If Not CommonPlugin.ACTFM Is Nothing Then
            ' Detaching before adding the fields keeps later activations, such as focus returning
            ' to the dialog, from adding the same descriptors again.
            RemoveHandler DirectCast(sender, Form).Activated, AddressOf oformPicker_Activated
            Dim oContactFieldDescriptor As ContactFieldDescriptor
            With CommonPlugin.ACTFM
                oContactFieldDescriptor = .Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_LINE1", True)
                If Not oContactFieldDescriptor Is Nothing Then
                    CType(oFromGrid.DataSource, ContactList).FieldDescriptors.Add(oContactFieldDescriptor)
                End If
                oContactFieldDescriptor = .Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_CITY", True)
                If Not oContactFieldDescriptor Is Nothing Then
                    CType(oFromGrid.DataSource, ContactList).FieldDescriptors.Add(oContactFieldDescriptor)
                End If
                oContactFieldDescriptor = .Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_STATE", True)
                If Not oContactFieldDescriptor Is Nothing Then
                    CType(oFromGrid.DataSource, ContactList).FieldDescriptors.Add(oContactFieldDescriptor)
                End If
                oContactFieldDescriptor = .Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_POSTALCODE", True)
                If Not oContactFieldDescriptor Is Nothing Then
                    CType(oFromGrid.DataSource, ContactList).FieldDescriptors.Add(oContactFieldDescriptor)
                End If
                oContactFieldDescriptor = .Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_COUNTRYNAME", True)
                If Not oContactFieldDescriptor Is Nothing Then
                    CType(oFromGrid.DataSource, ContactList).FieldDescriptors.Add(oContactFieldDescriptor)
                End If
                oContactFieldDescriptor = .Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_PHONE", True)
                If Not oContactFieldDescriptor Is Nothing Then
                    CType(oFromGrid.DataSource, ContactList).FieldDescriptors.Add(oContactFieldDescriptor)
                End If
                oContactFieldDescriptor = .Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_EMAIL", True)
                If Not oContactFieldDescriptor Is Nothing Then
                    CType(oFromGrid.DataSource, ContactList).FieldDescriptors.Add(oContactFieldDescriptor)
                End If
                oContactFieldDescriptor = .Contacts.GetContactFieldDescriptor("TBL_CONTACT.CATEGORY", True)
                If Not oContactFieldDescriptor Is Nothing Then
                    CType(oFromGrid.DataSource, ContactList).FieldDescriptors.Add(oContactFieldDescriptor)
                End If
            End With
        End If
    End Sub

#End Region
#Region "Populate"
    ''' <summary>
    ''' Copies every non-null field of a contact into an existing DataRow. Fields whose column is
    ''' absent from the row's table are skipped, so the table decides which fields are copied. Memo
    ''' values pass through RTF.ConvertRTFtoTXT with RTFBox, and pictures are stored as BMP bytes.
    ''' Errors are logged and never thrown: a failing field is skipped and the loop goes on.
    ''' </summary>
    Public Shared Sub PopulateContactDataRow(ByVal HostFramework As ActFramework, _
                                             ByVal Contact As Act.Framework.Contacts.Contact, _
                                             ByRef cRow As DataRow, ByVal TablePrefix As String, _
                                                           ByVal RTFBox As RichTextBox)
        Try
            ' The exception for a missing contact is caught by the outer handler below and only
            ' logged. The caller therefore gets back an untouched row rather than an exception.
            If Contact Is Nothing Then Throw New Exception("PopulateContactDataRow - Contact can not be empty")
            For Each cField As Act.Framework.Contacts.ContactFieldDescriptor In HostFramework.Contacts.GetFieldDescriptors()
                Try
                    If Not cField.GetValue(Contact) Is Nothing Then
                        ' Column-name rule for every case below: TablePrefix plus Alias, or
                        ' TablePrefix plus DisplayName when Alias is Nothing. Example: a prefix of
                        ' CONTACT with a trailing space and the alias Phone target the column
                        ' CONTACT Phone.
                        Select Case cField.ACTFieldType


                            Case Act.Framework.Database.FieldDataType.Memo
                                If Not cField.Alias Is Nothing Then
                                    If Not cRow.Table.Columns(TablePrefix & cField.Alias) Is Nothing Then
                                        ' The memo value is passed through RTF.ConvertRTFtoTXT
                                        ' with the caller's RichTextBox before it is stored.
                                        cRow.Item(TablePrefix & cField.Alias) = Gallanex.Common.Classes.RTF.ConvertRTFtoTXT(cField.GetValue(Contact), RTFBox)
                                    End If
                                Else
                                    If Not cRow.Table.Columns(TablePrefix & cField.DisplayName) Is Nothing Then
                                        cRow.Item(TablePrefix & cField.DisplayName) = Gallanex.Common.Classes.RTF.ConvertRTFtoTXT(cField.GetValue(Contact), RTFBox)
                                    End If
                                End If
                            Case Act.Framework.Database.FieldDataType.Picture
                                If Not cField.Alias Is Nothing Then
                                    If Not cRow.Table.Columns(TablePrefix & cField.Alias) Is Nothing Then
                                        Using oPhotoStream As New MemoryStream
                                            ' The picture value is saved late bound, so it must
                                            ' expose a Save(stream, format) method, as
                                            ' System.Drawing.Image does. The row receives the
                                            ' BMP-encoded bytes as a byte array.
                                            cField.GetValue(Contact).Save(oPhotoStream, System.Drawing.Imaging.ImageFormat.Bmp)
                                            cRow.Item(TablePrefix & cField.Alias) = oPhotoStream.ToArray
                                        End Using
                                    End If
                                Else
                                    If Not cRow.Table.Columns(TablePrefix & cField.DisplayName) Is Nothing Then
                                        Using oPhotoStream As New MemoryStream
                                            cField.GetValue(Contact).Save(oPhotoStream, System.Drawing.Imaging.ImageFormat.Bmp)
                                            cRow.Item(TablePrefix & cField.DisplayName) = oPhotoStream.ToArray
                                        End Using
                                    End If
                                End If
                            Case Else
                                If Not cField.Alias Is Nothing Then
                                    If Not cRow.Table.Columns(TablePrefix & cField.Alias) Is Nothing Then
                                        cRow.Item(TablePrefix & cField.Alias) = cField.GetValue(Contact)
                                    End If
                                Else
                                    If Not cRow.Table.Columns(TablePrefix & cField.DisplayName) Is Nothing Then
                                        cRow.Item(TablePrefix & cField.DisplayName) = cField.GetValue(Contact)
                                    End If
                                End If

                        End Select
                    End If
                Catch ex As Exception
                    ' Per-field handler: a conversion or assignment error is logged, and the
                    ' remaining fields are still copied.
                    Gallanex.Common.Utilities.LogError.Write(ex, "PopulateContactDataRow:cField")
                End Try
            Next
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "PopulateContactDataRow")
        End Try
    End Sub ' PopulateContactDataRow

#End Region
#Region "SET"
    Public Shared Function GetContactDataRow(ByVal HostFramework As ActFramework, ByVal dsContacts As DataSet) As DataSet
        Try
        Catch ex As Exception
            Throw ex
        End Try
        Return Nothing
    End Function


#End Region
#Region "Lookups"
    ''' <summary>
    ''' Returns a new ContactList holding the same contacts minus those whose ContactType is User,
    ''' fetched again by ID. A Nothing list returns Nothing, and any failure is logged and also
    ''' returns Nothing.
    ''' </summary>
    Public Shared Function GetContactListRemoveUsers(ByVal HostFramework As ActFramework, _
                                                     ByVal cContactList As Act.Framework.Contacts.ContactList) _
                                                     As Act.Framework.Contacts.ContactList
        Try
            If cContactList Is Nothing Then Return Nothing
            ' The array is declared with upper bound Count, one slot more than needed, then
            ' trimmed to the number kept. Example: three contacts including one user fill two
            ' slots, and ReDim Preserve to bound 1 keeps exactly those two IDs.
            Dim lContactID(cContactList.Count) As Guid
            Dim iCountUserItems As Integer = 0
            For Each oContact As Act.Framework.Contacts.Contact In cContactList
                If Not oContact.ContactType = ContactType.User Then
                    lContactID(iCountUserItems) = oContact.ID
                    iCountUserItems = iCountUserItems + 1
                End If
            Next
            ' When every contact is a user the count is 0 and the bound becomes -1. That gives a
            ' zero-length array, so the ID lookup receives no IDs.
            ReDim Preserve lContactID(iCountUserItems - 1)
            Return HostFramework.Contacts.GetContactsByID(Nothing, lContactID)

        Catch ex As Exception
            'We are handling the situation where no contact profiles are linked to the source entity in an external
            'function
            Gallanex.Common.Utilities.LogError.Write(ex, "GetContactListRemoveUsers")
        End Try
        Return Nothing

    End Function


    ''' <summary>
    ''' Thin pass-through to the framework's ID lookup. The other callers in this class pass Nothing
    ''' for SortCriteria.
    ''' </summary>
    Public Shared Function GetContactListByIDs(ByVal HostFramework As ActFramework, _
                                          ByVal SortCriteria() As Act.Shared.Collections.SortCriteria, _
                                          ByVal ContactUserIDs() As Guid _
                                         ) As Act.Framework.Contacts.ContactList
        Try
            Return HostFramework.Contacts.GetContactsByID(SortCriteria, ContactUserIDs)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Builds a ContactList from the rows selected in a grid, reading each record row's bound item
    ''' ID late bound. The bound items must therefore expose an ID convertible to Guid. Group
    ''' headers and other non-record rows are skipped, and an empty selection returns Nothing.
    ''' </summary>
    Public Shared Function GetContactListBySelectedGridItems(ByVal HostFramework As ActFramework, _
                                              ByVal mGrid As Janus.Windows.GridEX.GridEX) As Act.Framework.Contacts.ContactList
        Try
            If mGrid.SelectedItems.Count = 0 Then
                Return Nothing
            Else
                ' Sized with an upper bound equal to the selection count, then trimmed as in
                ' GetContactListRemoveUsers. A selection of only non-record rows ends as a
                ' zero-length array.
                Dim lContactUserID(mGrid.SelectedItems.Count) As Guid
                Dim iCountUserItems As Integer = 0
                For Each oItem As Janus.Windows.GridEX.GridEXSelectedItem In mGrid.SelectedItems
                    If oItem.GetRow.RowType = Janus.Windows.GridEX.RowType.Record Then
                        lContactUserID(iCountUserItems) = CType(oItem.GetRow.DataRow.ID, Guid)
                        iCountUserItems = iCountUserItems + 1
                    End If
                Next
                ReDim Preserve lContactUserID(iCountUserItems - 1)
                Return HostFramework.Contacts.GetContactsByID(Nothing, lContactUserID)

            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Walks the framework's user contacts and returns the one with the given ID. An ID that
    ''' belongs to an ordinary contact, or to no contact, returns Nothing.
    ''' </summary>
    Public Shared Function GetContactUserbyID(ByVal HostFramework As ActFramework, _
    ByVal cContactUserID As Guid _
    ) As Act.Framework.Contacts.Contact
        Try
            For Each oUser As Act.Framework.Contacts.Contact In HostFramework.Contacts.GetContactsUsers(Nothing)
                If oUser.ID = cContactUserID Then
                    Return oUser
                End If
            Next

        Catch ex As Exception
            Throw ex
        End Try
        Return Nothing
    End Function


    ''' <summary>
    ''' Runs a one-criterion contact lookup that compares TableName.ColumnName against LookupValue
    ''' using oOperator1, and returns the first contact found. An empty or Nothing LookupValue
    ''' returns Nothing without querying. Errors are logged and also return Nothing.
    ''' </summary>
    Public Shared Function GetContactbyCriteria(ByVal HostFramework As ActFramework, ByVal TableName As String, _
                                                ByVal ColumnName As String, _
                                                ByVal oOperator1 As Lookups.OperatorEnum, _
                                                  ByVal LookupValue As Object) As Act.Framework.Contacts.Contact
        Try
            ' LookupValue is an Object compared late bound with an empty string. Nothing also
            ' compares equal, so both cases return before any lookup.
            If LookupValue = String.Empty Then Return Nothing
            With HostFramework
                ' Create criteria
                Dim oCriteriaColumn As Lookups.CriteriaColumn = .Lookups.GetCriteriaColumn(TableName, ColumnName, True)

                ' A one-element criteria array, so no logical operator joins it to another
                ' criterion.
                Dim oCriteria() As Act.Framework.Lookups.Criteria = _
                    {New Act.Framework.Lookups.Criteria(Lookups.LogicalOperator.None, 0, 0, oCriteriaColumn, oOperator1, LookupValue)}
                ' Look up contact by name. 
                Dim olookup As Lookups.ContactLookup = .Lookups.LookupContactsReplace(oCriteria, True, True)

                ' Retrieve result of lookup.
                Dim oContacts As ContactList = olookup.GetContacts(Nothing)

                ' Only the first match is returned. GetContacts gets no sort argument, so with
                ' several matches the lookup's own order decides which comes first.
                If oContacts.Count = 0 Then
                    Return Nothing
                End If


                Return oContacts(0)
            End With
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GetContactbyCriteria")
        End Try

        Return Nothing

    End Function

    ''' <summary>
    ''' Fetches one contact by ID through a single-element ID array. No match, or any error (which
    ''' is logged), returns Nothing.
    ''' </summary>
    Public Shared Function GetContactByGuid(ByVal HostFramework As ActFramework, ByVal Guid As Guid) As Act.Framework.Contacts.Contact
        Dim oReturnContacts As Act.Framework.Contacts.ContactList
        Try

            oReturnContacts = HostFramework.Contacts.GetContactsByID(Nothing, New Guid() {Guid})

            If oReturnContacts.Count > 0 Then
                Return oReturnContacts(0)
            Else
                Return Nothing
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GetContactByGuid")
        End Try
        Return Nothing

    End Function
#End Region


    ''' <summary>
    ''' Formats one contact field as display text. FieldName may carry a leading [ACTFIELD] marker
    ''' and is resolved through GetContactFieldDescriptorByANY; the value is then formatted by field
    ''' type, with date masks read from Preferences. An empty result is replaced by
    ''' sEmptyReturnStringValue. Any failure, not only a missing field, surfaces as
    ''' ACTFieldNotFound.
    ''' </summary>
    Public Shared Function GetTableValue( _
                      ByVal HostFramework As ActFramework, _
                            ByVal FieldName As String, _
                            ByVal cContact As Act.Framework.Contacts.Contact, _
                            ByVal sEmptyReturnStringValue As String, _
                            ByVal Preferences As Object) As String

        Dim cContactFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor
        Try
            Dim sReturnValue As String = String.Empty
            Try
                ' Substring(10) removes exactly the ten characters of [ACTFIELD], so the marker
                ' must lead the name. Example: [ACTFIELD]Business Phone becomes Business Phone.
                If FieldName.IndexOf("[ACTFIELD]") <> -1 Then
                    FieldName = FieldName.Substring(10)

                End If
                cContactFieldDescriptor = GetContactFieldDescriptorByANY(FieldName, HostFramework)

            Catch ex As Exception

                Throw New Gallanex.Common.Classes.ExceptionCustom.ACTFieldNotFound("ACT field was not found: ", FieldName, "TBL_Contact")
            End Try
            ' The resolver returns Nothing rather than throwing for an unknown name, so this check
            ' turns that case into the same exception.
            If cContactFieldDescriptor Is Nothing Then Throw New Gallanex.Common.Classes.ExceptionCustom.ACTFieldNotFound("ACT field was not found: ", FieldName, "TBL_Contact")
            Dim oTextValue As String = Nothing
            Dim oDateValue As Date = Nothing
            Dim oIntValue As Integer = Nothing
            Dim bBooleanValue As Boolean = False

            Dim sDateFormat As String
            Dim oDecValue As Decimal = Nothing

            Select Case cContactFieldDescriptor.ACTFieldType
                ' Each date branch treats the default Date, CDate(Nothing), as no value. Otherwise
                ' it formats with the mask stored in Preferences under the field type's name, read
                ' and written late bound. An empty mask is replaced by {0:d}, or {0:t} for Time,
                ' and saved so later calls find it.
                Case Act.Framework.Database.FieldDataType.AnnualEvent
                    oDateValue = cContactFieldDescriptor.GetValue(cContact)
                    If oDateValue = CDate(Nothing) Then
                        sReturnValue = ""
                    Else 'User Preference Event Date Mask
                        sDateFormat = Preferences.GetValue("FieldDataType.AnnualEvent")
                        If sDateFormat = String.Empty Then
                            Preferences.SetValue("FieldDataType.AnnualEvent", "{0:d}")
                            sDateFormat = "{0:d}"
                        End If

                        ' The mask is a composite format string with the date as argument 0, so
                        ' {0:d} produces the current culture's short date form.
                        sReturnValue = String.Format(sDateFormat, oDateValue)
                    End If

                Case Act.Framework.Database.FieldDataType.Date
                    oDateValue = cContactFieldDescriptor.GetValue(cContact)
                    If oDateValue = CDate(Nothing) Then
                        sReturnValue = ""
                    Else 'User Preference Event Date Mask
                        sDateFormat = Preferences.GetValue("FieldDataType.Date")
                        If sDateFormat = String.Empty Then
                            Preferences.SetValue("FieldDataType.Date", "{0:d}")
                            sDateFormat = "{0:d}"
                        End If
                        sReturnValue = String.Format(sDateFormat, oDateValue)
                    End If

                Case Act.Framework.Database.FieldDataType.DateTime
                    oDateValue = cContactFieldDescriptor.GetValue(cContact)
                    If oDateValue = CDate(Nothing) Then
                        sReturnValue = ""
                    Else 'User Preference Event Date Mask
                        sDateFormat = Preferences.GetValue("FieldDataType.DateTime")
                        If sDateFormat = String.Empty Then
                            Preferences.SetValue("FieldDataType.DateTime", "{0:d}")
                            sDateFormat = "{0:d}"
                        End If

                        sReturnValue = String.Format(sDateFormat, oDateValue)
                    End If
                Case Act.Framework.Database.FieldDataType.Time
                    oDateValue = cContactFieldDescriptor.GetValue(cContact)

                    If oDateValue = CDate(Nothing) Then
                        sReturnValue = ""
                    Else 'User Preference Event Date Mask
                        sDateFormat = Preferences.GetValue("FieldDataType.Time")
                        If sDateFormat = String.Empty Then
                            Preferences.SetValue("FieldDataType.Time", "{0:t}")
                            sDateFormat = "{0:t}"
                        End If

                        sReturnValue = String.Format(sDateFormat, oDateValue)
                    End If

                ' For the text types, a Nothing or empty value leaves sReturnValue empty, so the
                ' caller's placeholder is returned.
                Case Act.Framework.Database.FieldDataType.Character, Act.Framework.Database.FieldDataType.InitialCaps, Act.Framework.Database.FieldDataType.Lowercase, Act.Framework.Database.FieldDataType.Uppercase
                    oTextValue = cContactFieldDescriptor.GetValue(cContact)
                    If oTextValue = Nothing Then
                        oTextValue = ""
                    Else
                        sReturnValue = oTextValue
                    End If
                Case Act.Framework.Database.FieldDataType.Email
                    oTextValue = cContactFieldDescriptor.GetValue(cContact)
                    If oTextValue = Nothing Then
                        sReturnValue = ""
                    Else
                        sReturnValue = oTextValue
                    End If
                Case Act.Framework.Database.FieldDataType.Memo
                    oTextValue = cContactFieldDescriptor.GetValue(cContact)
                    If oTextValue = Nothing Then
                        sReturnValue = ""
                    Else
                        ' Memo values pass through RTF.ConvertRTFtoTXT with Nothing as the
                        ' RichTextBox argument.
                        sReturnValue = RTF.ConvertRTFtoTXT(oTextValue, Nothing)
                    End If

                Case Act.Framework.Database.FieldDataType.Percent
                    oDecValue = cContactFieldDescriptor.GetValue(cContact)
                    ' A Decimal compared with Nothing compares with zero. A stored 0 therefore
                    ' yields an empty string, and the caller's placeholder is returned.
                    If oDecValue = Nothing = True Then
                        sReturnValue = ""
                    Else
                        sReturnValue = oDecValue.ToString
                    End If

                ' Currency uses the c format, so the symbol, separators and decimal places follow
                ' the current culture. As with Percent, a stored 0 comes back as the placeholder.
                Case Act.Framework.Database.FieldDataType.Currency
                    oDecValue = cContactFieldDescriptor.GetValue(cContact)
                    If oDecValue = Nothing = True Then
                        sReturnValue = ""
                    Else
                        sReturnValue = oDecValue.ToString("c")
                    End If

                Case Act.Framework.Database.FieldDataType.Decimal
                    oDecValue = cContactFieldDescriptor.GetValue(cContact)
                    If oDecValue = Nothing = True Then
                        sReturnValue = ""
                    Else
                        sReturnValue = oDecValue.ToString
                    End If

                ' An Integer compared with Nothing is compared with 0, so a stored 0 also yields
                ' the placeholder. Other numbers use the d format, so 42 gives 42 and -7 gives -7.
                Case Act.Framework.Database.FieldDataType.Number
                    oIntValue = cContactFieldDescriptor.GetValue(cContact)
                    If oIntValue = Nothing = True Then
                        sReturnValue = ""
                    Else
                        sReturnValue = oIntValue.ToString("d")
                    End If
                ' Picture fields produce no text, so they always return sEmptyReturnStringValue.
                Case Act.Framework.Database.FieldDataType.Picture
                    ''No API Support for this type
                Case Act.Framework.Database.FieldDataType.Phone
                    oTextValue = cContactFieldDescriptor.GetValue(cContact)
                    If oTextValue = Nothing Then
                        sReturnValue = ""
                    Else
                        sReturnValue = oTextValue
                    End If
                Case Act.Framework.Database.FieldDataType.URL
                    oTextValue = cContactFieldDescriptor.GetValue(cContact)
                    If oTextValue = Nothing Then
                        sReturnValue = ""
                    Else
                        sReturnValue = oTextValue
                    End If
                ' YesNo gives the text False or True. False is written explicitly, so the
                ' placeholder never applies to this type.
                Case Act.Framework.Database.FieldDataType.YesNo
                    bBooleanValue = cContactFieldDescriptor.GetValue(cContact)
                    If bBooleanValue = False Then
                        sReturnValue = "False"
                    Else
                        sReturnValue = bBooleanValue.ToString
                    End If
            End Select

            ' Applied after every branch, so field types that match no Case also return the
            ' placeholder.
            If sReturnValue = String.Empty Then
                sReturnValue = sEmptyReturnStringValue
            End If

            Return sReturnValue
        Catch ex As Exception

            ' Any exception after resolution is reported as ACTFieldNotFound with the field name.
            ' Examples are a value that does not convert to the branch's variable type, or a
            ' failing late-bound Preferences call.
            Throw New Gallanex.Common.Classes.ExceptionCustom.ACTFieldNotFound("ACT field was not found: ", FieldName, "TBL_Contact")
        End Try
    End Function
    ''' <summary>
    ''' Renders one contact field as literal text for a formula: dates as #...# literals, text types
    ''' in double quotes, numbers bare, and fixed texts for missing values. A leading CONTACT. is
    ''' removed before the field is resolved through GetContactFieldDescriptorByANY. Resolution and
    ''' conversion failures surface as ACTFieldNotFound. There is no placeholder step, so Picture
    ''' and unmatched types return an empty string.
    ''' </summary>
    Public Shared Function GetTableValueforMathFormula( _
                      ByVal HostFramework As ActFramework, _
                            ByVal FieldName As String, _
                            ByVal cContact As Act.Framework.Contacts.Contact, _
                            ByVal sEmptyReturnStringValue As String) As String

        Dim cContactFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor
        Try
            Dim sReturnValue As String = String.Empty
            Try
                ' Eight characters are cut, the length of CONTACT. including its dot, so
                ' CONTACT.Phone becomes Phone. The check is case-sensitive, so contact.Phone keeps
                ' its prefix here.
                If FieldName.StartsWith("CONTACT.") Then
                    FieldName = FieldName.Substring(8)
                End If

                cContactFieldDescriptor = GetContactFieldDescriptorByANY(FieldName, HostFramework)
            Catch ex As Exception

                Throw New Gallanex.Common.Classes.ExceptionCustom.ACTFieldNotFound("ACT field was not found: ", FieldName, "TBL_Contact")
            End Try
            If cContactFieldDescriptor Is Nothing Then Throw New Gallanex.Common.Classes.ExceptionCustom.ACTFieldNotFound("ACT field was not found: ", FieldName, "TBL_Contact")
            Dim oTextValue As String = Nothing
            Dim oDateValue As Date = Nothing
            Dim oIntValue As Integer = Nothing
            Dim bBooleanValue As Boolean = False
            'Format FieldValues according to intellgence / user profiles
            Select Case cContactFieldDescriptor.ACTFieldType
                ' A date with no value becomes the midnight literal #12:00:00 AM#. Otherwise the
                ' Date is concatenated as text, so the part inside the # signs follows the current
                ' culture's date-to-string conversion.
                Case Act.Framework.Database.FieldDataType.AnnualEvent
                    oDateValue = cContactFieldDescriptor.GetValue(cContact)
                    If oDateValue = CDate(Nothing) Then
                        sReturnValue = "#12:00:00 AM#"
                    Else
                        sReturnValue = "#" & oDateValue & "#"
                    End If

                Case Act.Framework.Database.FieldDataType.Date
                    oDateValue = cContactFieldDescriptor.GetValue(cContact)
                    If oDateValue = CDate(Nothing) Then
                        sReturnValue = "#12:00:00 AM#"
                    Else
                        sReturnValue = "#" & oDateValue & "#"
                    End If
                Case Act.Framework.Database.FieldDataType.DateTime
                    oDateValue = cContactFieldDescriptor.GetValue(cContact)
                    If oDateValue = CDate(Nothing) Then
                        sReturnValue = "#12:00:00 AM#"
                    Else
                        sReturnValue = "#" & oDateValue & "#"
                    End If
                Case Act.Framework.Database.FieldDataType.Time
                    oDateValue = cContactFieldDescriptor.GetValue(cContact)

                    If oDateValue = CDate(Nothing) Then
                        sReturnValue = "#12:00:00 AM#"
                    Else
                        sReturnValue = "#" & oDateValue & "#"
                    End If
                ' Text becomes a double-quoted literal, so Smith is returned wrapped in double
                ' quotes. A missing value becomes the word String.Empty rather than empty quotes.
                Case Act.Framework.Database.FieldDataType.Character, Act.Framework.Database.FieldDataType.InitialCaps, Act.Framework.Database.FieldDataType.Lowercase, Act.Framework.Database.FieldDataType.Uppercase
                    oTextValue = cContactFieldDescriptor.GetValue(cContact)
                    If oTextValue = Nothing Then
                        sReturnValue = "String.Empty"
                    Else
                        sReturnValue = """" & oTextValue & """"
                    End If
                Case Act.Framework.Database.FieldDataType.Email
                    oTextValue = cContactFieldDescriptor.GetValue(cContact)
                    If oTextValue = Nothing Then
                        sReturnValue = "String.Empty"
                    Else
                        sReturnValue = """" & oTextValue & """"
                    End If
                Case Act.Framework.Database.FieldDataType.Memo
                    oTextValue = cContactFieldDescriptor.GetValue(cContact)
                    If oTextValue = Nothing Then
                        sReturnValue = "String.Empty"
                    Else
                        sReturnValue = """" & RTF.ConvertRTFtoTXT(oTextValue, Nothing) & """"
                    End If

                Case Act.Framework.Database.FieldDataType.Percent
                    oIntValue = cContactFieldDescriptor.GetValue(cContact)
                    If oIntValue = Nothing = True Then
                        sReturnValue = "String.Empty"
                    Else
                        sReturnValue = """" & oIntValue.ToString & """"
                    End If

                ' Currency, Decimal and Number render a zero or missing value as the text 0, so
                ' the formula receives a number for them.
                Case Act.Framework.Database.FieldDataType.Currency
                    oIntValue = cContactFieldDescriptor.GetValue(cContact)
                    If oIntValue = Nothing = True Then
                        sReturnValue = "0"
                    Else
                        sReturnValue = oIntValue
                    End If

                Case Act.Framework.Database.FieldDataType.Decimal
                    oIntValue = cContactFieldDescriptor.GetValue(cContact)
                    If oIntValue = Nothing = True Then
                        sReturnValue = "0"
                    Else
                        sReturnValue = oIntValue
                    End If

                Case Act.Framework.Database.FieldDataType.Number
                    oIntValue = cContactFieldDescriptor.GetValue(cContact)
                    If oIntValue = Nothing = True Then
                        sReturnValue = "0"
                    Else
                        sReturnValue = oIntValue
                    End If
                Case Act.Framework.Database.FieldDataType.Picture
                    ''No API Support for this type
                Case Act.Framework.Database.FieldDataType.Phone
                    oTextValue = cContactFieldDescriptor.GetValue(cContact)
                    If oTextValue = Nothing Then
                        sReturnValue = "String.Empty"
                    Else
                        sReturnValue = """" & oTextValue & """"
                    End If
                Case Act.Framework.Database.FieldDataType.URL
                    oTextValue = cContactFieldDescriptor.GetValue(cContact)
                    If oTextValue = Nothing Then
                        sReturnValue = "String.Empty"
                    Else
                        sReturnValue = """" & oTextValue & """"
                    End If
                Case Act.Framework.Database.FieldDataType.YesNo
                    bBooleanValue = cContactFieldDescriptor.GetValue(cContact)
                    If bBooleanValue = False Then
                        sReturnValue = "String.Empty"
                    Else
                        sReturnValue = bBooleanValue.ToString

                    End If


            End Select

            Return sReturnValue
        Catch ex As Exception

            Throw New Gallanex.Common.Classes.ExceptionCustom.ACTFieldNotFound("ACT field was not found: ", FieldName, "TBL_Contact")
        End Try
    End Function

    ''' <summary>
    ''' Overload with the framework as the first argument. It only reorders the arguments for the
    ''' version below.
    ''' </summary>
    Public Shared Function GetContactMergeFields(ByVal HostFramework As ActFramework, ByVal lShowColumnNames As Boolean, ByVal isMyRecord As Boolean) As System.Collections.ArrayList
        Return GetContactMergeFields(lShowColumnNames, isMyRecord, HostFramework)
    End Function

    ''' <summary>
    ''' Lists the contact fields that have a display name as merge-field objects. Each label is the
    ''' display name, prefixed with MY: when isMyRecord is set and followed by TABLE.COLUMN in
    ''' brackets when lShowColumnNames is set. Example: display name Phone on
    ''' TBL_CONTACT.BUSINESS_PHONE with both flags gives MY:Phone [TBL_CONTACT.BUSINESS_PHONE]. Each
    ''' object also carries the column name, display name, alias and table name.
    ''' </summary>
    Public Shared Function GetContactMergeFields(ByVal lShowColumnNames As Boolean, ByVal isMyRecord As Boolean, ByVal ACTFM As ActFramework) As System.Collections.ArrayList
        Dim lContactMergeFields = New ArrayList()
        For Each oFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor In ACTFM.Contacts.GetFieldDescriptors()
            ' Fields without a display name are left out of every list.
            If Not oFieldDescriptor.DisplayName Is Nothing Then
                If isMyRecord Then
                    If lShowColumnNames Then
                        lContactMergeFields.Add(New Gallanex.Common.Classes.Objects.ObjectMergeField(oFieldDescriptor.ColumnName, "MY:" & oFieldDescriptor.DisplayName & " [" & oFieldDescriptor.TableName & "." & oFieldDescriptor.ColumnName & "]", oFieldDescriptor.ColumnName, oFieldDescriptor.DisplayName, oFieldDescriptor.Alias, oFieldDescriptor.TableName))
                    Else
                        lContactMergeFields.Add(New Gallanex.Common.Classes.Objects.ObjectMergeField(oFieldDescriptor.ColumnName, "MY:" & oFieldDescriptor.DisplayName, oFieldDescriptor.ColumnName, oFieldDescriptor.DisplayName, oFieldDescriptor.Alias, oFieldDescriptor.TableName))
                    End If
                Else
                    If lShowColumnNames Then
                        lContactMergeFields.Add(New Gallanex.Common.Classes.Objects.ObjectMergeField(oFieldDescriptor.ColumnName, oFieldDescriptor.DisplayName & " [" & oFieldDescriptor.TableName & "." & oFieldDescriptor.ColumnName & "]", oFieldDescriptor.ColumnName, oFieldDescriptor.DisplayName, oFieldDescriptor.Alias, oFieldDescriptor.TableName))
                    Else
                        lContactMergeFields.Add(New Gallanex.Common.Classes.Objects.ObjectMergeField(oFieldDescriptor.ColumnName, oFieldDescriptor.DisplayName, oFieldDescriptor.ColumnName, oFieldDescriptor.DisplayName, oFieldDescriptor.Alias, oFieldDescriptor.TableName))
                    End If
                End If
            End If
        Next
        Return lContactMergeFields
    End Function

    ''' <summary>
    ''' Resolves a loosely written contact field name to its descriptor. It strips a leading CONTACT
    ''' word and a TBL_CONTACT. prefix, and maps five fixed names: Record Creator, Last Edited By,
    ''' Record Manager, Create Date and Edit Date. It then scans by alias, display name, column name
    ''' and descriptor Name, and finally retries the column part of a dotted name. Returns Nothing
    ''' when every step misses, and errors inside these steps are swallowed so later steps still
    ''' run.
    ''' </summary>
    Public Shared Function GetContactFieldDescriptorByANY(ByVal sFieldName As String, ByVal HostFramework As ActFramework) As Act.Framework.Contacts.ContactFieldDescriptor
        Try

            Dim sErrorString As String
            Dim cContactFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor = Nothing
            ' Remove CONTACT Tag 
            If sFieldName.ToUpper.StartsWith("CONTACT ") = True Then
                ' The test ignores case, and everything up to and including the first space is
                ' cut. Example: contact Business Phone becomes Business Phone.
                sFieldName = sFieldName.Substring(sFieldName.IndexOf(" ") + 1)
            End If

            ' Case-insensitive test, then twelve characters are cut, the length of TBL_CONTACT.
            ' including its dot. Example: tbl_contact.PHONE becomes PHONE.
            If sFieldName.ToUpper.StartsWith("TBL_CONTACT.") = True Then
                sFieldName = sFieldName.Substring(12)
            End If
            Try
                ' The five fixed names are compared upper-cased, so any casing matches. For
                ' example, record manager selects the MANAGERUSERNAME descriptor, requested with
                ' FieldNameType.Alias.
                Select Case sFieldName.ToUpper

                    Case "Record Creator".ToUpper

                        cContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.CREATEUSERNAME", Act.Framework.MutableEntities.FieldNameType.Alias)
                    Case "Last Edited By".ToUpper
                        cContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.EDITUSERNAME", Act.Framework.MutableEntities.FieldNameType.Alias)
                    Case "Record Manager".ToUpper
                        cContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.MANAGERUSERNAME", Act.Framework.MutableEntities.FieldNameType.Alias)
                    Case "Create Date".ToUpper
                        cContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.CREATEDATE", Act.Framework.MutableEntities.FieldNameType.Alias)
                    Case "Edit Date".ToUpper
                        cContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.EDITDATE", Act.Framework.MutableEntities.FieldNameType.Alias)
                    Case Else


                        If sFieldName.StartsWith("TBL_CONTACT.") Then
                            cContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor(sFieldName, Act.Framework.MutableEntities.FieldNameType.Real)
                        End If

                End Select
                If Not cContactFieldDescriptor Is Nothing Then
                    Return cContactFieldDescriptor
                End If
            Catch ex As Exception
                'When field is not found we must continue till the very end
                sErrorString = ""
            End Try
            'Note: Always do DisplayNames first to avoid field name collisions
            'For instance: CompanyInformation.Company converts to Company.Company
            'This will return ACT fieldname COMPANY which is really not what we want
            'the DisplayName search will return CompanyInformation.Company which is the
            'field we are searching for. By doing the DisplayName first this will yield
            'the correct result for all fields in the referenced module.
            cContactFieldDescriptor = Contacts.GetContactFieldDescriptorByAlias(HostFramework, sFieldName)
            ' Scan order as coded: alias, then display name, then column name, then descriptor
            ' Name. Each scan ignores case and returns its first hit. A name that is one field's
            ' alias and another field's display name therefore resolves to the field with the
            ' alias.
            If Not cContactFieldDescriptor Is Nothing Then Return cContactFieldDescriptor
            cContactFieldDescriptor = Contacts.GetContactFieldDescriptorByDisplayName(HostFramework, sFieldName)
            If Not cContactFieldDescriptor Is Nothing Then Return cContactFieldDescriptor
            cContactFieldDescriptor = Contacts.GetContactFieldDescriptorByColumnName(HostFramework, sFieldName)
            If Not cContactFieldDescriptor Is Nothing Then Return cContactFieldDescriptor
            cContactFieldDescriptor = Contacts.GetContactFieldDescriptorByDataMember(HostFramework, sFieldName)
            If Not cContactFieldDescriptor Is Nothing Then Return cContactFieldDescriptor
            Dim sTableName As String = String.Empty
            Dim sCriteria As String = String.Empty
            Try

                ' Dotted fallback: the text after the first dot is tried as a column name.
                ' Example: Business.PHONE is retried as PHONE.
                If sFieldName.IndexOf(".") <> -1 Then
                    sTableName = sFieldName.Substring(0, sFieldName.IndexOf("."))

                    sCriteria = sFieldName.Substring(sFieldName.IndexOf(".") + 1)


                    If cContactFieldDescriptor Is Nothing Then
                        cContactFieldDescriptor = Contacts.GetContactFieldDescriptorByColumnName(HostFramework, sCriteria)
                    End If


                End If
                If cContactFieldDescriptor Is Nothing Then
                    ' These retries apply only when the remaining name still begins with CONTACT
                    ' and a space in exactly that case. Each removes those eight characters and
                    ' tries column name, descriptor Name and display name in turn.
                    If sFieldName.StartsWith("CONTACT ") Then
                        cContactFieldDescriptor = Contacts.GetContactFieldDescriptorByColumnName(HostFramework, sFieldName.Substring(8))
                    End If

                End If
                If cContactFieldDescriptor Is Nothing Then
                    If sFieldName.StartsWith("CONTACT ") Then
                        cContactFieldDescriptor = Contacts.GetContactFieldDescriptorByDataMember(HostFramework, sFieldName.Substring(8))
                    End If

                End If

                If cContactFieldDescriptor Is Nothing Then
                    If sFieldName.StartsWith("CONTACT ") Then

                        cContactFieldDescriptor = Contacts.GetContactFieldDescriptorByDisplayName(HostFramework, sFieldName.Substring(8))
                    End If

                End If
            Catch ex As Exception


            End Try
            If cContactFieldDescriptor Is Nothing Then
                Return Nothing
            Else
                Return cContactFieldDescriptor
            End If


        Catch ex As Exception
            Throw

        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Linear, case-insensitive scan over the contact descriptors. Descriptors without a display
    ''' name are skipped, and the first match is returned.
    ''' </summary>
    Public Shared Function GetContactFieldDescriptorByDisplayName(ByVal HostFramework As ActFramework, ByVal sDisplayName As String) As Act.Framework.Contacts.ContactFieldDescriptor
        For Each cFD As Act.Framework.Contacts.ContactFieldDescriptor In HostFramework.Contacts.GetContactFieldDescriptors()
            If Not cFD.DisplayName Is Nothing AndAlso sDisplayName.ToUpper = cFD.DisplayName.ToUpper Then
                Return cFD
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' The same scan keyed on ColumnName. The first case-insensitive match wins when several
    ''' descriptors share a column name.
    ''' </summary>
    Public Shared Function GetContactFieldDescriptorByColumnName(ByVal HostFramework As ActFramework, ByVal sColumnName As String) As Act.Framework.Contacts.ContactFieldDescriptor

        For Each cFD As Act.Framework.Contacts.ContactFieldDescriptor In HostFramework.Contacts.GetContactFieldDescriptors()
            If sColumnName.ToUpper = cFD.ColumnName.ToUpper Then
                Return cFD
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Alias scan; descriptors whose Alias is Nothing are skipped.
    ''' </summary>
    Public Shared Function GetContactFieldDescriptorByAlias(ByVal HostFramework As ActFramework, ByVal sAlias As String) As Act.Framework.Contacts.ContactFieldDescriptor
        For Each cFD As Act.Framework.Contacts.ContactFieldDescriptor In HostFramework.Contacts.GetContactFieldDescriptors()
            If Not cFD.Alias Is Nothing Then
                If sAlias.ToUpper = cFD.Alias.ToUpper Then
                    Return cFD
                End If
            End If

        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Matches against the descriptor's Name property rather than its column or display name,
    ''' ignoring case.
    ''' </summary>
    Public Shared Function GetContactFieldDescriptorByDataMember(ByVal HostFramework As ActFramework, ByVal sDatamember As String) As Act.Framework.Contacts.ContactFieldDescriptor
        For Each cFD As Act.Framework.Contacts.ContactFieldDescriptor In HostFramework.Contacts.GetContactFieldDescriptors()
            If sDatamember.ToUpper = cFD.Name.ToUpper Then
                Return cFD
            End If


        Next
        Return Nothing
    End Function
    Public Shared Function GetMyRecord(ByVal HostFramework As ActFramework) As Contact

        Return HostFramework.Contacts.GetMyRecord()

    End Function
    ''' <summary>
    ''' Ensures the grid has six related-entity columns: Groups, Companies, Opportunities,
    ''' Activities, Histories and Notes. Only those not already present are added, so calling it
    ''' again adds nothing. New columns start hidden but appear in the field chooser. Their Tag is
    ''' the string FLD_CUSTOM, so GetContactAsDataTable leaves their values empty.
    ''' </summary>
    Public Shared Sub AddColumnForCustomFields(ByVal mGrid As Janus.Windows.GridEX.GridEX)
        Try
            Dim lGroupPresent As Boolean = False
            Dim lCompanyPresent As Boolean = False
            Dim lOpportunityPresent As Boolean = False
            Dim lActivityPresent As Boolean = False
            Dim lHistoryPresent As Boolean = False
            Dim lNotePresent As Boolean = False

            For Each oColumn As GridEXColumn In mGrid.RootTable.Columns
                ' DataMember comparisons ignore case, so an existing column whose DataMember is
                ' groups counts as present.
                If oColumn.DataMember.ToUpper = "Groups".ToUpper Then
                    lGroupPresent = True
                End If
                If oColumn.DataMember.ToUpper = "Companies".ToUpper Then
                    lCompanyPresent = True
                End If
                If oColumn.DataMember.ToUpper = "Opportunities".ToUpper Then
                    lOpportunityPresent = True
                End If
                If oColumn.DataMember.ToUpper = "Activities".ToUpper Then
                    lActivityPresent = True
                End If
                If oColumn.DataMember.ToUpper = "Histories".ToUpper Then
                    lHistoryPresent = True
                End If
                If oColumn.DataMember.ToUpper = "Notes".ToUpper Then
                    lNotePresent = True
                End If
            Next

            If lGroupPresent = False Then
                Dim oGroups As Janus.Windows.GridEX.GridEXColumn = New Janus.Windows.GridEX.GridEXColumn

                oGroups.Caption = "Groups"
                oGroups.DataMember = "Groups"
                oGroups.Key = "Groups"
                oGroups.Tag = "FLD_CUSTOM"
                oGroups.ShowInFieldChooser = True
                oGroups.Visible = False
                mGrid.RootTable.Columns.Add(oGroups)
            End If

            If lCompanyPresent = False Then
                Dim oGroups As Janus.Windows.GridEX.GridEXColumn = New Janus.Windows.GridEX.GridEXColumn

                oGroups.Caption = "Companies"
                oGroups.DataMember = "Companies"
                oGroups.Key = "Companies"
                oGroups.Tag = "FLD_CUSTOM"
                oGroups.ShowInFieldChooser = True
                oGroups.Visible = False
                mGrid.RootTable.Columns.Add(oGroups)
            End If

            If lOpportunityPresent = False Then
                Dim oGroups As Janus.Windows.GridEX.GridEXColumn = New Janus.Windows.GridEX.GridEXColumn

                oGroups.Caption = "Opportunities"
                oGroups.DataMember = "Opportunities"
                oGroups.Key = "Opportunities"
                oGroups.Tag = "FLD_CUSTOM"
                oGroups.ShowInFieldChooser = True
                ' Opportunities is the only one of the six columns given a MaxLines setting.
                oGroups.MaxLines = 5
                oGroups.Visible = False
                mGrid.RootTable.Columns.Add(oGroups)
            End If

            If lActivityPresent = False Then
                Dim oGroups As Janus.Windows.GridEX.GridEXColumn = New Janus.Windows.GridEX.GridEXColumn

                oGroups.Caption = "Activities"
                oGroups.DataMember = "Activities"
                oGroups.Key = "Activities"
                oGroups.Tag = "FLD_CUSTOM"
                oGroups.ShowInFieldChooser = True
                oGroups.Visible = False
                mGrid.RootTable.Columns.Add(oGroups)
            End If

            If lHistoryPresent = False Then
                Dim oGroups As Janus.Windows.GridEX.GridEXColumn = New Janus.Windows.GridEX.GridEXColumn

                oGroups.Caption = "Histories"
                oGroups.DataMember = "Histories"
                oGroups.Key = "Histories"
                oGroups.Tag = "FLD_CUSTOM"
                oGroups.ShowInFieldChooser = True
                oGroups.Visible = False
                mGrid.RootTable.Columns.Add(oGroups)
            End If

            If lNotePresent = False Then
                Dim oGroups As Janus.Windows.GridEX.GridEXColumn = New Janus.Windows.GridEX.GridEXColumn

                oGroups.Caption = "Notes"
                oGroups.DataMember = "Notes"
                oGroups.Key = "Notes"
                oGroups.Tag = "FLD_CUSTOM"
                oGroups.ShowInFieldChooser = True
                oGroups.Visible = False
                mGrid.RootTable.Columns.Add(oGroups)
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Adds a hidden LocalTime column that is shown in the field chooser and tagged WEB_SERVICE, so
    ''' GetContactAsDataTable leaves its values empty. Unlike AddColumnForCustomFields, it does not
    ''' look for an existing LocalTime column first.
    ''' </summary>
    Public Shared Sub AddColumnForIHSFields(ByVal mGrid As Janus.Windows.GridEX.GridEX)
        Try
            Dim oGroups As Janus.Windows.GridEX.GridEXColumn = New Janus.Windows.GridEX.GridEXColumn

            oGroups.Caption = "LocalTime"
            oGroups.DataMember = "LocalTime"
            oGroups.Key = "LocalTime"
            oGroups.Tag = "WEB_SERVICE"
            oGroups.ShowInFieldChooser = True
            oGroups.Visible = False
            mGrid.RootTable.Columns.Add(oGroups)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Adds nine fixed Character columns for a default contact layout through GridExColumnCreate,
    ''' all under the CONTACT prefix and all sharing the lVisible setting.
    ''' </summary>
    Public Shared Sub AddColumnsForDefaultLayout(ByVal HostFramework As ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal lVisible As Boolean)
        Try
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.Character, "CONTACT", "ID/STATUS", "ID/STATUS", "ID/Status", lVisible)
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.Character, "CONTACT", "COMPANY", "COMPANY", "Company", lVisible)
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.Character, "CONTACT", "CONTACT", "Contact", "Contact", lVisible)
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.Character, "CONTACT", "PHONE", "PHONE", "Phone", lVisible)
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.Character, "CONTACT", "ADDRESS_1", "ADDRESS_1", "Address 1", lVisible)
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.Character, "CONTACT", "ADDRESS_2", "ADDRESS_2", "Address 2", lVisible)
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.Character, "CONTACT", "STATE", "STATE", "State", lVisible)
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.Character, "CONTACT", "CITY", "CITY", "City", lVisible)
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.Character, "CONTACT", "ZIP_CODE", "ZIP_CODE", "ZIP Code", lVisible)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Picker version of the default layout, with only the Company and Contact columns.
    ''' </summary>
    Public Shared Sub AddColumnsForDefaultLayoutPicker(ByVal HostFramework As ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal lVisible As Boolean)
        Try
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.Character, "CONTACT", "COMPANY", "COMPANY", "Company", lVisible)
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.Character, "CONTACT", "CONTACT", "Contact", "Contact", lVisible)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Overload that passes False for lUpdateCaption.
    ''' </summary>
    Public Shared Sub AddColumnsFromFieldDescriptors(ByVal HostFramework As ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal lVisible As Boolean, ByVal lAddVirtual As Boolean)
        AddColumnsFromFieldDescriptors(HostFramework, GridEx, lVisible, lAddVirtual, False)
    End Sub
    ''' <summary>
    ''' Adds grid columns for contacts: first a hidden CONTACTID column, then one column per contact
    ''' field descriptor, all sharing lVisible and lUpdateCaption. With lAddVirtual set, the two
    ''' virtual Contacts columns are rebuilt when they are already present.
    ''' </summary>
    Public Shared Sub AddColumnsFromFieldDescriptors(ByVal HostFramework As ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal lVisible As Boolean, ByVal lAddVirtual As Boolean, ByVal lUpdateCaption As Boolean)
        Try
            ' CONTACTID is always created hidden, whatever lVisible says.
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.Character, "CONTACT", "CONTACTID", "CONTACTID", "CONTACTID", False)

            If lAddVirtual Then
                Try
                    ' WHen using descriptors we use and ID field for relationships - clean this up from GridEx
                    If Not GridEx.RootTable.Columns.Item("CONTACT Contacts - All") Is Nothing Then
                        ' The column is replaced only when it already exists; if it is absent,
                        ' nothing is added. The replacement is bound to CONTACT Contact, shows its
                        ' own name through FormatString, and compares by displayed text.
                        GridEx.RootTable.Columns.Remove("CONTACT Contacts - All")
                        Dim gcolOject As New Janus.Windows.GridEX.GridEXColumn("CONTACT Contacts - All")
                        gcolOject.ShowInFieldChooser = True
                        gcolOject.Visible = True
                        gcolOject.Width = 100
                        gcolOject.Caption = "CONTACT Contacts - All"
                        gcolOject.DataMember = "CONTACT Contact"
                        gcolOject.BoundMode = Janus.Windows.GridEX.ColumnBoundMode.Bound
                        gcolOject.FormatString = "CONTACT Contacts - All"
                        gcolOject.CompareTarget = Janus.Windows.GridEX.ColumnCompareTarget.Text
                        GridEx.RootTable.Columns.Add(gcolOject)
                    End If
                    ' The same replacement for the User Only column, also bound to CONTACT
                    ' Contact.
                    If Not GridEx.RootTable.Columns.Item("CONTACT Contacts - User Only") Is Nothing Then
                        GridEx.RootTable.Columns.Remove("CONTACT Contacts - User Only")
                        Dim gcolOject As New Janus.Windows.GridEX.GridEXColumn("CONTACT Contacts - User Only")
                        gcolOject.ShowInFieldChooser = True
                        gcolOject.Visible = True
                        gcolOject.Width = 100
                        gcolOject.Caption = "CONTACT Contacts - User Only"
                        gcolOject.DataMember = "CONTACT Contact"
                        gcolOject.BoundMode = Janus.Windows.GridEX.ColumnBoundMode.Bound
                        gcolOject.FormatString = "CONTACT Contacts - User Only"
                        gcolOject.CompareTarget = Janus.Windows.GridEX.ColumnCompareTarget.Text
                        GridEx.RootTable.Columns.Add(gcolOject)
                    End If
                Catch ex As Exception
                    Throw ex
                End Try
            End If

            For Each oFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor In HostFramework.Contacts.GetContactFieldDescriptors()
                ' The alias, when set, takes the place of the display name in the second name
                ' argument. Example: display name Phone with alias Work Phone passes Work Phone
                ' there; with no alias, both names are Phone.
                Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, oFieldDescriptor.ACTFieldType, "CONTACT", oFieldDescriptor.DisplayName, IIf(oFieldDescriptor.Alias Is Nothing, oFieldDescriptor.DisplayName, oFieldDescriptor.Alias), oFieldDescriptor.DisplayName, lVisible, lUpdateCaption)
            Next
        Catch ex As Exception
            Throw
        End Try
    End Sub ''END AddColumnsFromFieldDescriptors

End Class
