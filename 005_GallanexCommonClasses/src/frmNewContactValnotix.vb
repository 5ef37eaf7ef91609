' Lets the user enter a person and up to four work-experience rows, then either creates a new
' contact or reuses one with the same full name. The new or found contact is attached to the
' parent form's item, and a work-experience sub-entity is added for each filled row. The
' constructor must receive the parent form and the framework before the dialog loads, because the
' load step and the create step both read them from the class fields. A successful create clears
' those fields, removes the date handlers and closes the dialog.
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.PickLists
Imports Act.UI
Imports Act.Framework.Lookups
Imports Act.Shared
Imports Act.Shared.Collections
Imports Gallanex.Common.Utilities

Public Class frmNewContactValnotix
    ''' <summary>
    ''' Host objects passed in by the constructor are shared by every handler and are cleared to
    ''' Nothing just before the dialog closes.
    ''' </summary>
    Dim gHostApplication As ActApplication
    Dim gHostFramework As Act.Framework.ActFramework
    Dim gForm As frmSubEntityItemEditGallanex


    Public Sub New(form As frmSubEntityItemEditGallanex, App As ActApplication, framework As ActFramework)
        'This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        gForm = form
        gHostApplication = App
        gHostFramework = framework

    End Sub

    Public Sub CreateContact(sender As Object, e As System.EventArgs) Handles btnCreateContact.Click
        Try
            Dim con As Contact
            Dim cfdname As ContactFieldDescriptor
            ' The full-name field descriptor is used twice: to look for an existing contact and to
            ' set the name on a new one.
            cfdname = Contacts.GetContactFieldDescriptorByANY("fullname", gHostFramework)
            ' An exception from the lookup is rethrown there, so it lands in this method's catch
            ' and nothing is created.
            con = GetContactByFullName(txtFName.Text, cfdname)
            'Get entity
            Dim customentitydesc As Act.Framework.CustomEntities.CustomEntityDescriptor
            ' The work-experience manager is passed to CreateWorkExperience, which makes one
            ' sub-entity per filled row.
            customentitydesc = CustomSubEntity.GetCustomEntityDescriptor(gHostFramework, "Work_Experience")
            Dim customentity As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
            customentity = gHostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(customentitydesc)

            Dim customrequestdesc As Act.Framework.CustomEntities.CustomEntityDescriptor
            customrequestdesc = CustomSubEntity.GetCustomEntityDescriptor(gHostFramework, "Requests")
            Dim requestentity As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
            requestentity = gHostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(customrequestdesc)
            Dim parententitymanager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = gForm.GetEntityManager
            Dim parententityiddescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
            parententityiddescriptor = CustomSubEntity.GetFieldDescriptorByANYString("ParentEntityID", parententitymanager)

            ' No contact has this exact full name, so a new one is built from the form fields.
            If con Is Nothing Then
                con = gHostFramework.Contacts.CreateContact

                Dim ConFDDRate As ContactFieldDescriptor = Nothing
                Dim ConFDDCurrency As ContactFieldDescriptor = Nothing
                Dim ConFDDPhone As ContactFieldDescriptor = Nothing
                Dim ConFDDEmail As ContactFieldDescriptor = Nothing
                Dim ConFDDLinks As ContactFieldDescriptor = Nothing
                Dim ConFDDCompany As ContactFieldDescriptor = Nothing
                Dim ConFDDIDStatus As ContactFieldDescriptor = Nothing


                ConFDDRate = Contacts.GetContactFieldDescriptorByANY("consulting rate", gHostFramework)
                ConFDDCurrency = Contacts.GetContactFieldDescriptorByANY("Currency", gHostFramework)
                ConFDDPhone = Contacts.GetContactFieldDescriptorByANY("Phone", gHostFramework)
                ConFDDEmail = Contacts.GetContactFieldDescriptorByANY("E-Mail", gHostFramework)
                ConFDDLinks = Contacts.GetContactFieldDescriptorByANY("Links", gHostFramework)
                ConFDDCompany = Contacts.GetContactFieldDescriptorByANY("Company", gHostFramework)
                ConFDDIDStatus = Contacts.GetContactFieldDescriptorByANY("ID/Status", gHostFramework)

                ' Empty text boxes are skipped, so those fields keep the new contact's defaults
                ' instead of getting empty strings.
                If Not txtFName.Text = "" Then cfdname.SetValue(con, txtFName.Text)
                If Not txtConsultingCurrency.Text = "" Then ConFDDCurrency.SetValue(con, txtConsultingCurrency.Text)
                If Not txtConsultingRate.Text = "" Then
                    Dim rate As Decimal
                    ' CDec throws on text that is not a number. The exception goes to the catch
                    ' below, before con.Update runs, so the dialog stays open.
                    rate = CDec(txtConsultingRate.Text)
                    ConFDDRate.SetValue(con, rate)
                End If

                If Not txtPhone.Text = "" Then ConFDDPhone.SetValue(con, txtPhone.Text)
                If Not txtEmail.Text = "" Then ConFDDEmail.SetValue(con, txtEmail.Text)
                If Not txtLinks.Text = "" Then ConFDDLinks.SetValue(con, txtLinks.Text)
                If Not txtCompany.Text = "" Then ConFDDCompany.SetValue(con, txtCompany.Text)
                ' Index 0 is the blank entry added at load, so choosing it passes this check and
                ' writes an empty string. Only index -1 (no selection) skips the field.
                If Not cboIDStatus.SelectedIndex < 0 Then ConFDDIDStatus.SetValue(con, cboIDStatus.SelectedItem.ToString)

                ' The contact is saved before it is linked to the parent item and to the
                ' work-experience rows that refer to it.
                con.Update()
                ' The parent item is given a one-contact list and saved at once.
                gForm.GetEntityItem.SetContacts(gHostFramework.Contacts.GetContactAsContactList(con))
                gForm.GetEntityItem.Update()

                ' Each row is checked on its own; rows left fully blank create no entity.
                CreateWorkExperience(con, customentity, dteStart1, dteEnd1, txtNote1, txtCompany1)
                CreateWorkExperience(con, customentity, dteStart2, dteEnd2, txtNote2, txtCompany2)
                CreateWorkExperience(con, customentity, dteStart3, dteEnd3, txtNote3, txtCompany3)
                CreateWorkExperience(con, customentity, dteStart4, dteEnd4, txtNote4, txtCompany4)

                ConFDDRate = Nothing
                ConFDDCurrency = Nothing
                ConFDDPhone = Nothing
                ConFDDEmail = Nothing
                ConFDDLinks = Nothing
                ConFDDCompany = Nothing
                ConFDDIDStatus = Nothing

                ' Fields are cleared and handlers removed only on success. An exception before
                ' this point leaves the dialog usable with its input.
                gForm = Nothing
                gHostApplication = Nothing
                gHostFramework = Nothing
                Removehandlers()
                Me.Close()
            Else
                ' For an existing contact, its stored fields are left unchanged. Answering No
                ' leaves the dialog open and attaches nothing.
                If MessageBox.Show("Contact exists.  Attach to request and add work experience?", "New Contact", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                    gForm.GetEntityItem.SetContacts(gHostFramework.Contacts.GetContactAsContactList(con))
                    gForm.GetEntityItem.Update()

                    CreateWorkExperience(con, customentity, dteStart1, dteEnd1, txtNote1, txtCompany1)
                    CreateWorkExperience(con, customentity, dteStart2, dteEnd2, txtNote2, txtCompany2)
                    CreateWorkExperience(con, customentity, dteStart3, dteEnd3, txtNote3, txtCompany3)
                    CreateWorkExperience(con, customentity, dteStart4, dteEnd4, txtNote4, txtCompany4)

                    gForm = Nothing
                    gHostApplication = Nothing
                    gHostFramework = Nothing
                    Removehandlers()
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ' Errors from any step are logged and shown, and the dialog stays open with its input.
            LogError.Write(ex, "btnCreateContact_Click")
            MessageBox.Show(ex.Message, "New Contact", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Adds one work-experience entity linked to the contact when any of the row's four inputs is
    ''' set. For example, with only the company filled, it creates an entity holding just Company.
    ''' </summary>
    Private Sub CreateWorkExperience(ByVal con As Contact, ByVal EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal dteStart As DateTimePicker, ByVal dteEnd As DateTimePicker, _
                                     ByVal uiTitle As TextBox, ByVal uiCompany As TextBox)
        Try
            ' Or (not OrElse) evaluates every condition, which has no side effect here. One ticked
            ' date or one non-empty text is enough to create the entity.
            If (dteStart.Checked = True) Or (dteEnd.Checked = True) Or _
                   (uiTitle.Text <> "") Or (uiCompany.Text <> "") Then
                Dim custentS As CustomSubEntityGallanex = Nothing
                custentS = EntityManager.CreateEntity
                custentS.SetContacts(gHostFramework.Contacts.GetContactAsContactList(con))
                ' Unticked dates are not written, so a row with only an end date saves no Start
                ' Date.
                If (dteStart.Checked = True) Then CustomSubEntity.GetFieldDescriptorByAlias("Start Date", EntityManager).SetValue(custentS, dteStart.Value)
                If (dteEnd.Checked = True) Then CustomSubEntity.GetFieldDescriptorByAlias("End Date", EntityManager).SetValue(custentS, dteEnd.Value)
                If Not (uiTitle.Text = "") Then CustomSubEntity.GetFieldDescriptorByAlias("Title", EntityManager).SetValue(custentS, uiTitle.Text)
                If Not (uiCompany.Text = "") Then CustomSubEntity.GetFieldDescriptorByAlias("Company", EntityManager).SetValue(custentS, uiCompany.Text)

                custentS.Update()
                custentS = Nothing
            End If

        Catch ex As Exception
            LogError.Write(ex, "CreateWorkExperience")
            MessageBox.Show("Work experience could not be saved: " & ex.Message, "New Contact", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the day/month/year custom format on a picker's first value change, then unhooks
    ''' itself. The handler therefore runs at most once per picker until Addhandlers attaches it
    ''' again.
    ''' </summary>
    Private Sub date_ValueChanged(sender As Object, e As EventArgs)
        ' The sender is Object, so this property is set by late binding at run time.
        sender.customformat = "dd/MM/yyyy"
        RemoveHandler CType(sender, DateTimePicker).ValueChanged, AddressOf date_ValueChanged
    End Sub

    Private Sub frmNewContact_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Pickers start unticked, so CreateWorkExperience ignores any date the user does not
            ' tick.
            dteEnd1.Checked = False
            dteEnd2.Checked = False
            dteEnd3.Checked = False
            dteEnd4.Checked = False
            dteStart1.Checked = False
            dteStart2.Checked = False
            dteStart3.Checked = False
            dteStart4.Checked = False
            ' Handlers are attached after the Checked changes above, so those changes do not
            ' trigger the format handler.
            Addhandlers()

            'ID/Status
            Dim contactFDD As ContactFieldDescriptor = Nothing
            Dim pls As PickList
            contactFDD = Contacts.GetContactFieldDescriptorByANY("ID/Status", gHostFramework)
            ' Fills the ID/Status combo box from the pick list bound to that contact field. A
            ' blank entry always comes first, and the list items follow only if a pick list is
            ' found.
            pls = gHostFramework.PickLists.GetPickLists.Item(contactFDD)
            cboIDStatus.Items.Add("")
            If pls IsNot Nothing Then
                Dim item As Act.Framework.PickLists.PickListItem
                For Each item In pls.Items
                    cboIDStatus.Items.Add(item.ToString)
                Next
            End If

            contactFDD = Nothing
            pls = Nothing

        Catch ex As Exception
            LogError.Write(ex, "frmNewContact_Load")
        End Try
    End Sub

    ''' <summary>
    ''' Removing first keeps a second call from attaching date_ValueChanged twice to the same
    ''' picker.
    ''' </summary>
    Private Sub Addhandlers()
        Removehandlers()
        Try
            'We're using the ValueChanged event since we want to change
            'on every change of a character on the DateTimePicker.
            AddHandler dteEnd1.ValueChanged, AddressOf date_ValueChanged
            AddHandler dteEnd2.ValueChanged, AddressOf date_ValueChanged
            AddHandler dteEnd3.ValueChanged, AddressOf date_ValueChanged
            AddHandler dteEnd4.ValueChanged, AddressOf date_ValueChanged
            AddHandler dteStart1.ValueChanged, AddressOf date_ValueChanged
            AddHandler dteStart2.ValueChanged, AddressOf date_ValueChanged
            AddHandler dteStart3.ValueChanged, AddressOf date_ValueChanged
            AddHandler dteStart4.ValueChanged, AddressOf date_ValueChanged
        Catch ex As Exception
            LogError.Write(ex, "Addhandlers")
        End Try
    End Sub

    ''' <summary>
    ''' RemoveHandler on a handler that is not attached does nothing, so this is safe to call after
    ''' pickers have already unhooked themselves.
    ''' </summary>
    Private Sub Removehandlers()
        Try
            'We're using the ValueChanged event since we want to change
            'on every change of a character on the DateTimePicker.
            RemoveHandler dteEnd1.ValueChanged, AddressOf date_ValueChanged
            RemoveHandler dteEnd2.ValueChanged, AddressOf date_ValueChanged
            RemoveHandler dteEnd3.ValueChanged, AddressOf date_ValueChanged
            RemoveHandler dteEnd4.ValueChanged, AddressOf date_ValueChanged
            RemoveHandler dteStart1.ValueChanged, AddressOf date_ValueChanged
            RemoveHandler dteStart2.ValueChanged, AddressOf date_ValueChanged
            RemoveHandler dteStart3.ValueChanged, AddressOf date_ValueChanged
            RemoveHandler dteStart4.ValueChanged, AddressOf date_ValueChanged
        Catch ex As Exception
            LogError.Write(ex, "Removehandlers")
        End Try
    End Sub

    ''' <summary>
    ''' Finds a contact whose full name equals strName exactly and returns the first match, or
    ''' Nothing if there is none.
    ''' </summary>
    Private Function GetContactByFullName(ByVal strName As String, ByVal field As ContactFieldDescriptor) As Contact
        Try
            'Create the criteria to lookup Entities
            Dim ContactCrit(0) As Criteria
            ' A blank name names no existing contact, so nothing is returned and the caller
            ' creates a new contact.
            If strName.Trim = "" Then
                Return Nothing
            Else
                ' The array holds one criterion, so Length - 1 is 0 and the Or check below always
                ' applies to this single element.
                ContactCrit(0) = New Criteria(LogicalOperator.Or, _
                                              0, 0, gHostFramework.Lookups.GetCriteriaColumn(field), _
                                              OperatorEnum.EqualTo, strName)

            End If

            'If the last criteria isn't an And or ParenClose Then make it so.  
            'Framework bug: it should end with ParenClose.
            If ContactCrit(ContactCrit.Length - 1).LogicalOperator = LogicalOperator.Or Then
                ContactCrit(ContactCrit.Length - 1).LogicalOperator = LogicalOperator.And
            End If

            Dim ContactLookUp As Act.Framework.Lookups.ContactLookup
            ' The two flags come from the framework's lookup API. The lookup result is read at
            ' once into ContactList.
            ContactLookUp = gHostFramework.Lookups.LookupContactsReplace(ContactCrit, False, True)
            Dim ContactList As Act.Framework.Contacts.ContactList
            ContactList = ContactLookUp.GetContacts(Nothing)
            ContactLookUp = Nothing
            ContactCrit = Nothing

            If ContactList.Count = 0 Then
                Return Nothing
            Else
                ' With duplicate full names, only the first contact the lookup returns is used.
                Return ContactList.Item(0)
            End If
        Catch ex As Exception
            LogError.Write(ex, "GetContactByFullName")
            Throw
        End Try
        ' Not reached; an exception is logged and passed on to the caller.
        Return Nothing
    End Function
End Class
