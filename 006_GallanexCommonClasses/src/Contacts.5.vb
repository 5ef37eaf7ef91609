' Shared helpers for contacts in the host framework. The restore routines take rows saved in a
' DataTable and put them back on one contact: company links come from a COMPANYID column, and
' custom sub-entity records come from tables named CUSTOM_<entity>. Other methods open contacts in
' edit forms and make a ContactList the current lookup. Further methods collect the IDs of
' companies, groups or opportunities tied to a contact list, optionally inverted to everything not
' tied, and load the matches by ID. The restore routines log and swallow exceptions, while the
' lookup and table builders pass them back to the caller.
#Region "Imports"

Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Windows.Forms

Imports Act.Shared
Imports Act.Shared.Interfaces
Imports Act.Shared.Collections
Imports Act.Shared.Files
Imports Act.Shared.Utility
Imports Act.UI
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.Addresses
Imports Act.Framework.Companies
Imports Act.Framework.Contacts
Imports Act.Framework.ContactPhoneNumbers
Imports Act.Framework.Groups
Imports Act.Framework.Database
Imports Act.Framework.Notes
Imports Act.Framework.Documents
Imports Act.Framework.NotificationActions
Imports Act.Framework.Opportunities
Imports Act.Framework.Preferences
Imports Act.Framework.Security
Imports Act.Framework.Tasks
Imports Act.Framework.Paste
Imports Act.Framework.Records
Imports Act.Framework.Relationships
Imports Act.Framework.Users
Imports Act.Framework.Attributes
Imports Act.Framework.Plugins

Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.Preferences
Imports Gallanex.Common.Utilities.CustomEntities

#End Region

Partial Public Class Contacts

