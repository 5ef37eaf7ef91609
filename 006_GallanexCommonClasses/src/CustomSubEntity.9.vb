' Links and unlinks contacts, groups, companies and opportunities on a CustomSubEntityGallanex,
' and shows pickers that let a user choose them. Each Add or Remove method reads the current links
' through the entity's Get method. It then builds a Guid array of the IDs to keep, turns it back
' into a list through the host framework's GetXByID call and passes that list to the matching Set
' method, so each call replaces the whole link set. The picker methods read the same Get methods
' to preselect the current links. They return the chosen list, or Nothing when the dialog is not
' confirmed. All members are Shared, and the only wiring between calls is the Activated handler
' attached to the contact picker.
Imports Act.Shared
Imports Act.Shared.Collections
Imports Act.Framework.MutableEntities
Imports System.Reflection
Imports System.Deployment.Application
Imports Act.Framework
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Act

Partial Public Class CustomSubEntity

#Region "Entity Linking"

    ''' <summary>
    ''' Puts the new contact's ID first, then the IDs of the contacts already linked, and replaces
    ''' the entity's contact set with the list that GetContactsByID builds from them. The new ID is
    ''' not compared with the existing ones, so a contact that is already linked is passed twice. It
    ''' returns True on success; every exception is rethrown, so False is never returned.
    ''' </summary>
    Public Shared Function AddContactToEntity(ByVal HostFramework As Act.Framework.ActFramework, cCustomSubEntityGallanex As CustomSubEntityGallanex, cContact As Framework.Contacts.Contact) As Boolean

        Try

            Dim arContacts As New ArrayList
            arContacts.Add(cContact.ID)

            Dim cContacts As Act.Framework.Contacts.ContactList
            ' The Nothing check below lets an entity with no contact list still take its first
            ' contact, with only the new ID going forward.
            cContacts = cCustomSubEntityGallanex.GetContacts()

            If Not cContacts Is Nothing Then
                For Each xContact As Act.Framework.Contacts.Contact In cContacts
                    arContacts.Add(xContact.ID)
                Next
            End If

            ' Copies the ArrayList into a typed Guid array for GetContactsByID; with one linked
            ' contact plus the new one, Count is 2 and the array has indexes 0 and 1.
            Dim arrContactsIDs(arContacts.Count - 1) As System.Guid
            Dim itm As Integer = 0
            For Each iID In arContacts
                arrContactsIDs(itm) = iID
                itm += 1
            Next

            ' SetContacts receives the whole rebuilt list, so any link left out of arrContactsIDs
            ' would be dropped; that is why the existing IDs are copied in above.
            cCustomSubEntityGallanex.SetContacts(HostFramework.Contacts.GetContactsByID(Nothing, arrContactsIDs))

            Return True

        Catch ex As Exception
            Throw ex
        End Try

    End Function


    ''' <summary>
    ''' Same steps as AddContactToEntity, using group IDs, GetGroupsByID and SetGroups; a group that
    ''' is already linked is likewise passed twice.
    ''' </summary>
    Public Shared Function AddGroupToEntity(ByVal HostFramework As Act.Framework.ActFramework, cCustomSubEntityGallanex As CustomSubEntityGallanex, cGroup As Framework.Groups.Group) As Boolean

        Try

            Dim arGroups As New ArrayList
            arGroups.Add(cGroup.ID)

            Dim cGroups As Act.Framework.Groups.GroupList
            cGroups = cCustomSubEntityGallanex.GetGroups()

            If Not cGroups Is Nothing Then
                For Each xGroup As Act.Framework.Groups.Group In cGroups
                    arGroups.Add(xGroup.ID)
                Next
            End If

            Dim arrGroupsIDs(arGroups.Count - 1) As System.Guid
            Dim itm As Integer = 0
            For Each iID In arGroups
                arrGroupsIDs(itm) = iID
                itm += 1
            Next

            cCustomSubEntityGallanex.SetGroups(HostFramework.Groups.GetGroupsByID(Nothing, arrGroupsIDs))

            Return True

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Same steps as AddContactToEntity, using company IDs, GetCompaniesByID and SetCompanies, with
    ''' no duplicate check.
    ''' </summary>
    Public Shared Function AddCompanyToEntity(ByVal HostFramework As Act.Framework.ActFramework, cCustomSubEntityGallanex As CustomSubEntityGallanex, cCompany As Framework.Companies.Company) As Boolean

        Try

            Dim arCompanies As New ArrayList
            arCompanies.Add(cCompany.ID)

            Dim cCompanies As Act.Framework.Companies.CompanyList
            cCompanies = cCustomSubEntityGallanex.GetCompanies()

            If Not cCompanies Is Nothing Then
                For Each xCompany As Act.Framework.Companies.Company In cCompanies
                    arCompanies.Add(xCompany.ID)
                Next
            End If

            Dim arrCompaniesIDs(arCompanies.Count - 1) As System.Guid
            Dim itm As Integer = 0
            For Each iID In arCompanies
                arrCompaniesIDs(itm) = iID
                itm += 1
            Next

            cCustomSubEntityGallanex.SetCompanies(HostFramework.Companies.GetCompaniesByID(Nothing, arrCompaniesIDs))

            Return True

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Same steps as AddContactToEntity, using opportunity IDs, GetOpportunitiesByID and
    ''' SetOpportunities, with no duplicate check.
    ''' </summary>
    Public Shared Function AddOpportunityToEntity(ByVal HostFramework As Act.Framework.ActFramework, cCustomSubEntityGallanex As CustomSubEntityGallanex, cOpportunity As Framework.Opportunities.Opportunity) As Boolean

        Try

            Dim arOpportunities As New ArrayList
            arOpportunities.Add(cOpportunity.ID)

            Dim cOpportunities As Act.Framework.Opportunities.OpportunityList
            cOpportunities = cCustomSubEntityGallanex.GetOpportunities()

            If Not cOpportunities Is Nothing Then
                For Each xOpportunity As Act.Framework.Opportunities.Opportunity In cOpportunities
                    arOpportunities.Add(xOpportunity.ID)
                Next
            End If

            Dim arrOpportunitiesIDs(arOpportunities.Count - 1) As System.Guid
            Dim itm As Integer = 0
            For Each iID In arOpportunities
                arrOpportunitiesIDs(itm) = iID
                itm += 1
            Next

            cCustomSubEntityGallanex.SetOpportunities(HostFramework.Opportunities.GetOpportunitiesByID(Nothing, arrOpportunitiesIDs))

            Return True

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Keeps every linked contact whose ID differs from cContact's and writes that set back, so
    ''' every link to that ID is removed. If cContact was not linked, the same set is written back
    ''' unchanged. Exceptions are rethrown, so the result is always True when the method returns.
    ''' </summary>
    Public Shared Function RemoveContactFromEntity(ByVal HostFramework As Act.Framework.ActFramework, cCustomSubEntityGallanex As CustomSubEntityGallanex, cContact As Framework.Contacts.Contact) As Boolean

        Try

            Dim arContacts As New ArrayList
            Dim cContacts As Act.Framework.Contacts.ContactList

            cContacts = cCustomSubEntityGallanex.GetContacts()

            If Not cContacts Is Nothing Then
                For Each xContact As Act.Framework.Contacts.Contact In cContacts
                    If xContact.ID <> cContact.ID Then
                        arContacts.Add(xContact.ID)
                    End If
                Next
            End If

            ' When the removed contact was the only link, Count is 0 and the array is declared
            ' with upper bound -1, which gives an empty array; SetContacts then gets whatever
            ' GetContactsByID returns for no IDs.
            Dim arrContactsIDs(arContacts.Count - 1) As System.Guid
            Dim itm As Integer = 0
            For Each iID In arContacts
                arrContactsIDs(itm) = iID
                itm += 1
            Next

            cCustomSubEntityGallanex.SetContacts(HostFramework.Contacts.GetContactsByID(Nothing, arrContactsIDs))

            Return True

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Same filtering as RemoveContactFromEntity, applied to group IDs and written back through
    ''' SetGroups; an empty result gives an empty Guid array.
    ''' </summary>
    Public Shared Function RemoveGroupFromEntity(ByVal HostFramework As Act.Framework.ActFramework, cCustomSubEntityGallanex As CustomSubEntityGallanex, cGroup As Framework.Groups.Group) As Boolean

        Try

            Dim arGroups As New ArrayList
            Dim cGroups As Act.Framework.Groups.GroupList

            cGroups = cCustomSubEntityGallanex.GetGroups()

            If Not cGroups Is Nothing Then
                For Each xGroup As Act.Framework.Groups.Group In cGroups
                    If xGroup.ID <> cGroup.ID Then
                        arGroups.Add(xGroup.ID)
                    End If
                Next
            End If

            Dim arrGroupsIDs(arGroups.Count - 1) As System.Guid
            Dim itm As Integer = 0
            For Each iID In arGroups
                arrGroupsIDs(itm) = iID
                itm += 1
            Next

            cCustomSubEntityGallanex.SetGroups(HostFramework.Groups.GetGroupsByID(Nothing, arrGroupsIDs))

            Return True

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Same filtering as RemoveContactFromEntity, applied to company IDs and written back through
    ''' SetCompanies.
    ''' </summary>
    Public Shared Function RemoveCompanyFromEntity(ByVal HostFramework As Act.Framework.ActFramework, cCustomSubEntityGallanex As CustomSubEntityGallanex, cCompany As Framework.Companies.Company) As Boolean

        Try

            Dim arCompanies As New ArrayList
            Dim cCompanies As Act.Framework.Companies.CompanyList

            cCompanies = cCustomSubEntityGallanex.GetCompanies()

            If Not cCompanies Is Nothing Then
                For Each xCompany As Act.Framework.Companies.Company In cCompanies
                    If xCompany.ID <> cCompany.ID Then
                        arCompanies.Add(xCompany.ID)
                    End If
                Next
            End If

            Dim arrCompaniesIDs(arCompanies.Count - 1) As System.Guid
            Dim itm As Integer = 0
            For Each iID In arCompanies
                arrCompaniesIDs(itm) = iID
                itm += 1
            Next

            cCustomSubEntityGallanex.SetCompanies(HostFramework.Companies.GetCompaniesByID(Nothing, arrCompaniesIDs))

            Return True

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Same filtering as RemoveContactFromEntity, applied to opportunity IDs and written back
    ''' through SetOpportunities.
    ''' </summary>
    Public Shared Function RemoveOpportunityFromEntity(ByVal HostFramework As Act.Framework.ActFramework, cCustomSubEntityGallanex As CustomSubEntityGallanex, cOpportunity As Framework.Opportunities.Opportunity) As Boolean

        Try

            Dim arOpportunities As New ArrayList
            Dim cOpportunities As Act.Framework.Opportunities.OpportunityList

            cOpportunities = cCustomSubEntityGallanex.GetOpportunities()

            If Not cOpportunities Is Nothing Then
                For Each xOpportunity As Act.Framework.Opportunities.Opportunity In cOpportunities
                    If xOpportunity.ID <> cOpportunity.ID Then
                        arOpportunities.Add(xOpportunity.ID)
                    End If
                Next
            End If

            Dim arrOpportunitiesIDs(arOpportunities.Count - 1) As System.Guid
            Dim itm As Integer = 0
            For Each iID In arOpportunities
                arrOpportunitiesIDs(itm) = iID
                itm += 1
            Next

            cCustomSubEntityGallanex.SetOpportunities(HostFramework.Opportunities.GetOpportunitiesByID(Nothing, arrOpportunitiesIDs))

            Return True

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Lets the user pick contacts for the entity and returns the selection, or Nothing when no
    ''' selection is confirmed. Current links are preselected unless OpenPickerEmpty is True or the
    ''' entity is Nothing. UseExtendedPickerFrom switches to frmEntityPicker. Otherwise the host's
    ''' ContactPickerDialog is shown, either over all contacts or, with OpenPickerCompanyContacts,
    ''' over the contacts of the entity's linked companies.
    ''' </summary>
    Public Shared Function GetContactsfromPicker(HostApplication As Act.UI.ActApplication, HostFramework As Act.Framework.ActFramework, cCustomSubEntityGallanex As CustomSubEntityGallanex, sEntityName As String,
                                                 UseExtendedPickerFrom As Boolean, OpenPickerEmpty As Boolean, OpenPickerCompanyContacts As Boolean, ApplicationMode As ApplicationMode) As Framework.Contacts.ContactList
        Try

            Dim cContacts As Act.Framework.Contacts.ContactList
            cContacts = Nothing
            If Not cCustomSubEntityGallanex Is Nothing Then
                If Not OpenPickerEmpty Then
                cContacts = cCustomSubEntityGallanex.GetContacts()
            End If
            End If

            Dim oExtendedPicker As Gallanex.Common.Views.frmEntityPicker
            ' The extended picker returns here, so the code below runs only when
            ' UseExtendedPickerFrom is False. It gets the same preselection as the standard one.
            If UseExtendedPickerFrom Then
                oExtendedPicker = New Views.frmEntityPicker(HostApplication, HostFramework, ACTData.ACTTableName.TBL_CONTACT, sEntityName, Nothing, True, HostApplicationType.Act, False, ApplicationMode)
                ' Preselection is assigned only when there is a list; otherwise
                ' SelectedContactList is left as the form set it.
                If Not cContacts Is Nothing Then oExtendedPicker.SelectedContactList = cContacts

                ' The Finally block disposes the form on both returns, after SelectedContactList
                ' has already been read.
                Try
                If oExtendedPicker.ShowDialog(HostApplication) = System.Windows.Forms.DialogResult.OK Then
                    Return oExtendedPicker.SelectedContactList
                Else
                    Return Nothing
                End If
                Finally
                    oExtendedPicker.Dispose()
                End Try
            End If

            Dim cContactLastNameDesc As Act.Framework.Contacts.ContactFieldDescriptor
            Dim cContactFirstNameDesc As Act.Framework.Contacts.ContactFieldDescriptor
            cContactLastNameDesc = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.LASTNAME", True)
            cContactFirstNameDesc = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.FIRSTNAME", True)
            ' The full contact list given to the standard picker is sorted by last name, then by
            ' first name.
            Dim criterias() As SortCriteria = _
                {New SortCriteria(cContactLastNameDesc, System.ComponentModel.ListSortDirection.Ascending), _
                 New SortCriteria(cContactFirstNameDesc, System.ComponentModel.ListSortDirection.Ascending)}

            Dim oformPicker As Act.UI.Contacts.ContactPickerDialog = Nothing
            If OpenPickerCompanyContacts Then
                If Not cCustomSubEntityGallanex Is Nothing Then
                    If Not cCustomSubEntityGallanex.GetCompanies() Is Nothing Then
                        Dim cMyCompanies As Act.Framework.Companies.CompanyList = Nothing
                        cMyCompanies = cCustomSubEntityGallanex.GetCompanies()
                        If Not cCustomSubEntityGallanex.GetCompanies() Is Nothing Then
                            cMyCompanies = cCustomSubEntityGallanex.GetCompanies()
                        End If

                        ' Builds the picker's contact pool: first every contact of every linked
                        ' company, then any preselected contact not among them, so the current
                        ' links stay visible and selectable.
                        If Not cMyCompanies Is Nothing Then
                            Dim myContacts As Act.Framework.Contacts.ContactList = Nothing
                            ' Counting first lets the array be sized exactly; two companies with 3
                            ' and 2 contacts give sizeOfArray 5 and indexes 0 to 4. A contact
                            ' linked to both companies is counted and stored twice.
                            Dim sizeOfArray = 0
                            For Each cMyCompany As Act.Framework.Companies.Company In cMyCompanies
                                sizeOfArray += cMyCompany.GetContacts.Count
                            Next

                            Dim cContactArrayIDs(sizeOfArray - 1) As Guid
                            Dim I = 0
                            For Each cMyCompany As Act.Framework.Companies.Company In cMyCompanies
                                For Each cMyCompnayContact As Act.Framework.Contacts.Contact In cMyCompany.GetContacts
                                    cContactArrayIDs(I) = cMyCompnayContact.ID
                                    I = I + 1
                                Next
                            Next
                            If Not cContacts Is Nothing Then
                                For Each iID As Act.Framework.Contacts.Contact In cContacts
                                    ' Linear search of the pool for this preselected contact; flag
                                    ' stays False when it is not found.
                                    Dim flag As Boolean = False
                                    For Each sID As Guid In cContactArrayIDs
                                        If sID = iID.ID Then
                                            flag = True
                                            Exit For
                                        End If
                                    Next

                                    If Not flag Then
                                        ' ReDim Preserve with the current Length as the new upper
                                        ' bound grows the array by one and keeps its contents;
                                        ' with 5 entries it becomes 6, and the new ID goes to
                                        ' index 5.
                                        ReDim Preserve cContactArrayIDs(cContactArrayIDs.Length)
                                        cContactArrayIDs(cContactArrayIDs.Length - 1) = iID.ID
                                    End If
                                Next
                            End If

                            myContacts = HostFramework.Contacts.GetContactsByID(Nothing, cContactArrayIDs)
                            ' No Activated handler is attached in this branch, so the extra New
                            ' and Edit buttons appear only on pickers that show all contacts.
                            oformPicker = New Act.UI.Contacts.ContactPickerDialog(HostApplication, myContacts, cContacts)
                        Else
                            oformPicker = New Act.UI.Contacts.ContactPickerDialog(HostApplication, HostFramework.Contacts.GetContacts(criterias), cContacts)
                            ' oformPicker_Activated adds the extra contact buttons each time this
                            ' dialog is activated.
                            AddHandler oformPicker.Activated, AddressOf oformPicker_Activated
                        End If
                    Else
                        oformPicker = New Act.UI.Contacts.ContactPickerDialog(HostApplication, HostFramework.Contacts.GetContacts(criterias), cContacts)
                        AddHandler oformPicker.Activated, AddressOf oformPicker_Activated
                    End If
                Else
                    oformPicker = New Act.UI.Contacts.ContactPickerDialog(HostApplication, HostFramework.Contacts.GetContacts(criterias), cContacts)
                    AddHandler oformPicker.Activated, AddressOf oformPicker_Activated
                End If
            Else
                oformPicker = New Act.UI.Contacts.ContactPickerDialog(HostApplication, HostFramework.Contacts.GetContacts(criterias), cContacts)
                AddHandler oformPicker.Activated, AddressOf oformPicker_Activated
            End If

            oformPicker.SelectedContactRequired = True
            oformPicker.Text = "Select " & sEntityName
            Dim iResult As DialogResult = oformPicker.ShowDialog()
            Dim cSelectedContacts As Act.Framework.Contacts.ContactList = Nothing
            ' The selection is read before Dispose and returned only after the dialog has been
            ' released.
            If iResult = System.Windows.Forms.DialogResult.OK Then cSelectedContacts = oformPicker.SelectedContacts
            oformPicker.Dispose()

            If iResult = System.Windows.Forms.DialogResult.OK Then Return cSelectedContacts
            ' An Abort result reopens the standard picker over all contacts, without the Activated
            ' handler. If that second dialog is not confirmed, control falls out of the Try and
            ' the function returns Nothing, the default for its return type.
            If iResult = System.Windows.Forms.DialogResult.Abort Then
                oformPicker = New Act.UI.Contacts.ContactPickerDialog(HostApplication, HostFramework.Contacts.GetContacts(criterias), cContacts)
                Try
                iResult = oformPicker.ShowDialog()
                If iResult = System.Windows.Forms.DialogResult.OK Then Return oformPicker.SelectedContacts
                Finally
                    oformPicker.Dispose()
                End Try
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Adds New and Edit contact buttons at fixed positions to the picker form that raised the
    ''' event. Each button is added only when FindControlByName finds no control with the matching
    ''' name on that form. The Edit button is then given the sender as its dialog. Any exception is
    ''' caught and its message kept only in a local, so a failure here never reaches the dialog.
    ''' </summary>
    Private Shared Sub oformPicker_Activated(sender As Object, e As EventArgs)
        Try
            Dim ButtonContactNewGallanex As New CustomControls.ButtonContactNewGallanex
            Dim ButtonContactEditGallanex As New CustomControls.ButtonContactEditGallanex

            ' Positions are pixel offsets from the form's client top-left corner, placing both
            ' buttons on the same row.
            ButtonContactEditGallanex.Location = New Point(440, 364)
            ButtonContactNewGallanex.Location = New Point(230, 364)

            If ACTAPPFunctions.FindControlByName("btnNewContacts", sender) Is Nothing Then
                CType(sender, Form).Controls.Add(ButtonContactNewGallanex)
            End If

            If ACTAPPFunctions.FindControlByName("btnEditContacts", sender) Is Nothing Then
                CType(sender, Form).Controls.Add(ButtonContactEditGallanex)
            End If
            ButtonContactEditGallanex.contactPickerDialog = sender
        Catch ex As Exception
            Dim sMsg = ex.Message
        End Try

    End Sub

    ''' <summary>
    ''' Shows the group picker with the current links preselected. When cCustomSubEntityGallanex is
    ''' Nothing, nothing is preselected. It returns Nothing on Cancel.
    ''' </summary>
    Public Shared Function GetGroupsFromPicker(HostFramework As Act.Framework.ActFramework, cCustomSubEntityGallanex As CustomSubEntityGallanex, sEntityName As String) As Framework.Groups.GroupList
        Try

            Dim cGroups As Act.Framework.Groups.GroupList
            cGroups = Nothing
            If Not cCustomSubEntityGallanex Is Nothing Then
                cGroups = cCustomSubEntityGallanex.GetGroups()
            End If


            Dim frmPicker As New Gallanex.Common.Views.frmSelectGroupCompany(HostFramework, sEntityName)

            ' frmSelectGroupCompany serves both group and company picking; SelectedEntityType sets
            ' the mode, and only SelectedGroups is filled and read back here.
            frmPicker.SelectedGroups = cGroups
            frmPicker.SelectedEntityType = Views.frmSelectGroupCompany.EntityType.Groups
            If frmPicker.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Return frmPicker.SelectedGroups
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Shows the company picker with the current links preselected. When cCustomSubEntityGallanex is
    ''' Nothing, nothing is preselected. It returns Nothing on Cancel.
    ''' </summary>
    Public Shared Function GetCompaniesFromPicker(HostFramework As Act.Framework.ActFramework, cCustomSubEntityGallanex As CustomSubEntityGallanex, sEntityName As String) As Framework.Companies.CompanyList
        Try

            Dim cCompanies As Act.Framework.Companies.CompanyList
            cCompanies = Nothing
            If Not cCustomSubEntityGallanex Is Nothing Then
                cCompanies = cCustomSubEntityGallanex.GetCompanies()
            End If


            Dim frmPicker As New Gallanex.Common.Views.frmSelectGroupCompany(HostFramework, sEntityName)

            ' Same form as the group picker, switched to company mode, with SelectedCompanies used
            ' for both the preselection and the result.
            frmPicker.SelectedCompanies = cCompanies
            frmPicker.SelectedEntityType = Views.frmSelectGroupCompany.EntityType.Companies
            If frmPicker.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Return frmPicker.SelectedCompanies
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    Public Shared Function GetOpportunitiesFromPicker(HostFramework As Act.Framework.ActFramework, cCustomSubEntityGallanex As CustomSubEntityGallanex, sEntityName As String) As Framework.Opportunities.OpportunityList
        Try

            Dim cOpportunities As Act.Framework.Opportunities.OpportunityList
            cOpportunities = Nothing
            If Not cCustomSubEntityGallanex Is Nothing Then
                If [Assembly].GetEntryAssembly().GetName().Version > New Version(12, 0, 0, 0) Then
                    ' CallByName binds at run time to a GetOpportunities method that takes a
                    ' SortCriteria array, here holding one criterion that sorts by
                    ' TBL_OPPORTUNITY.NAME in ascending order.
                    cOpportunities = CallByName(cCustomSubEntityGallanex, "GetOpportunities", CallType.Method, {New Act.Shared.Collections.SortCriteria() {New SortCriteria(HostFramework.Groups.GetMutableEntityFieldDescriptor("TBL_OPPORTUNITY.NAME", True), System.ComponentModel.ListSortDirection.Ascending)}})
                End If
            End If

            ' The form receives CommonPlugin.ACTAPP as its application object, because this method
            ' takes no application parameter.
            Dim frmPicker As New Gallanex.Common.Views.frmSelectOpportunities(CommonPlugin.ACTAPP, HostFramework)

            frmPicker.SelectedOpportuinities = cOpportunities
            If frmPicker.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Return frmPicker.SelectedOpportuinities
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Function

#End Region


End Class
