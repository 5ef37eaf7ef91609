' Shared helpers on the partial CustomSubEntity class link and unlink groups, companies,
' opportunities and contacts on a CustomSubEntityGallanex record, and open picker dialogs for
' choosing contacts or groups. Each add or remove helper reads the currently linked records and
' builds a Guid array with the item added or filtered out. It then fetches those records again by
' ID through the host framework and writes the whole set back with the matching Set method.
' GetContactsfromPicker shows either frmEntityPicker or a ContactPickerDialog, which can be
' narrowed to the contacts of the entity's companies. In that mode oformPicker_ActivatedWithButton
' adds columns and an All Contacts button; btnAllContacts_Click closes the dialog with Abort, and
' GetContactsfromPicker answers by reopening the picker over all contacts. Every method rethrows
' what it catches, apart from the inner button-creation block.
Imports Act.Framework
Imports Act.Shared.Collections
Imports Act.Framework.Opportunities
Imports Act.Framework.Companies
Imports System.Data.SqlClient
Imports Act.Framework.Interactions
Imports Act.Framework.MutableEntities
Imports Act.Framework.Groups
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Views
Imports Act.UI.Groups
Imports System.Windows.Forms
Imports Act.UI
Imports System.ComponentModel
Imports Gallanex.Common.Utilities
Imports Act.UI.Contacts
Imports Gallanex.Common.Utilities.ConcordServerModulePermission
Imports Act.Framework.Contacts
Imports Act.Framework.Schema
Imports Act.Framework.Persistence
Imports Act.Framework.Security
Imports Act.Framework.Interfaces
Imports System.ComponentModel.Design
Imports System.Data.OleDb
Imports Gallanex.Common.Data
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.ImportEngine


Partial Public Class CustomSubEntity

