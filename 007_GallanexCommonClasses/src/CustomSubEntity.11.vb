' Static helpers that link companies and opportunities to a CustomSubEntityGallanex record and
' open picker dialogs for its contacts, groups, companies and opportunities. Each picker returns
' the chosen list when the dialog ends with OK and Nothing otherwise. Opportunity reads and writes
' go through CallByName and run only when the entry assembly's version is above 12.0.0.0. In
' company-contacts mode, oformPicker_ActivatedWithButton adds extra columns and an "All Contacts"
' button to the Act contact picker. That button's click handler closes the dialog with Abort, and
' GetContactsfromPicker then reopens the picker over all contacts. GetValueFromParent finds a
' parent entity's sub-entity manager by name and hands the lookup to another overload.
Imports System.Reflection
Imports System.ComponentModel
Imports Act.Framework.Entities
Imports Gallanex.Common.Annotations
Imports Act.Framework.Campaigns
Imports Act.Framework
Imports Act.Framework.Groups
Imports Act.Framework.Contacts
Imports Act.Shared.Collections
Imports Act.Framework.Activities
Imports Act.Framework.Opportunities
Imports Act.Framework.Companies
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Views
Imports Act.Framework.Documents


Partial Public Class CustomSubEntity


    ''' <summary>
    ''' Replaces the entity's whole company set with its current companies plus cCompany. It returns
    ''' True on success; any exception is rethrown to the caller. For example, if the entity holds A
    ''' and B and C is added, the ID array becomes {C, A, B}, and that full list is passed to
    ''' SetCompanies.
    ''' </summary>
    Public Shared Function AddCompanyToEntity(ByVal HostFramework As ActFramework, ByVal cCustomSubEntityGallanex As CustomSubEntityGallanex, ByVal cCompany As Company) As Boolean
        Try
            Dim alCompanyIds As New ArrayList
            ' The new company's ID goes first, so the list always has at least one element and the
            ' array below is never empty.
            alCompanyIds.Add(cCompany.ID)
            For Each cCompanyx As Company In cCustomSubEntityGallanex.GetCompanies()
                alCompanyIds.Add(cCompanyx.ID)
            Next
            ' In VB, Dim x(n - 1) creates n elements, so the array has exactly one slot per
            ' collected ID.
            Dim gdCompanyIds(alCompanyIds.Count - 1) As Guid
            Dim ix As Integer = 0
            For Each oID In alCompanyIds
                gdCompanyIds(ix) = oID
                ix += 1
            Next
            ' The first, optional argument of GetCompaniesByID is left out, and only the ID array
            ' selects which companies are loaded.
            cCustomSubEntityGallanex.SetCompanies(HostFramework.Companies.GetCompaniesByID(, gdCompanyIds))
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Same pattern as AddCompanyToEntity, but for opportunities. The existing opportunities are
    ''' read and written by name through CallByName, so both steps depend on the host version check.
    ''' </summary>
    Public Shared Function AddOpportunityToEntity(ByVal HostFramework As ActFramework, ByVal cCustomSubEntityGallanex As CustomSubEntityGallanex, ByVal cOpportunity As Opportunity) As Boolean
        Try
            Dim alOpportunityIds As New ArrayList
            alOpportunityIds.Add(cOpportunity.ID)
            'use intermediate variable
            Dim cOpportunityz As OpportunityList = Nothing
            ' GetOpportunities is called by name because it is only invoked on hosts whose
            ' entry assembly version is above 12.0.0.0. On any other host cOpportunityz stays
            ' Nothing and the loop below is skipped.
            If Reflection.Assembly.GetEntryAssembly().GetName.Version > New Version(12, 0, 0, 0) Then
                ' The single argument is a one-element SortCriteria array that sorts by
                ' TBL_OPPORTUNITY.NAME in ascending order. CallByName returns Object, and the
                ' result is assigned to an OpportunityList variable.
                cOpportunityz = CallByName(cCustomSubEntityGallanex, "GetOpportunities", CallType.Method, New Object() {New SortCriteria() {New SortCriteria(HostFramework.Groups.GetMutableEntityFieldDescriptor("TBL_OPPORTUNITY.NAME"), ComponentModel.ListSortDirection.Ascending)}})
            End If
            If cOpportunityz IsNot Nothing Then
                For Each cOpportunityx As Opportunity In cOpportunityz
                    alOpportunityIds.Add(cOpportunityx.ID)
                Next
            End If
            ' The array holds at least the new opportunity's ID, even when no existing
            ' opportunities were read.
            Dim oOpportunityIds(alOpportunityIds.Count - 1) As Guid
            Dim ix As Integer = 0
            For Each oID In alOpportunityIds
                oOpportunityIds(ix) = oID
                ix += 1
            Next
            If Reflection.Assembly.GetEntryAssembly().GetName.Version > New Version(12, 0, 0, 0) Then
                CallByName(cCustomSubEntityGallanex, "SetOpportunities", CallType.Method, New Object() {HostFramework.Opportunities.GetOpportunitiesByID(Nothing, oOpportunityIds)})
            End If
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Gets the contacts from the picker.
    ''' </summary>
    ''' <param name="HostApplication">The host application.</param>
    ''' <param name="HostFramework">The host framework.</param>
    ''' <param name="cCustomSubEntityGallanex">The c custom sub entity gallanex.</param>
    ''' <param name="sEntityName">Name of the s entity.</param>
    ''' <returns></returns>
    Public Shared Function GetContactsfromPicker(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As ActFramework, ByVal cCustomSubEntityGallanex As CustomSubEntityGallanex, ByVal sEntityName As String, ByVal UseExtendedPickerFrom As Boolean) As ContactList
        ' Overload that opens the picker with the entity's current contacts preselected and not
        ' limited to company contacts.
        Return GetContactsfromPicker(HostApplication, HostFramework, cCustomSubEntityGallanex, sEntityName, UseExtendedPickerFrom, False)
    End Function

    Public Shared Function GetContactsfromPicker(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As ActFramework, ByVal cCustomSubEntityGallanex As CustomSubEntityGallanex, ByVal sEntityName As String, ByVal UseExtendedPickerFrom As Boolean, ByVal OpenPickerEmpty As Boolean) As ContactList
        ' Overload that passes False for OpenPickerCompanyContacts, so the Act picker lists all
        ' contacts.
        Return GetContactsfromPicker(HostApplication, HostFramework, cCustomSubEntityGallanex, sEntityName, UseExtendedPickerFrom, OpenPickerEmpty, False)
    End Function

    ''' <summary>
    ''' Returns the contacts picked by the user, or Nothing if the dialog is cancelled. Either the
    ''' extended frmEntityPicker or the Act ContactPickerDialog is used. The entity's current
    ''' contacts are preselected unless OpenPickerEmpty is True or no entity is given.
    ''' </summary>
    Public Shared Function GetContactsfromPicker(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As ActFramework, ByVal cCustomSubEntityGallanex As CustomSubEntityGallanex, ByVal sEntityName As String, ByVal UseExtendedPickerFrom As Boolean, ByVal OpenPickerEmpty As Boolean, ByVal OpenPickerCompanyContacts As Boolean) As ContactList
        Try
            Dim cContactList As ContactList = Nothing
            If cCustomSubEntityGallanex IsNot Nothing Then
                ' OpenPickerEmpty leaves cContactList as Nothing, so neither picker gets a
                ' preselection.
                If OpenPickerEmpty = False Then
                    cContactList = cCustomSubEntityGallanex.GetContacts
                End If
            End If
            'UseGallanexPicker
            If UseExtendedPickerFrom Then
                ' The extended picker gets the same preselection as the Act picker. It returns
                ' before any Act picker is built.
                Dim frmPickerGallanex As New frmEntityPicker(HostApplication, HostFramework, ACTData.ACTTableName.TBL_GROUP, sEntityName, Nothing, True, sEntityName)
                If cContactList IsNot Nothing Then frmPickerGallanex.SelectedContactList = cContactList
                ' The Finally block disposes the extended picker on both the OK and the cancel
                ' paths before the method returns.
                Try
                If frmPickerGallanex.ShowDialog = Windows.Forms.DialogResult.OK Then
                    Return frmPickerGallanex.SelectedContactList
                Else
                    Return Nothing
                End If
                Finally
                    frmPickerGallanex.Dispose()
                End Try
            End If

            'UseACTPicker 
            Dim LastNameColumn As ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.LASTNAME")
            Dim FirstNameColumn As ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.FIRSTNAME")
            Dim asSorts As SortCriteria() = {New SortCriteria(LastNameColumn, _
                                                              ListSortDirection.Ascending), _
                                             New SortCriteria(FirstNameColumn, _
                                                              ListSortDirection.Ascending)}
            Dim oformPicker As ContactPickerDialog = Nothing
            ' Company-contacts mode limits the picker to contacts of the entity's linked
            ' companies. It also attaches the handler that adds the "All Contacts" button.
            If OpenPickerCompanyContacts = True Then
                If cCustomSubEntityGallanex IsNot Nothing Then

                    ' GetCompanies is called here and again on the next line. The check only
                    ' decides whether the picker list is built from company contacts or from all
                    ' contacts.
                    If cCustomSubEntityGallanex.GetCompanies IsNot Nothing Then
                        Dim clContactsChecked As Act.Framework.Contacts.ContactList = Nothing
                        Dim cCompanyList = cCustomSubEntityGallanex.GetCompanies()
                        'Get amount of possible contacts from all companies
                        Dim iCount As Integer = 0
                        For Each Company As Company In cCompanyList
                            iCount = iCount + Company.GetContacts().Count
                        Next
                        'Get Ids of contacts of the child companies:
                        Dim aGuidAllContactIds(iCount - 1) As Guid
                        Dim iCounter As Integer = 0
                        For Each Company As Company In cCompanyList
                            For Each Contact As Contact In Company.GetContacts()
                                aGuidAllContactIds(iCounter) = Contact.ID
                                iCounter = iCounter + 1
                            Next
                        Next
                        ' Preselected contacts that do not belong to any linked company are added
                        ' to the list. This keeps them visible and selected in the picker.
                        If cContactList IsNot Nothing Then
                            For Each cContact As Contact In cContactList
                                Dim bExists As Boolean = False
                                ' This is a linear search over all collected IDs, done once for
                                ' each preselected contact.
                                For Each oId As Guid In aGuidAllContactIds
                                    If oId = cContact.ID Then
                                        bExists = True
                                        Exit For
                                    End If
                                Next
                                If bExists = False Then
                                    ' ReDim Preserve with the current Length as the new upper
                                    ' bound adds one slot. Continuing the example, 5 company
                                    ' contacts plus one outside contact give an array of 6.
                                    ReDim Preserve aGuidAllContactIds(aGuidAllContactIds.Length)
                                    aGuidAllContactIds(aGuidAllContactIds.Length - 1) = cContact.ID
                                End If
                            Next
                        End If
                        ' The picker's list is loaded from the collected IDs, so it shows only
                        ' company contacts and the preselected contacts.
                        clContactsChecked = HostFramework.Contacts.GetContactsByID(, aGuidAllContactIds)
                        oformPicker = New Act.UI.Contacts.ContactPickerDialog(HostApplication, clContactsChecked, cContactList)
                    Else
                        ' With no linked companies, the picker falls back to all contacts sorted
                        ' by name. In this case it gets both Activated handlers: this one and the
                        ' button handler attached below.
                        oformPicker = New Act.UI.Contacts.ContactPickerDialog(HostApplication, HostFramework.Contacts.GetContacts(asSorts), cContactList)
                        AddHandler oformPicker.Activated, AddressOf oformPicker_Activated
                    End If
                Else
                    oformPicker = New Act.UI.Contacts.ContactPickerDialog(HostApplication, HostFramework.Contacts.GetContacts(asSorts), cContactList)
                    AddHandler oformPicker.Activated, AddressOf oformPicker_Activated
                End If

                ' This handler is attached on every company-contacts path, so the extra columns
                ' and the "All Contacts" button appear only in that mode.
                AddHandler oformPicker.Activated, AddressOf oformPicker_ActivatedWithButton
            Else
                oformPicker = New Act.UI.Contacts.ContactPickerDialog(HostApplication, HostFramework.Contacts.GetContacts(asSorts), cContactList)
                AddHandler oformPicker.Activated, AddressOf oformPicker_Activated
            End If

            ' The Act picker is told that a selected contact is required before it can be
            ' confirmed.
            oformPicker.SelectedContactRequired = True
            oformPicker.Text = "Select " + sEntityName
            Dim dlgResult As DialogResult = oformPicker.ShowDialog
            Dim cSelectedContacts As ContactList = Nothing
            ' SelectedContacts is read before Dispose on the next line, because the result is
            ' needed after the dialog is gone.
            If dlgResult = Windows.Forms.DialogResult.OK Then cSelectedContacts = oformPicker.SelectedContacts
            oformPicker.Dispose()
            If dlgResult = Windows.Forms.DialogResult.OK Then
                Return cSelectedContacts
            ElseIf dlgResult = Windows.Forms.DialogResult.Abort Then
                oformPicker = New Act.UI.Contacts.ContactPickerDialog(HostApplication, HostFramework.Contacts.GetContacts(asSorts), cContactList)
                If oformPicker.ShowDialog = Windows.Forms.DialogResult.OK Then cSelectedContacts = oformPicker.SelectedContacts
                oformPicker.Dispose()
                ' If the reopened dialog is not confirmed, cSelectedContacts is still Nothing, and
                ' that is what the caller receives.
                Return cSelectedContacts
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Implements a Button to the Picker Form under the Grid
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Shared Sub oformPicker_ActivatedWithButton(ByVal sender As Object, ByVal e As System.EventArgs)
        ' This runs on every activation of the picker form. The check below for an existing
        ' btnAllContacts control makes sure the columns and the button are added only on the first
        ' activation.
        Try

            ' The grid is found by its control name, and its DataSource is treated as the
            ' ContactList whose FieldDescriptors set the visible columns.
            Dim listFromGrid As Object = ACTAPPFunctions.FindControlByName("listFromGrid", sender)

            'add further fields from contact instead of stopping with building extended picker form from Action
            If CommonPlugin.ACTAPP IsNot Nothing AndAlso ACTAPPFunctions.FindControlByName("btnAllContacts", sender) Is Nothing Then
                Dim ContactBUSINESS_LINE1 As Act.Framework.Contacts.ContactFieldDescriptor
                ContactBUSINESS_LINE1 = CommonPlugin.ACTFM.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_LINE1")
                ' Each column is added only if its descriptor lookup returns one, so a field
                ' missing from the database is skipped rather than failing.
                If ContactBUSINESS_LINE1 IsNot Nothing Then
                    DirectCast(listFromGrid.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(ContactBUSINESS_LINE1)
                End If
                Dim ContactBUSINESS_CITY As Act.Framework.Contacts.ContactFieldDescriptor
                ContactBUSINESS_CITY = CommonPlugin.ACTFM.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_CITY")
                If ContactBUSINESS_CITY IsNot Nothing Then
                    DirectCast(listFromGrid.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(ContactBUSINESS_CITY)
                End If
                Dim ContactBUSINESS_STATE As Act.Framework.Contacts.ContactFieldDescriptor
                ContactBUSINESS_STATE = CommonPlugin.ACTFM.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_STATE")
                If ContactBUSINESS_STATE IsNot Nothing Then
                    DirectCast(listFromGrid.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(ContactBUSINESS_STATE)
                End If
                Dim ContactBUSINESS_POSTALCODE As Act.Framework.Contacts.ContactFieldDescriptor
                ContactBUSINESS_POSTALCODE = CommonPlugin.ACTFM.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_POSTALCODE")
                If ContactBUSINESS_POSTALCODE IsNot Nothing Then
                    DirectCast(listFromGrid.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(ContactBUSINESS_POSTALCODE)
                End If
                Dim ContactBUSINESS_COUNTRY As Act.Framework.Contacts.ContactFieldDescriptor
                ContactBUSINESS_COUNTRY = CommonPlugin.ACTFM.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_COUNTRYNAME")
                If ContactBUSINESS_COUNTRY IsNot Nothing Then
                    DirectCast(listFromGrid.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(ContactBUSINESS_COUNTRY)
                End If
                Dim ContactBUSINESS_PHONE As Act.Framework.Contacts.ContactFieldDescriptor
                ContactBUSINESS_PHONE = CommonPlugin.ACTFM.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_PHONE")
                If ContactBUSINESS_PHONE IsNot Nothing Then
                    DirectCast(listFromGrid.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(ContactBUSINESS_PHONE)
                End If
                Dim ContactBUSINESS_EMAIL As Act.Framework.Contacts.ContactFieldDescriptor
                ContactBUSINESS_EMAIL = CommonPlugin.ACTFM.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_EMAIL")
                If ContactBUSINESS_EMAIL IsNot Nothing Then
                    DirectCast(listFromGrid.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(ContactBUSINESS_EMAIL)
                End If
                Dim ContactCategory As Act.Framework.Contacts.ContactFieldDescriptor
                ContactCategory = CommonPlugin.ACTFM.Contacts.GetContactFieldDescriptor("TBL_CONTACT.CATEGORY")
                If ContactCategory IsNot Nothing Then
                    DirectCast(listFromGrid.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(ContactCategory)
                End If
                Try

                    Dim btnAllContacts As New System.Windows.Forms.Button
                    If ACTAPPFunctions.FindControlByName("btnAllContacts", sender) Is Nothing Then
                        btnAllContacts.Name = "btnAllContacts"
                        btnAllContacts.Text = "All Contacts"
                        btnAllContacts.Width = 100
                        btnAllContacts.Height = 24
                        ' The button has a fixed size and a fixed position on the form, (260,
                        ' 364), and is not anchored.
                        btnAllContacts.Location = New Drawing.Point(260, 364)
                        ' btnAllContacts_Click is an instance method, so a new CustomSubEntity
                        ' instance is created only to supply the Click delegate.
                        Dim ooSubEntityPickerForm As New CustomSubEntity

                        AddHandler btnAllContacts.Click, AddressOf ooSubEntityPickerForm.btnAllContacts_Click
                        DirectCast(sender, System.Windows.Forms.Form).Controls.Add(btnAllContacts)

                    End If
                Catch ex As Exception
                    ' Errors while building the button are caught and not rethrown. The picker
                    ' then opens without the button, and the columns added above stay in place.
                    Dim sMessage As String
                    sMessage = ex.Message

                End Try
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Sets the form's DialogResult to Abort before closing it, so the ShowDialog call in
    ''' GetContactsfromPicker returns Abort and reopens the picker over all contacts.
    ''' </summary>
    Public Sub btnAllContacts_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            DirectCast(sender, System.Windows.Forms.Button).FindForm.DialogResult = Windows.Forms.DialogResult.Abort
            DirectCast(sender, System.Windows.Forms.Button).FindForm.Close()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Opens frmSelectGroupCompany in group mode, preselecting the entity's current groups when an
    ''' entity is given. It returns the selected groups on OK and Nothing on any other result.
    ''' </summary>
    Public Shared Function GetGroupsFromPicker(ByVal HostFramework As ActFramework, ByVal cCustomSubEntityGallanex As CustomSubEntityGallanex, ByVal sEntityName As String) As GroupList
        Try
            Dim cGroupList As GroupList = Nothing
            If Not cCustomSubEntityGallanex Is Nothing Then
                cGroupList = cCustomSubEntityGallanex.GetGroups
            End If

            Dim frmPickerGallanex As New frmSelectGroupCompany(HostFramework, sEntityName)
            ' With no entity, SelectedGroups is set to Nothing, so the dialog opens with no
            ' preselection.
            frmPickerGallanex.SelectedGroups = cGroupList
            frmPickerGallanex.SelectedEntityType = frmSelectGroupCompany.EntityType.Group
            If frmPickerGallanex.ShowDialog = Windows.Forms.DialogResult.OK Then
                Return frmPickerGallanex.SelectedGroups
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Works the same way as GetGroupsFromPicker, but in company mode, reading and returning
    ''' SelectedCompanies.
    ''' </summary>
    Public Shared Function GetCompaniesFromPicker(ByVal HostFramework As ActFramework, ByVal cCustomSubEntityGallanex As CustomSubEntityGallanex, ByVal sEntityName As String) As CompanyList
        Try
            Dim cCompanyList As CompanyList = Nothing
            If Not cCustomSubEntityGallanex Is Nothing Then
                cCompanyList = cCustomSubEntityGallanex.GetCompanies
            End If
            Dim frmPickerGallanex As New frmSelectGroupCompany(HostFramework, sEntityName)
            frmPickerGallanex.SelectedCompanies = cCompanyList
            frmPickerGallanex.SelectedEntityType = frmSelectGroupCompany.EntityType.Company
            If frmPickerGallanex.ShowDialog = Windows.Forms.DialogResult.OK Then
                Return frmPickerGallanex.SelectedCompanies
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Shared Function GetOpportunitiesFromPicker(ByVal HostFramework As ActFramework, ByVal cCustomSubEntityGallanex As CustomSubEntityGallanex, ByVal sEntityName As String) As OpportunityList
        Try
            Dim cOpportunityList As OpportunityList = Nothing
            If Not cCustomSubEntityGallanex Is Nothing Then
                If Reflection.Assembly.GetEntryAssembly.GetName.Version > New Version(12, 0, 0, 0) Then
                    cOpportunityList = CallByName(cCustomSubEntityGallanex, "GetOpportunities", CallType.Method, New Object() {New SortCriteria() {New SortCriteria(HostFramework.Groups.GetMutableEntityFieldDescriptor("TBL_OPPORTUNITY.NAME"), ComponentModel.ListSortDirection.Ascending)}})
                End If
            End If
            ' The dialog gets the application from CommonPlugin.ACTAPP, because this method takes
            ' no application parameter.
            Dim frmPickerGallanex As New frmSelectOpportunities(CommonPlugin.ACTAPP, HostFramework)
            frmPickerGallanex.SelectedOpportuinities = cOpportunityList
            If frmPickerGallanex.ShowDialog = Windows.Forms.DialogResult.OK Then
                Return frmPickerGallanex.SelectedOpportuinities
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Resolves the parent entity's descriptor by name, then its sub-entity manager, and passes
    ''' sAliasName, sParentEntityID, cSubEntityItem and RTFBox to the overload that takes the
    ''' manager.
    ''' </summary>
    Public Shared Function GetValueFromParent(ByVal HostFramework As ActFramework, ByVal sAliasName As String, _
                                              ByVal sParentEntityName As String, _
                                              ByVal sParentEntityID As String, _
                                              ByVal cSubEntityItem As CustomSubEntityGallanex, _
                                              ByVal RTFBox As System.Windows.Forms.RichTextBox) As Object
        Try
            Dim cParentCustomEntityDescriptor As CustomEntityDescriptor = Nothing
            Dim cParentCustomSubEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
            cParentCustomEntityDescriptor = GetCustomEntityDescriptor(HostFramework, sParentEntityName)
            If Not cParentCustomEntityDescriptor Is Nothing Then
                cParentCustomSubEntityManager = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(cParentCustomEntityDescriptor)
            End If
            ' Nothing is returned when the parent entity name matches no descriptor or no
            ' sub-entity manager is found.
            If Not cParentCustomSubEntityManager Is Nothing Then
                Return GetValueFromParent(sAliasName, cParentCustomSubEntityManager, sParentEntityID, cSubEntityItem, RTFBox)
            Else
                Return Nothing
            End If

        Catch ex As Exception
            ' The bare Throw rethrows the caught exception to the caller.
            Throw
        End Try
    End Function

End Class