#Region " Restore Functions "

    ''' <summary>
    ''' Each row supplies one company GUID to link to cContact; the other parameters are not read
    ''' here.
    ''' </summary>
    Public Shared Sub RestoreCompany(ByVal HostApplication As Object, ByVal HostFramework As Act.Framework.ActFramework, ByVal tbl As DataTable, ByVal cContact As Act.Framework.Contacts.Contact)

        Try


            For Each r As DataRow In tbl.Rows
                ' Get Company
                Dim company As Act.Framework.Companies.Company = Companies.GetCompanyByGuid(HostFramework, r("COMPANYID"))
                ' Rows whose company can no longer be found are skipped, so the remaining rows are
                ' still linked.
                If company Is Nothing Then
                    Continue For
                End If
                ' Attach Company to Contact
                cContact.SetCompanyLink(company)
            Next


        Catch ex As Exception
            ' Any failure stops the rest of the rows and is only logged, so the caller cannot tell
            ' that part of the restore was lost.
            LogError.Write(ex, "Contact.RestoreCompany")
        End Try

    End Sub

    Public Shared Sub RestoreGroup(ByVal HostApplication As Object, ByVal HostFramework As Act.Framework.ActFramework, ByVal tbl As DataTable, ByVal cContact As Act.Framework.Contacts.Contact)
        ' This currently isn't working :)
        Try
            Dim NewNote As Act.Framework.Notes.Note = Nothing

        Catch ex As Exception
            LogError.Write(ex, "Contact.restoreGroup")
        End Try

    End Sub

    ''' <summary>
    ''' Only tables named CUSTOM_&lt;entity&gt; are handled, and each row must carry a
    ''' &lt;entity&gt;ID column holding the record's GUID. Records that still exist are only linked
    ''' to the contact. Deleted ones are recreated, filled from the row's columns and saved.
    ''' </summary>
    Public Shared Sub RestoreCustom(ByVal HostApplication As Object, ByVal HostFramework As Act.Framework.ActFramework, ByVal tbl As DataTable, ByVal cContact As Act.Framework.Contacts.Contact)
        Dim ProjName As String
        Dim customE As Act.Framework.CustomEntities.CustomEntityDescriptor
        Dim cemProj As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Dim Proj As CustomSubEntityGallanex
        Dim NewEntity As Boolean
        Dim fd As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        Dim fieldDescriptor As Act.Framework.ComponentModel.DBFieldDescriptor
        Dim Value As String
        Dim r As DataRow
        Dim cc As DataColumn

        ' Determine if Custom Table or not
        Try

            ' Do we have data ?
            If tbl.Rows.Count = 0 Then Exit Sub
            ' if does not start with CUSTOM_ then exit
            If tbl.TableName.ToUpper.StartsWith("CUSTOM_") = False Then Exit Sub
            ' Grab Entity Name
            ProjName = tbl.TableName.Substring(7)
            ' Get Custom Entity
            customE = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, ProjName)
            ' Locate Custom Entity
            If customE Is Nothing Then
                ' An unknown entity name ends the restore quietly, with nothing logged.
                Exit Sub
            End If
            ' The manager is typed to CustomSubEntityGallanex, so the records created and the
            ' field descriptors read below belong to the entity named by the table suffix.
            cemProj = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(customE)

            ' A missing or malformed GUID in a row throws out of this loop to the outer Catch, so
            ' the later rows are not restored.
            For Each r In tbl.Rows

                ' Both values are reset per row so a record found or created for an earlier row
                ' never carries over.
                NewEntity = False
                Proj = Nothing
                ' Locate Custom Entity by ID

                Proj = CustomSubEntity.GetCustomSubEntityByGuid(New Guid(r(ProjName & "ID").ToString), cemProj)

                If Proj Is Nothing Then
                    ' Project is deleted thus restore
                    NewEntity = True
                    ' The recreated record gets a new identity from the manager, not the GUID held
                    ' in the row.
                    Proj = cemProj.CreateEntity()
                End If

                ' The link is added for both found and recreated records. Field values below are
                ' only written to recreated ones, so existing records keep their current data.
                CustomSubEntity.AddContactToEntity(HostFramework, Proj, cContact)
                ' Walk thru columns and put data back on record
                If NewEntity Then
                    ' Loop thru Columns
                    Value = String.Empty

                    ' Every column is tested against every field descriptor, and a column matches
                    ' when its name equals either the alias or the display name. For example, a
                    ' column named like a field's display name is written to that field, and a
                    ' column matching no field is ignored.
                    For Each cc In tbl.Columns
                        ' Loop thru the other column info
                        For Each fieldDescriptor In cemProj.GetFieldDescriptors
                            ' The loop variable is typed as DBFieldDescriptor, so it is assigned
                            ' to fd to reach the custom-entity members Alias, DisplayName,
                            ' IsReadOnly and SetValue.
                            fd = fieldDescriptor
                            If cc.ColumnName = fd.Alias Or cc.ColumnName = fd.DisplayName Then
                                ' Is it a read only column
                                Try
                                    If fd.IsReadOnly Then

                                    Else
                                        ' Seems this works regardless of field type
                                        fd.SetValue(Proj, r(cc))

                                    End If

                                Catch ex As Exception
                                    ' A value the field rejects is dropped on its own, so one bad
                                    ' column does not stop the other fields or the save.
                                    Value = String.Empty

                                End Try
                            End If
                        Next
                    Next
                    ' Saved once per row, after all columns are set.
                    Proj.Update()

                End If

            Next

        Catch ex As Exception
            LogError.Write(ex, "Contact.RestoreCustom")
        End Try


    End Sub

#End Region


    ''' <summary>
    ''' The new contact comes from the framework and the copy is made by the UI contact manager.
    ''' HostApplication is typed Object, so UIContactManager is reached by late binding and fails at
    ''' run time if the object has no such member.
    ''' </summary>
    Public Shared Function ContactDuplicate(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, ByVal sourceContact As Contact) As Contact

        Dim newContact As Contact

        ' Get a new contact
        newContact = HostFramework.Contacts.CreateContact

        ' Now do copy duplicate
        HostApplication.UIContactManager.DuplicateContact(sourceContact, newContact)

        Return newContact

    End Function

    ''' <summary>
    ''' Passing no list and no current contact opens the edit form for a new contact.
    ''' </summary>
    Public Shared Function ContactNew(ByVal HostApplication As Object, ByVal HostFramework As ActFramework) As ContactList

        Return ContactEdit(HostApplication, HostFramework, Nothing, Nothing)

    End Function

    ''' <summary>
    ''' Shows the contact edit form as a dialog and returns the form's ContactList whether the user
    ''' pressed OK or not. Nothing is returned only when an exception was logged.
    ''' </summary>
    Public Shared Function ContactEdit(ByVal HostApplication As Object _
                                            , ByVal HostFramework As ActFramework _
                                            , ByVal contactList As ContactList _
                                            , ByVal currentContact As Contact _
                                        ) As ContactList

        Dim prefsToolkit As Preferences_Impact = Nothing
        Dim prefsUserPrivatePreferenceFilePath As String
        Dim prefsWorkgroupPath As String
        Dim prefsEntityView As Preferences_View


        ' The private preference folder is the preference path plus the support folder and a
        ' toolkit subfolder, all joined with backslashes.
        prefsUserPrivatePreferenceFilePath = GallanexEnumorators.GetPreferencePath() & "\" & GallanexEnumorators.GallanexSupportFolder & "Gallanex.UI.Toolkit\"
        prefsWorkgroupPath = HostFramework.SupplementalFileManager.Workgroup.Path.ToString
        prefsToolkit = New Preferences_Impact(prefsUserPrivatePreferenceFilePath, prefsWorkgroupPath, HostFramework.CurrentDatabase)
        ' The view preferences are stored under the name Contact_New. They are shared only when
        ' the toolkit preference is exactly the string TRUE, since the comparison is
        ' case-sensitive.
        prefsEntityView = New Preferences_View(prefsUserPrivatePreferenceFilePath, prefsWorkgroupPath, HostFramework.CurrentDatabase _
                                              , "Contact_New", IIf(prefsToolkit.SharedPreferences = "TRUE", True, False), String.Empty)

        Dim Entitygridex As New Janus.Windows.GridEX.GridEX()
        Dim contactEditForm As frmActEntityEditGallanex = Nothing

        Try
            contactEditForm = New frmActEntityEditGallanex(HostApplication, HostFramework, ACTData.ACTTableName.TBL_CONTACT, contactList)

            If contactEditForm IsNot Nothing Then

                contactEditForm.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
                contactEditForm.AutoScroll = True
                contactEditForm.ControlBox = True

            End If

            If contactEditForm IsNot Nothing Then

                contactEditForm.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
                contactEditForm.AutoScroll = True
                contactEditForm.ControlBox = True

            End If

            contactEditForm.MinimizeBox = False
            contactEditForm.ShowInTaskbar = False

            ' ShowEntityDialog receives Nothing as currentContact when called from ContactNew.
            Dim result = contactEditForm.ShowEntityDialog(currentContact)
            If result = Windows.Forms.DialogResult.OK Then
                ' The return value is read before the Finally block disposes the form, so the list
                ' is taken while the form is still alive.
                Return contactEditForm.ContactList

            Else
                Return contactEditForm.ContactList
            End If
        Catch ex As Exception
            ' Any exception is logged under the label GetProjectEntityName and the method returns
            ' Nothing.
            LogError.Write(ex, "GetProjectEntityName")
            GoTo NoResultExit
        Finally
            If contactEditForm IsNot Nothing Then contactEditForm.Dispose()
            Entitygridex.Dispose()
        End Try
        Exit Function

NoResultExit:
        Return Nothing

    End Function

    ''' <summary>
    ''' Sets a ContactList as the current contact list within Act!.
    ''' </summary>
    ''' <param name="contactList">The ContactList to set as current.</param>
    ''' <returns>True if success.</returns>
    Public Shared Function SetCurrentContactList(ByVal HostApplication As Act.UI.ActApplication, ByVal contactList As ContactList) As Boolean
        ' Uses an Other-type query with no source and isAllContacts set to False.
        Return SetCurrentContactList(HostApplication, contactList, New UILookupManager.SimpleContactQuery(Nothing, UILookupManager.SimpleContactQuery.ContactQueryType.Other), False)
    End Function

    Public Shared Function SetCurrentContactList(ByVal HostApplication As Act.UI.ActApplication, ByVal contactList As ContactList, ByVal currentContactQuery As IContactSource) As Boolean
        Return SetCurrentContactList(HostApplication, contactList, currentContactQuery, False)
    End Function

    ''' <summary>
    ''' Tags every contact's ID in the list's TaggedEntities collection, then passes the list to the
    ''' UI lookup as the selected contacts. It returns True on success, and any exception reaches
    ''' the caller.
    ''' </summary>
    Public Shared Function SetCurrentContactList(ByVal HostApplication As Act.UI.ActApplication, ByVal contactList As ContactList, ByVal currentContactQuery As IContactSource, ByVal isAllContacts As Boolean) As Boolean

        Try
            Dim c0 As Contact

            Dim ent As DataList(Of IData).TaggedObjectCollection(Of IData)

            For Each c0 In contactList

                ' TaggedEntities is cast again on each pass and the same collection is read every
                ' time.
                ent = CType(contactList.TaggedEntities, DataList(Of IData).TaggedObjectCollection(Of IData))
                ent.Add(c0.ID)

            Next c0

            ' The lookup is done only after all IDs are tagged.
            HostApplication.UILookupManager.LookupContactsSelected(Nothing, contactList)

        Catch ex As Exception
            Throw ex
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Gets a CompanyList of the contacts companies.
    ''' </summary>
    Public Shared Function GetCompanies(ByVal HostFramework As Act.Framework.ActFramework, ByVal contactList As ContactList, ByVal lReverseLookup As Boolean) As CompanyList

        ' arr starts with one slot and is grown by one with ReDim Preserve for each ID, so a is
        ' always the count filled. When no ID is found, the single slot still holds Guid.Empty.
        Dim arr(0) As Guid
        Dim a As Integer = 0
        Dim c As Company

        Try
            For Each Contact As Contact In contactList

                ' dynamic company membership
                If Not Contact.CompanyID = Nothing Then
                    ReDim Preserve arr(a)
                    arr(a) = Contact.CompanyID
                    a = a + 1
                End If

                ' Each membership query runs twice, once for the null test and once to enumerate.
                ' IDs are not de-duplicated, so a company reached through several contacts or
                ' paths appears several times.
                If Not HostFramework.Companies.GetCompaniesByStaticContact(Contact, Nothing) Is Nothing Then
                    ' Static 
                    For Each c In HostFramework.Companies.GetCompaniesByStaticContact(Contact, Nothing)
                        ReDim Preserve arr(a)
                        arr(a) = c.ID
                        a = a + 1
                    Next
                End If

                If Not HostFramework.Companies.GetContactDynamicCompanyMembership(Contact, Nothing) Is Nothing Then
                    ' Dynamic
                    For Each c In HostFramework.Companies.GetContactDynamicCompanyMembership(Contact, Nothing)
                        ReDim Preserve arr(a)
                        arr(a) = c.ID
                        a = a + 1
                    Next
                End If

            Next

            ' Reverse lookup returns every company whose ID is absent from arr. For example, with
            ' companies A, B and C in the database and contacts tied only to A, the result holds B
            ' and C.
            If lReverseLookup = True Then

                Dim arrList As New ArrayList
                arrList.AddRange(arr)
                Dim arrRL(0) As Guid
                Dim b As Integer = 0

                ' ArrayList.Contains scans the list on each call, so the cost grows with companies
                ' times collected IDs.
                For Each comp As Company In HostFramework.Companies.GetCompanies(Nothing)
                    If Not arrList.Contains(comp.ID) Then
                        ReDim Preserve arrRL(b)
                        arrRL(b) = comp.ID
                        b = b + 1
                    End If
                Next

                Return Companies.GetCompanyListByIDs(HostFramework, Nothing, arrRL)

            Else
                Return Companies.GetCompanyListByIDs(HostFramework, Nothing, arr)
            End If


        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Gets a GroupList of the contacts groups.
    ''' </summary>
    Public Shared Function GetGroups(ByVal HostFramework As Act.Framework.ActFramework, ByVal contactList As ContactList, ByVal lReverseLookup As Boolean) As GroupList

        ' Same growth scheme as GetCompanies: one slot is added per ID and duplicates are kept. An
        ' empty result still holds Guid.Empty in slot 0.
        Dim arr(0) As Guid
        Dim a As Integer = 0
        Dim g As Group

        Dim HostApplication As Object

        Try
            For Each Contact As Contact In contactList
                If Not HostFramework.Groups.GetGroupsByStaticContact(Contact, Nothing) Is Nothing Then
                    ' Static 
                    For Each g In HostFramework.Groups.GetGroupsByStaticContact(Contact, Nothing)
                        ReDim Preserve arr(a)
                        arr(a) = g.ID
                        a = a + 1
                    Next
                End If

                If Not HostFramework.Groups.GetContactDynamicGroupMembership(Contact, Nothing) Is Nothing Then
                    ' Dynamic
                    For Each g In HostFramework.Groups.GetContactDynamicGroupMembership(Contact, Nothing)
                        ReDim Preserve arr(a)
                        arr(a) = g.ID
                        a = a + 1
                    Next
                End If
            Next

            ' Reverse lookup keeps every group in the database whose ID was not collected from the
            ' contacts.
            If lReverseLookup = True Then

                Dim arrList As New ArrayList
                arrList.AddRange(arr)
                Dim arrRL(0) As Guid
                Dim b As Integer = 0

                For Each gl As Group In HostFramework.Groups.GetGroups(Nothing)
                    If Not arrList.Contains(gl.ID) Then
                        ReDim Preserve arrRL(b)
                        arrRL(b) = gl.ID
                        b = b + 1
                    End If
                Next

                Return Groups.GetGroupListByIDs(HostFramework, Nothing, arrRL)

            Else
                Return Groups.GetGroupListByIDs(HostFramework, Nothing, arr)
            End If


        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Gets an Opportunity list of the contacts opportunities.
    ''' </summary>
    ''' <param name="contactList">The ContactList to get opportunities from.</param>
    ''' <param name="lReverseLookup">If we should get or ignore those opportunities linked to these contacts.</param>
    Public Shared Function GetOpportunities(ByVal HostFramework As Act.Framework.ActFramework, ByVal contactList As ContactList, ByVal lReverseLookup As Boolean) As OpportunityList

        ' Each opportunity linked to any contact adds its ID once per contact, so an opportunity
        ' shared by two contacts is listed twice.
        Dim arr(0) As Guid
        Dim a As Integer = 0

        Dim o As Opportunity

        Try

            '/// Regular lookup. ///
            For Each Contact As Contact In contactList
                If Not Contact.GetOpportunities(Nothing, Nothing) Is Nothing Then
                    For Each o In Contact.GetOpportunities(Nothing, Nothing)
                        ReDim Preserve arr(a)
                        arr(a) = o.ID
                        a = a + 1
                    Next
                End If
            Next

            If lReverseLookup = True Then
                '/// Reverse look up. ///
                Dim arrList As New ArrayList
                arrList.AddRange(arr)
                Dim arrRL(0) As Guid
                Dim b As Integer = 0

                ' The reverse set is every opportunity in the database whose ID is not among those
                ' collected.
                For Each Opp As Opportunity In HostFramework.Opportunities.GetOpportunities(Nothing)
                    If Not arrList.Contains(Opp.ID) Then
                        ReDim Preserve arrRL(b)
                        arrRL(b) = Opp.ID
                        b = b + 1
                    End If
                Next

                Return Opportunities.GetOpportunityListByIDs(HostFramework, Nothing, arrRL)

            Else
                Return Opportunities.GetOpportunityListByIDs(HostFramework, Nothing, arr)
            End If

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Matches on column name, ignoring case, and returns the first contact field found, or Nothing
    ''' when no column matches.
    ''' </summary>
    Public Shared Function GetFieldDescriptorFromContactFieldDescriptor(ByVal HostFramework As Act.Framework.ActFramework, ByVal ContactFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor) As Act.Framework.Database.FieldDescriptor
        Dim sDummyString As String
        Try

            For Each fc As FieldDescriptor In HostFramework.Fields.GetFields(RecordType.Contact)
                If fc.ColumnName.ToString.ToUpper = ContactFieldDescriptor.ColumnName.ToString.ToUpper Then
                    Return fc
                Else
                    sDummyString = "sDummyString"
                End If
            Next

            Return Nothing

        Catch ex As Exception
            ' The bare Throw keeps the original stack trace.
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Reuses frmContactEditGallanex while it is alive. Otherwise it moves the binding source
    ''' onto the contact and builds a new form. On Ignore the caller's form is closed, disposed
    ''' and set to Nothing, so the next call builds a fresh one.
    ''' </summary>
    Public Shared Function ContactItemEdit(ByVal HostApplication As Object _
                           , ByVal HostFramework As ActFramework _
                           , ByVal EntityViewMode As GallanexEnumorators.EntityViewMode _
                           , ByVal EntityTabMode As GallanexEnumorators.EntityTabMode _
                           , ByVal Contact As Contact _
                           , ByVal parententitymanager As Object _
                           , ByVal parententityitem As CustomSubEntityGallanex _
                           , ByVal entityname As String _
                           , ByVal entitymanager As Object _
                           , ByVal entitybindingsource As BindingSource _
                           , ByVal gridex As Janus.Windows.GridEX.GridEX _
                           , ByVal prefsEntityView As Preferences_View _
                           , ByVal prefsToolkit As Preferences_Impact _
                           , ByVal ShowDialog As Boolean _
                           , ByVal CurrentLayoutFileNameandPath As String _
                           , ByRef frmContactEditGallanex As frmSubEntityItemEditGallanex _
                           ) As Boolean


        ' When ShowDialog is False, control reaches the final Return Nothing, which yields False
        ' for a Boolean result.
        Dim dr As DialogResult
        Dim itmSelected As CustomSubEntityGallanex
        Try
            Dim frmEditGallanex As frmSubEntityItemEditGallanex = Nothing
            Dim a As Integer
            ' The binding source is moved onto the contact only when a new form is built. A form
            ' that is reused keeps its current position.
            If frmContactEditGallanex Is Nothing OrElse frmContactEditGallanex.IsDisposed Then
                ' DataSource is reached by late binding, so it must expose Count, an indexer and
                ' items with an ID convertible to Guid. If no item matches, Position is left where
                ' it was.
                For a = 0 To entitybindingsource.DataSource.Count - 1
                    If Contact.ID = CType(entitybindingsource.DataSource(a).ID, Guid) Then
                        Try
                            entitybindingsource.Position = a
                        Catch ex As Exception
                            Throw
                        End Try
                        Exit For
                    End If
                Next
                ' The new form is also handed back through the ByRef frmContactEditGallanex.
                frmEditGallanex = New frmSubEntityItemEditGallanex(HostApplication _
                                                           , HostFramework _
                                                           , ACTData.ACTTableName.TBL_CONTACT _
                                                           , EntityViewMode _
                                                           , EntityTabMode _
                                                           , DirectCast(entitymanager, Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)) _
                                                           , entitybindingsource _
                                                           , Nothing _
                                                           , Nothing _
                                                           , Nothing _
                                                           , gridex _
                                                           , prefsEntityView _
                                                           , prefsToolkit _
                                                           , CurrentLayoutFileNameandPath)
                ' Stored before the form is shown, so a modeless form opened below is reused by
                ' the next call.
                frmContactEditGallanex = frmEditGallanex


            Else
                frmEditGallanex = frmContactEditGallanex

            End If

            If frmContactEditGallanex IsNot Nothing Then

                frmContactEditGallanex.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable

            End If

            If frmEditGallanex IsNot Nothing Then

                frmEditGallanex.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable

            End If

            If ShowDialog = False Then
                ' Modeless display returns at once and leaves the form alive for reuse.
                frmEditGallanex.ShowEntity()
            Else
                ' The result decides what happens to the current binding-source item.
                dr = frmEditGallanex.ShowEntityDialog(Contact, entitybindingsource.DataSource)


                If dr = Windows.Forms.DialogResult.OK Then
                    ' Only the item the binding source points at is saved. Current can be Nothing
                    ' for an empty source, which gives False.
                    itmSelected = CType(entitybindingsource.Current, CustomSubEntityGallanex)
                    If itmSelected IsNot Nothing Then
                        itmSelected.Update()
                        Return True
                    End If
                    Return False
                ElseIf dr = Windows.Forms.DialogResult.Ignore Then
                    ' Clearing the ByRef reference makes the next call build a new form.
                    If frmContactEditGallanex IsNot Nothing Then
                        frmContactEditGallanex.Close()
                        frmContactEditGallanex.Dispose()
                        frmContactEditGallanex = Nothing
                    End If
                    Return False

                Else
                    Return False
                End If

            End If

        Catch ex As Exception
            Throw ex

        End Try
        Return Nothing

    End Function

    ''' <summary>
    ''' Builds a DataTable shaped by the grid and adds one row per contact. Each row holds the
    ''' contact's ID plus the values of the grid's visible columns whose Tag is not a String.
    ''' Passing no ContactList gives an empty table.
    ''' </summary>
    Public Shared Function GetContactAsDataTable(ByVal HostFramework As Act.Framework.ActFramework _
                                               , ByVal ContactList As Act.Framework.Contacts.ContactList _
                                                , ByVal GridEX As Janus.Windows.GridEX.GridEX) As DataTable

        Dim dt As DataTable
        Dim cellvalue As String
        Dim dr As DataRow
        Dim lColumn As Janus.Windows.GridEX.GridEXColumn

        Try
            ' The table must contain a CONTACT CONTACTID column and a column for each such grid
            ' column's DataMember, or the assignments below throw to the caller.
            dt = GetDataTableFromGridEX("EntityItems", GridEX)

            If ContactList IsNot Nothing Then
                cellvalue = String.Empty
                For Each m As Act.Framework.Contacts.Contact In ContactList
                    dr = dt.NewRow()
                    dr("CONTACT CONTACTID") = m.ID
                    For Each lColumn In GridEX.RootTable.Columns
                        If lColumn.Visible = True AndAlso Not TypeOf lColumn.Tag Is String Then
                            ' Tag is called by late binding with GetValue on the contact, so any
                            ' non-String Tag on a visible column must have that method.
                            Dim s = lColumn.Tag.GetValue(m)
                            ' A Nothing value leaves the cell at its default, while hidden and
                            ' String-tagged columns are never filled.
                            If s IsNot Nothing Then
                                dr(lColumn.DataMember) = s

                            End If
                        End If
                    Next
                    dt.Rows.Add(dr)

                Next
            End If
            ' Rows are accepted so the returned table reports no pending changes.
            dt.AcceptChanges()
            Return dt

        Catch ex As Exception
            Throw ex
        End Try

        Return Nothing

    End Function

End Class