#Region "Functions - Entities Addition to/deletion from the Parent Entity (CustomSubEntityGallanex)"
    ''' <summary>
    ''' adds a group to the respective parent object
    ''' </summary>
    ''' <param name="HostFramework"></param>
    ''' <param name="cCustomSubEntityGallanex"></param>
    ''' <param name="cGroup"></param>
    ''' <returns></returns>
    Public Shared Function AddGroupToEntity(ByVal HostFramework As ActFramework,
                                            ByVal cCustomSubEntityGallanex As CustomSubEntityGallanex,
                                            ByVal cGroup As Group) As Boolean
        ' The function only returns True or throws, so callers never see False; any framework
        ' error is passed on unchanged.
        Try

            ' The new group's ID goes first and the linked group IDs follow. Linking group C to an
            ' entity that already has A and B gives the ID array C, A, B. A group that is already
            ' linked is not filtered out, so its ID is passed twice.
            Dim cArrayList As New ArrayList
            cArrayList.Add(cGroup.ID)
            ' A Nothing result is treated like no linked groups, which leaves the new group as the
            ' only entry.
            Dim cGroups As GroupList = cCustomSubEntityGallanex.GetGroups(Nothing)
            If Not cGroups Is Nothing Then
                For Each cGroup2 As Group In cGroups
                    cArrayList.Add(cGroup2.ID)
                Next
            End If
            ' The ArrayList holds boxed Guids. It is copied into a typed Guid array sized from its
            ' count, because that array is what GetGroupsByID is given.
            Dim sGroupIDValues(cArrayList.Count - 1) As Guid
            Dim i As Integer = 0
            For Each iGroupID As Object In cArrayList
                sGroupIDValues(i) = iGroupID
                i += 1
            Next
            ' The whole list, old IDs included, is fetched and handed to SetGroups in one call, so
            ' the write carries the complete set rather than only the new link.
            cCustomSubEntityGallanex.SetGroups(HostFramework.Groups.GetGroupsByID(Nothing, sGroupIDValues))

            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' adds a company to the respective parent object
    ''' </summary>
    ''' <param name="HostFramework"></param>
    ''' <param name="cCustomSubEntityGallanex"></param>
    ''' <param name="cCompany"></param>
    ''' <returns></returns>
    Public Shared Function AddCompanyToEntity(ByVal HostFramework As ActFramework,
                                            ByVal cCustomSubEntityGallanex As CustomSubEntityGallanex,
                                            ByVal cCompany As Company) As Boolean
        ' Same pattern as AddGroupToEntity, applied to companies: the new company ID comes first,
        ' then each linked company ID, and the records are fetched through HostFramework.Companies
        ' and written back with SetCompanies.
        Try


            Dim cArrayList As New ArrayList
            cArrayList.Add(cCompany.ID)

            Dim cCompanies As CompanyList = cCustomSubEntityGallanex.GetCompanies(Nothing)
            If Not cCompanies Is Nothing Then
                For Each cComp As Company In cCompanies
                    cArrayList.Add(cComp.ID)
                Next
            End If

            ' With no companies linked yet, the array has length 1 and holds only the new ID.
            Dim sCompanyIDValues(cArrayList.Count - 1) As Guid
            Dim i As Integer = 0
            For Each iCompanyID As Object In cArrayList
                sCompanyIDValues(i) = iCompanyID
                i += 1
            Next
            cCustomSubEntityGallanex.SetCompanies(HostFramework.Companies.GetCompaniesByID(Nothing, sCompanyIDValues))
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' adds an opportunity to the respective parent object
    ''' </summary>
    ''' <param name="HostFramework"></param>
    ''' <param name="cCustomSubEntityGallanex"></param>
    ''' <param name="cOpportunity"></param>
    ''' <returns></returns>
    Public Shared Function AddOpportunityToEntity(ByVal HostFramework As ActFramework,
                                                  ByVal cCustomSubEntityGallanex As CustomSubEntityGallanex,
                                                  ByVal cOpportunity As Opportunity) As Boolean
        ' Same pattern for opportunities: the new ID is prepended to the linked opportunity IDs,
        ' the records are fetched by ID, and the full set is written with SetOpportunities.
        Try

            Dim cArrayList As New ArrayList
            cArrayList.Add(cOpportunity.ID)

            Dim cOpportunities As OpportunityList = cCustomSubEntityGallanex.GetOpportunities(Nothing)
            If Not cOpportunities Is Nothing Then
                For Each cOppt As Opportunity In cOpportunities
                    cArrayList.Add(cOppt.ID)
                Next
            End If

            ' The count is at least 1 because the new opportunity ID was added before the existing
            ' ones, so this array is never empty.
            Dim sOpportunityIDValues(cArrayList.Count - 1) As Guid
            Dim i As Integer = 0
            For Each iOpportunityID As Object In cArrayList
                sOpportunityIDValues(i) = iOpportunityID
                i += 1
            Next
            cCustomSubEntityGallanex.SetOpportunities(HostFramework.Opportunities.GetOpportunitiesByID(Nothing, sOpportunityIDValues))
            Return True

        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region


#Region "Functions - Entities Deletion from the Parent Entity (CustomSubEntityGallanex)"
    ''' <summary>
    ''' removes a contact from the respective parent object
    ''' </summary>
    ''' <param name="HostFramework"></param>
    ''' <param name="cCustomSubEntityGallanex"></param>
    ''' <param name="cContact"></param>
    ''' <returns></returns>
    Public Shared Function RemoveContactFromEntity(ByVal HostFramework As ActFramework, ByVal cCustomSubEntityGallanex As CustomSubEntityGallanex, ByVal cContact As Contact) As Boolean
        ' Removal rebuilds the contact set without the given contact rather than deleting a single
        ' link. Each linked contact whose ID differs is kept, and the remaining contacts are
        ' written back with SetContacts.
        Try


            Dim cArrayList As New ArrayList
            Dim cContacts As ContactList = cCustomSubEntityGallanex.GetContacts(Nothing)
            If Not cContacts Is Nothing Then
                For Each cCont As Contact In cContacts
                    ' Matching is by ID, so a different Contact object for the same record is
                    ' still removed. If the contact is not linked, the set is written back
                    ' unchanged.
                    If cCont.ID <> cContact.ID Then cArrayList.Add(cCont.ID)
                Next
            End If

            ' When the removed contact was the only one linked, the count is 0 and the bound
            ' becomes -1, which gives an empty Guid array. An empty ID array is then passed to
            ' GetContactsByID.
            Dim sContactIDValues(cArrayList.Count - 1) As Guid
            Dim i As Integer = 0
            For Each iContactID As Object In cArrayList
                sContactIDValues(i) = iContactID
                i += 1
            Next
            cCustomSubEntityGallanex.SetContacts(HostFramework.Contacts.GetContactsByID(Nothing, sContactIDValues))
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' removes a group from the respective parent object
    ''' </summary>
    ''' <param name="HostFramework"></param>
    ''' <param name="cCustomSubEntityGallanex"></param>
    ''' <param name="cGroup"></param>
    ''' <returns></returns>
    Public Shared Function RemoveGroupFromEntity(ByVal HostFramework As ActFramework,
                                                ByVal cCustomSubEntityGallanex As CustomSubEntityGallanex,
                                                ByVal cGroup As Group) As Boolean
        ' Same filtering pattern for groups. With A, B and C linked, removing B writes A and C
        ' back in their original order.
        Try

            Dim cArrayList As New ArrayList
            Dim cGroups As GroupList = cCustomSubEntityGallanex.GetGroups(Nothing)
            If Not cGroups Is Nothing Then
                For Each cGrp As Group In cGroups
                    If cGrp.ID <> cGroup.ID Then cArrayList.Add(cGrp.ID)
                Next
            End If

            Dim sGroupIDValues(cArrayList.Count - 1) As Guid
            Dim i As Integer = 0
            For Each iGroupID As Object In cArrayList
                sGroupIDValues(i) = iGroupID
                i += 1
            Next
            cCustomSubEntityGallanex.SetGroups(HostFramework.Groups.GetGroupsByID(Nothing, sGroupIDValues))
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' removes a company from the respective parent object
    ''' </summary>
    ''' <param name="HostFramework"></param>
    ''' <param name="cCustomSubEntityGallanex"></param>
    ''' <param name="cCompany"></param>
    ''' <returns></returns>
    Public Shared Function RemoveCompanyFromEntity(ByVal HostFramework As ActFramework,
                                                 ByVal cCustomSubEntityGallanex As CustomSubEntityGallanex,
                                                 ByVal cCompany As Company) As Boolean
        ' Companies are filtered by ID in the same way; every company except the given one is kept
        ' and written back with SetCompanies.
        Try

            Dim cArrayList As New ArrayList
            Dim cCompanies As CompanyList = cCustomSubEntityGallanex.GetCompanies(Nothing)
            If Not cCompanies Is Nothing Then
                For Each cComp As Company In cCompanies
                    If cComp.ID <> cCompany.ID Then cArrayList.Add(cComp.ID)
                Next
            End If

            ' Removing the only linked company leaves a count of 0 and so an empty ID array.
            Dim sCompanyIDValues(cArrayList.Count - 1) As Guid
            Dim i As Integer = 0
            For Each iCompanyID As Object In cArrayList
                sCompanyIDValues(i) = iCompanyID
                i += 1
            Next
            cCustomSubEntityGallanex.SetCompanies(HostFramework.Companies.GetCompaniesByID(Nothing, sCompanyIDValues))
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' removes a opportunity form the respective parent object
    ''' </summary>
    ''' <param name="HostFramework"></param>
    ''' <param name="cCustomSubEntityGallanex"></param>
    ''' <param name="cOpportunity"></param>
    ''' <returns></returns>
    Public Shared Function RemoveOpportunityFromEntity(ByVal HostFramework As ActFramework,
                                                       ByVal cCustomSubEntityGallanex As CustomSubEntityGallanex,
                                                       ByVal cOpportunity As Opportunity) As Boolean
        ' Opportunities are filtered by ID in the same way and the remaining ones are written back
        ' with SetOpportunities.
        Try


            Dim cArrayList As New ArrayList
            Dim cOpportunities As OpportunityList = cCustomSubEntityGallanex.GetOpportunities(Nothing)
            If Not cOpportunities Is Nothing Then
                For Each cOppt As Opportunity In cOpportunities
                    If cOppt.ID <> cOpportunity.ID Then cArrayList.Add(cOppt.ID)
                Next
            End If

            Dim sOpportunityIDValues(cArrayList.Count - 1) As Guid
            Dim i As Integer = 0
            For Each iOpportunityID As Object In cArrayList
                sOpportunityIDValues(i) = iOpportunityID
                i += 1
            Next
            cCustomSubEntityGallanex.SetOpportunities(HostFramework.Opportunities.GetOpportunitiesByID(Nothing, sOpportunityIDValues))
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region


#Region "Functions - Select Entities from Pickers"

    ''' <summary>
    ''' opens the contact pickers for the CustomSubEntityGallanex Entity
    ''' </summary>
    ''' <param name="HostApplication"></param>
    ''' <param name="HostFramework"></param>
    ''' <param name="cCustomSubEntityGallanex"></param>
    ''' <param name="sEntityName">the name of the report (to set the settings)</param>
    ''' <param name="UseExtendedPickerFrom">open the extended frmEntityPicker picker</param>
    ''' <param name="OpenPickerEmpty">open picker with selections excluded</param>
    ''' <returns></returns>
    Public Shared Function GetContactsfromPicker(ByVal HostApplication As ActApplication,
                                                 ByVal HostFramework As ActFramework,
                                                 ByVal cCustomSubEntityGallanex As CustomSubEntityGallanex,
                                                 ByVal sEntityName As String,
                                                 ByVal UseExtendedPickerFrom As Boolean,
                                                 ByVal OpenPickerEmpty As Boolean,
                                                 ByVal OpenPickerCompanyContacts As Boolean) As ContactList
        ' Returns the contacts chosen in the dialog, or Nothing if the user cancels. The
        ' preselection is the entity's current contacts, unless OpenPickerEmpty is set or no
        ' entity is given, in which case it stays Nothing.
        Try
            Dim oContactList As ContactList = Nothing
            If Not cCustomSubEntityGallanex Is Nothing Then
                If OpenPickerEmpty = False Then
                    oContactList = cCustomSubEntityGallanex.GetContacts()
                Else
                    oContactList = Nothing
                End If
            End If

            If UseExtendedPickerFrom = True Then
                ' The extended picker is preloaded with the same preselection as the standard
                ' picker, and the OK result is handed back as is.
                Dim frmPicker As New frmEntityPicker(HostApplication, HostFramework, ACTData.ACTTableName.TBL_CONTACT, sEntityName)
                If Not oContactList Is Nothing Then frmPicker.SelectedContactList = oContactList
                ' HostApplication is the owner window of the modal dialog.
                If frmPicker.ShowDialog(HostApplication) = DialogResult.OK Then
                    Return frmPicker.SelectedContactList
                Else
                    Return Nothing
                End If
            Else
                ' The standard picker lists contacts sorted by last name, then first name. The
                ' descriptors are looked up by their table-qualified field names.
                Dim cContFieldDesc_LASTNAME As ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.LASTNAME", True)
                Dim cContFieldDesc_FIRSTNAME As ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.FIRSTNAME", True)

                Dim sortCriteria As SortCriteria() = _
                             {New SortCriteria(cContFieldDesc_LASTNAME, System.ComponentModel.ListSortDirection.Ascending), _
                             New SortCriteria(cContFieldDesc_FIRSTNAME, System.ComponentModel.ListSortDirection.Ascending)}

                Dim cContactPickerFrm As ContactPickerDialog = Nothing
                ' In company mode with linked companies, the candidates are narrowed to the
                ' contacts of those companies plus any preselected contacts. The All Contacts
                ' handler lets the user widen the list afterwards.
                If OpenPickerCompanyContacts = True Then
                    If Not cCustomSubEntityGallanex Is Nothing Then
                        If Not cCustomSubEntityGallanex.GetCompanies() Is Nothing Then
                            Dim Companies As CompanyList = Nothing
                            Companies = cCustomSubEntityGallanex.GetCompanies()
                            If Not cCustomSubEntityGallanex.GetCompanies() Is Nothing Then
                                Companies = cCustomSubEntityGallanex.GetCompanies()
                            End If
                            If Not Companies Is Nothing Then
                                Dim Company As Company
                                Dim ContactList As ContactList = Nothing
                                Dim iCounter As Integer = 0
                                ' The first pass counts the contacts of all companies so the Guid
                                ' array can be sized exactly; the second pass fills it in the same
                                ' order. For example, two companies with 3 and 2 contacts give an
                                ' array of 5.
                                For Each Company In Companies
                                    iCounter = iCounter + Company.GetContacts().Count
                                Next
                                ' If the companies have no contacts, the bound is -1 and the array
                                ' starts empty.
                                Dim GUIDIDValues(iCounter - 1) As Guid
                                Dim i As Integer = 0
                                For Each Company In Companies
                                    For Each cCompContact As Contact In Company.GetContacts()
                                        GUIDIDValues(i) = cCompContact.ID
                                        i += 1
                                    Next
                                Next
                                ' Preselected contacts that belong to none of the companies are
                                ' appended, so they still appear in the narrowed list. Each one is
                                ' searched for linearly in the array.
                                If Not oContactList Is Nothing Then
                                    For Each cResp As Contact In oContactList
                                        Dim bExists As Boolean = False
                                        For Each iContactID As Guid In GUIDIDValues
                                            If iContactID = cResp.ID Then
                                                bExists = True
                                                Exit For
                                            End If
                                        Next
                                        If bExists = False Then
                                            ' ReDim Preserve grows the array by one slot and keeps
                                            ' its contents, and the new ID goes into the last
                                            ' slot. Five company contacts plus one outside
                                            ' preselected contact end as a 6-element array.
                                            ReDim Preserve GUIDIDValues(GUIDIDValues.Length)
                                            GUIDIDValues(GUIDIDValues.Length - 1) = cResp.ID
                                        End If
                                    Next
                                End If
                                ContactList = HostFramework.Contacts.GetContactsByID(Nothing, GUIDIDValues)
                                ' The picker offers only the fetched contacts, with oContactList
                                ' as the initial selection.
                                cContactPickerFrm = New ContactPickerDialog(HostApplication, ContactList, oContactList)
                            Else
                                ' Companies was Nothing, so the picker falls back to all contacts
                                ' sorted by name.
                                cContactPickerFrm = New ContactPickerDialog(HostApplication, HostFramework.Contacts.GetContacts(sortCriteria), oContactList)
                                AddHandler cContactPickerFrm.Activated, AddressOf oformPicker_Activated
                            End If
                        Else
                            ' The entity has no company list, so all contacts sorted by name are
                            ' offered.
                            cContactPickerFrm = New ContactPickerDialog(HostApplication, HostFramework.Contacts.GetContacts(sortCriteria), oContactList)
                            AddHandler cContactPickerFrm.Activated, AddressOf oformPicker_Activated
                        End If
                        ' This is attached in each company-mode case where an entity is present,
                        ' including both fall-back branches above. The picker therefore gets the
                        ' extra columns and the All Contacts button on activation.
                        AddHandler cContactPickerFrm.Activated, AddressOf oformPicker_ActivatedWithButton
                    Else
                        ' There is no entity to take companies from, so company mode has no effect
                        ' and only the standard Activated handler is attached.
                        cContactPickerFrm = New ContactPickerDialog(HostApplication, HostFramework.Contacts.GetContacts(sortCriteria), oContactList)
                        AddHandler cContactPickerFrm.Activated, AddressOf oformPicker_Activated
                    End If
                Else
                    cContactPickerFrm = New ContactPickerDialog(HostApplication, HostFramework.Contacts.GetContacts(sortCriteria), oContactList)
                    AddHandler cContactPickerFrm.Activated, AddressOf oformPicker_Activated
                End If
                cContactPickerFrm.SelectedContactRequired = True
                ' The title is built from the entity name, so Members gives Select Members.
                cContactPickerFrm.Text = "Select " & sEntityName
                ' The result is kept in a variable so it can still be tested after the dialog is
                ' disposed.
                Dim DiagRes As DialogResult = cContactPickerFrm.ShowDialog
                Dim cSelectedContacts As ContactList = Nothing
                ' The selection is read before Dispose, because the form is released on the next
                ' line.
                If DiagRes = DialogResult.OK Then cSelectedContacts = cContactPickerFrm.SelectedContacts
                cContactPickerFrm.Dispose()
                If DiagRes = DialogResult.OK Then Return cSelectedContacts
                ' Abort is the result set by btnAllContacts_Click. The narrowed picker is replaced
                ' by one over all contacts sorted by name, with the same preselection. This second
                ' dialog gets no Activated handlers, so it has no All Contacts button and cannot
                ' loop. On cancel, cSelectedContacts is still Nothing.
                If DiagRes = Windows.Forms.DialogResult.Abort Then
                    cContactPickerFrm = New ContactPickerDialog(HostApplication, HostFramework.Contacts.GetContacts(sortCriteria), oContactList)

                    If cContactPickerFrm.ShowDialog = DialogResult.OK Then
                        cSelectedContacts = cContactPickerFrm.SelectedContacts
                    End If
                    cContactPickerFrm.Dispose()
                    Return cSelectedContacts
                Else
                    ' Cancel, or any result other than OK and Abort, returns Nothing.
                    Return Nothing
                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Set events for the Activate Event of the Contact Picker called from GetContactsfromPicker
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Shared Sub oformPicker_ActivatedWithButton(ByVal sender As Object, ByVal e As EventArgs)
        ' This runs on each activation of the picker form, so the work is guarded by the check
        ' that no control named btnAllContacts exists yet. After the first pass the button exists,
        ' and later activations change nothing. Controls are looked up by name on the sender form.
        Try
            ' The grid list's DataSource is cast to ContactList, and business address, phone,
            ' email and category descriptors are added to its FieldDescriptors. The cast throws if
            ' the source is anything else, and the outer handler rethrows.
            Dim lsbOption As Object = ACTAPPFunctions.FindControlByName("listFromGrid", sender)
            ' Nothing is done when the plugin's application reference is not set.
            If Not CommonPlugin.ACTAPP Is Nothing AndAlso ACTAPPFunctions.FindControlByName("btnAllContacts", sender) Is Nothing Then
                Dim cContactFieldDescriptor As ContactFieldDescriptor
                Dim objConFramework As ActFramework = CommonPlugin.ACTFM
                ' Each field is looked up by table-qualified name and added only when a descriptor
                ' comes back; a Nothing lookup just skips that column.
                cContactFieldDescriptor = objConFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_LINE1", True)
                If Not cContactFieldDescriptor Is Nothing Then
                    CType(lsbOption.DataSource, ContactList).FieldDescriptors.Add(cContactFieldDescriptor)
                End If
                cContactFieldDescriptor = objConFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_CITY", True)
                If Not cContactFieldDescriptor Is Nothing Then
                    CType(lsbOption.DataSource, ContactList).FieldDescriptors.Add(cContactFieldDescriptor)
                End If
                cContactFieldDescriptor = objConFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_STATE", True)
                If Not cContactFieldDescriptor Is Nothing Then
                    CType(lsbOption.DataSource, ContactList).FieldDescriptors.Add(cContactFieldDescriptor)
                End If
                cContactFieldDescriptor = objConFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_POSTALCODE", True)
                If Not cContactFieldDescriptor Is Nothing Then
                    CType(lsbOption.DataSource, ContactList).FieldDescriptors.Add(cContactFieldDescriptor)
                End If
                cContactFieldDescriptor = objConFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_COUNTRYNAME", True)
                If Not cContactFieldDescriptor Is Nothing Then
                    CType(lsbOption.DataSource, ContactList).FieldDescriptors.Add(cContactFieldDescriptor)
                End If
                cContactFieldDescriptor = objConFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_PHONE", True)
                If Not cContactFieldDescriptor Is Nothing Then
                    CType(lsbOption.DataSource, ContactList).FieldDescriptors.Add(cContactFieldDescriptor)
                End If
                cContactFieldDescriptor = objConFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_EMAIL", True)
                If Not cContactFieldDescriptor Is Nothing Then
                    CType(lsbOption.DataSource, ContactList).FieldDescriptors.Add(cContactFieldDescriptor)
                End If
                cContactFieldDescriptor = objConFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.CATEGORY", True)
                If Not cContactFieldDescriptor Is Nothing Then
                    CType(lsbOption.DataSource, ContactList).FieldDescriptors.Add(cContactFieldDescriptor)
                End If
                ' Button creation has its own Try that keeps the message and does not rethrow. A
                ' failure here leaves the added columns in place and the picker usable.
                Try
                    Dim btnAllContacts As New System.Windows.Forms.Button
                    If ACTAPPFunctions.FindControlByName("btnAllContacts", sender) Is Nothing Then
                        btnAllContacts.Name = "btnAllContacts"
                        btnAllContacts.Text = "All Contacts"
                        btnAllContacts.Width = 100
                        btnAllContacts.Height = 24
                        ' The button gets a fixed size and position in the form's client area, set
                        ' in pixels.
                        btnAllContacts.Location = New Point(260, 364)
                        ' btnAllContacts_Click is an instance method, so a new CustomSubEntity
                        ' instance is created only to bind the handler. The handler uses no
                        ' instance state.
                        With New CustomSubEntity
                            AddHandler btnAllContacts.Click, AddressOf .btnAllContacts_Click
                        End With
                        ' Adding the button to the sender form's Controls is what makes the
                        ' by-name guard find it on the next activation.
                        CType(sender, Windows.Forms.Form).Controls.Add(btnAllContacts)
                    End If
                Catch ex As Exception
                    Dim str As String = ex.Message
                End Try
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Closes the picker with DialogResult.Abort rather than Cancel. GetContactsfromPicker treats
    ''' Abort as the request to reopen the picker over all contacts.
    ''' </summary>
    Public Sub btnAllContacts_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' FindForm returns the picker form that hosts the button.
            CType(sender, Button).FindForm.DialogResult = DialogResult.Abort
            CType(sender, Button).FindForm.Close()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' opens the group picker for the groups of the CustomSubEntityGallanex Entity
    ''' </summary>
    ''' <param name="HostFramework"></param>
    ''' <param name="cCustomSubEntityGallanex"></param>
    ''' <param name="sEntityName"></param>
    ''' <returns></returns>
    Public Shared Function GetGroupsFromPicker(ByVal HostFramework As ActFramework,
                                              ByVal cCustomSubEntityGallanex As CustomSubEntityGallanex,
                                              ByVal sEntityName As String) As GroupList
        ' Opens frmSelectGroupCompany with the entity's current groups preselected. Returns the
        ' chosen groups on OK and Nothing otherwise. With no entity, SelectedGroups is set to
        ' Nothing before the dialog is shown.
        Try
            Dim oGroupList As GroupList = Nothing
            If Not cCustomSubEntityGallanex Is Nothing Then
                oGroupList = cCustomSubEntityGallanex.GetGroups(Nothing)
            End If
            Dim cfrmGroupPicker As New frmSelectGroupCompany(HostFramework, sEntityName)
            cfrmGroupPicker.SelectedGroups = oGroupList
            ' The entity type is set to groups before the dialog is shown.
            cfrmGroupPicker.SelectedEntityType = frmSelectGroupCompany.EntityType.GroupEntity

            If cfrmGroupPicker.ShowDialog() = DialogResult.OK Then
                Return cfrmGroupPicker.SelectedGroups
            End If
            Return Nothing
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region


End Class
