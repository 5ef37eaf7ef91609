' Provides a dialog that creates or reuses a contact and links it to the item being edited on a
' parent sub-entity edit form. The constructor receives that form and the host framework, which
' every later lookup and save goes through. On load, the date pickers start unchecked and the
' ID/Status combo is filled from its pick list. On the create click, the typed full name is looked
' up first; an existing contact is reused, otherwise a new one is saved. In either case the
' contact is attached to the parent form's item, up to four "Work_Experience" rows are written
' from the paired input controls, and the dialog closes.
Imports Gallanex.Common.Utilities

Imports Act.Framework.Contacts
Imports Act.Framework.Lookups
Imports Act.Framework.PickLists
Imports Act.Shared.Collections
Imports Act.UI
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.Settings

Public Class frmNewContactValnotix
    ''' <summary>
    ''' Host application, framework and parent edit form, set only by the constructor; CreateContact
    ''' clears all three just before closing the dialog.
    ''' </summary>
    Private gHostApplication As ActApplication
    Private gHostFramework As ActFramework
    Private gForm As frmSubEntityItemEditGallanex

    Public Sub New(ByVal form As frmSubEntityItemEditGallanex, ByVal App As ActApplication, ByVal framework As ActFramework)
        InitializeComponent()
        gForm = form
        gHostApplication = App
        gHostFramework = framework
    End Sub


    ''' <summary>
    ''' Looks up the typed full name. No match creates and saves a new contact from the filled-in
    ''' boxes; a match asks before reusing it. Any exception is logged and shown, and the dialog
    ''' then stays open.
    ''' </summary>
    Public Sub CreateContact(ByVal sender As Object, ByVal e As EventArgs) Handles btnCreateContact.Click
        Try


            Dim gField As ContactFieldDescriptor = Nothing

            ' The same "fullname" descriptor is used for the lookup and, when a contact is
            ' created, to write the name onto it.
            gField = GetContactFieldDescriptorByANY("fullname", gHostFramework)
            Dim gCon As Contact = Nothing
            gCon = GetContactByFullName(txtFName.Text, gField)

            Dim workEx As CustomEntityDescriptor = Nothing
            ' The work-experience sub-entity manager is obtained before either branch, because
            ' both branches write experience rows through it.
            workEx = CustomSubEntity.GetCustomEntityDescriptor(gHostFramework, "Work_Experience")
            Dim wumanager As CustomSubEntityManager(Of CustomSubEntityGallanex) = gHostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(workEx)

            'get the sub entity request pointer
            Dim requestsEx As CustomEntityDescriptor = Nothing
            requestsEx = CustomSubEntity.GetCustomEntityDescriptor(gHostFramework, "Requests")
            Dim Rmanager As CustomSubEntityManager(Of CustomSubEntityGallanex) = gHostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(requestsEx)

            Dim manager As CustomSubEntityManager(Of CustomSubEntityGallanex) = gForm.GetEntityManager()
            Dim field As CustomEntityFieldDescriptor = Nothing
            field = CustomSubEntity.GetFieldDescriptorByANYString("ParentEntityID", manager)



            'let's create the new contact
            If gCon Is Nothing Then
                gCon = gHostFramework.Contacts.CreateContact

                Dim gRate As ContactFieldDescriptor = Nothing
                Dim gCurrency As ContactFieldDescriptor = Nothing
                Dim gPhone As ContactFieldDescriptor = Nothing
                Dim gEmail As ContactFieldDescriptor = Nothing
                Dim gLinks As ContactFieldDescriptor = Nothing
                Dim gCompany As ContactFieldDescriptor = Nothing
                Dim gIDStatus As ContactFieldDescriptor = Nothing

                gRate = GetContactFieldDescriptorByANY("consulting rate", gHostFramework)
                gCurrency = GetContactFieldDescriptorByANY("Currency", gHostFramework)
                gPhone = GetContactFieldDescriptorByANY("Phone", gHostFramework)
                gEmail = GetContactFieldDescriptorByANY("E-Mail", gHostFramework)
                gLinks = GetContactFieldDescriptorByANY("Links", gHostFramework)
                gCompany = GetContactFieldDescriptorByANY("Company", gHostFramework)
                gIDStatus = GetContactFieldDescriptorByANY("ID/Status", gHostFramework)

                ' Each field is written only when its box has text, so blank boxes leave the new
                ' contact's field unset rather than storing an empty string.
                If txtFName.Text <> "" Then gField.SetValue(gCon, txtFName.Text)
                If txtConsultingCurrency.Text <> "" Then gCurrency.SetValue(gCon, txtConsultingCurrency.Text)
                If txtConsultingRate.Text <> "" Then
                    Dim rate As Decimal
                    ' CType converts the text to Decimal; text that is not a number throws, and
                    ' the outer Catch logs it and shows the message.
                    rate = CType(txtConsultingRate.Text, Decimal)
                    gRate.SetValue(gCon, rate)
                End If
                If txtPhone.Text <> "" Then gPhone.SetValue(gCon, txtPhone.Text)
                If txtEmail.Text <> "" Then gEmail.SetValue(gCon, txtEmail.Text)
                If txtLinks.Text <> "" Then gLinks.SetValue(gCon, txtLinks.Text)
                If txtCompany.Text <> "" Then gCompany.SetValue(gCon, txtCompany.Text)
                ' The combo's first item is a blank entry added on load. Choosing it gives index
                ' 0, which passes this test and writes an empty string, whereas -1 (nothing
                ' chosen) writes nothing.
                If cboIDStatus.SelectedIndex >= 0 Then gIDStatus.SetValue(gCon, cboIDStatus.SelectedItem.ToString)


                ' The contact is saved before it is set on the parent item and passed to the
                ' work-experience rows.
                gCon.Update()

                'add to request pointer field on contact
                gForm.GetEntityItem().SetContacts(gHostFramework.Contacts.GetContactAsContactList(gCon))
                ' SetContacts replaces the parent item's contacts with a list holding only this
                ' contact, and Update saves the item.
                gForm.GetEntityItem().Update()

                'create the work experience
                CreateWorkExperience(gCon, wumanager, dteStart1, dteEnd1, txtNote1, txtCompany1)
                CreateWorkExperience(gCon, wumanager, dteStart2, dteEnd2, txtNote2, txtCompany2)
                CreateWorkExperience(gCon, wumanager, dteStart3, dteEnd3, txtNote3, txtCompany3)
                CreateWorkExperience(gCon, wumanager, dteStart4, dteEnd4, txtNote4, txtCompany4)

                gRate = Nothing
                gCurrency = Nothing
                gPhone = Nothing
                gEmail = Nothing
                gLinks = Nothing
                gCompany = Nothing
                gIDStatus = Nothing

                ' The references are cleared and the picker handlers detached just before the
                ' dialog closes, so nothing below runs against them afterwards.
                gForm = Nothing
                gHostApplication = Nothing
                gHostFramework = Nothing
                Removehandlers()

                Me.Close()

            Else  'contact exists
                'ask user if they wish to just add inworkexperience to request
                Dim result As DialogResult
                ' An existing contact's fields are left unchanged; it is attached to the request
                ' and the work-experience rows are added. Answering No leaves the form open with
                ' its input intact.
                result = MessageBox.Show("Contact exists.  Attach to request and add work experience?", "New Contact", MessageBoxButtons.YesNo)
                ' The existing contact's fields are not written in this branch; only the link and
                ' the experience rows are added.
                If result = DialogResult.Yes Then
                    gForm.GetEntityItem().SetContacts(gHostFramework.Contacts.GetContactAsContactList(gCon))
                    gForm.GetEntityItem().Update()

                    CreateWorkExperience(gCon, wumanager, dteStart1, dteEnd1, txtNote1, txtCompany1)
                    CreateWorkExperience(gCon, wumanager, dteStart2, dteEnd2, txtNote2, txtCompany2)
                    CreateWorkExperience(gCon, wumanager, dteStart3, dteEnd3, txtNote3, txtCompany3)
                    CreateWorkExperience(gCon, wumanager, dteStart4, dteEnd4, txtNote4, txtCompany4)

                    gForm = Nothing
                    gHostApplication = Nothing
                    gHostFramework = Nothing
                    Removehandlers()

                    Me.Close()

                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "btnCreateContact_Click")
            MessageBox.Show(ex.Message, "New Contact", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Creates one work-experience row for the contact when at least one of the four inputs holds
    ''' something. For example, with both pickers unchecked and only the company box set to "Acme",
    ''' the row stores only Company. Callers pass the note box as uiTitle, so its text goes into the
    ''' "Title" field.
    ''' </summary>
    Private Sub CreateWorkExperience(ByVal con As Contact, ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal dteStart As DateTimePicker, ByVal dteEnd As DateTimePicker, ByVal uiTitle As TextBox, ByVal uiCompany As TextBox)
        Try
            ' A checked picker means the user gave a date. Load unchecks every picker, so an
            ' untouched picker does not count as input.
            If dteStart.Checked = True Or dteEnd.Checked = True Or uiTitle.Text <> "" Or uiCompany.Text <> "" Then
                Dim subEntity As CustomSubEntityGallanex = Nothing
                subEntity = EntityManager.CreateEntity()
                ' The row is linked to the contact before its fields are written and saved.
                subEntity.SetContacts(gHostFramework.Contacts.GetContactAsContactList(con))
                If dteStart.Checked Then CustomSubEntity.GetFieldDescriptorByAlias("Start Date", EntityManager).SetValue(subEntity, dteStart.Value)
                If dteEnd.Checked Then CustomSubEntity.GetFieldDescriptorByAlias("End Date", EntityManager).SetValue(subEntity, dteEnd.Value)
                If uiTitle.Text <> "" Then CustomSubEntity.GetFieldDescriptorByAlias("Title", EntityManager).SetValue(subEntity, uiTitle.Text)
                If uiCompany.Text <> "" Then CustomSubEntity.GetFieldDescriptorByAlias("Company", EntityManager).SetValue(subEntity, uiCompany.Text)
                subEntity.Update()
                subEntity = Nothing
            End If

        Catch ex As Exception
            LogError.Write(ex, "CreateWorkExperience")
            MessageBox.Show("Work experience could not be saved: " & ex.Message, "New Contact", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Runs once per picker: it sets the custom format through a late-bound call on sender, then
    ''' detaches itself. Later value changes therefore skip it.
    ''' </summary>
    Private Sub date_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
        'Need to set a suitable formatting for datetimepicker
        sender.customformat = "dd/MM/yyyy"
        RemoveHandler CType(sender, DateTimePicker).ValueChanged, AddressOf date_ValueChanged
    End Sub

    Private Sub frmNewContact_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            'set datetimepicker to show NULL - need custom format on controls
            dteEnd1.Checked = False
            dteEnd2.Checked = False
            dteEnd3.Checked = False
            dteEnd4.Checked = False
            dteStart1.Checked = False
            dteStart2.Checked = False
            dteStart3.Checked = False
            dteStart4.Checked = False
            ' The handlers are attached after the pickers are unchecked.
            Addhandlers()

            Dim gIDStatus As ContactFieldDescriptor = Nothing
            gIDStatus = GetContactFieldDescriptorByANY("ID/Status", gHostFramework)

            ' The pick list is looked up by the ID/Status field descriptor. The Nothing check
            ' below skips filling the combo when no list is returned.
            Dim pl As PickList = gHostFramework.PickLists.GetPickLists()(gIDStatus)
            Dim item As PickListItem
            ' The blank first entry lets the user choose no status; see the index test in
            ' CreateContact.
            cboIDStatus.Items.Add("")
            If Not pl Is Nothing Then
                For Each item In pl.Items
                    cboIDStatus.Items.Add(item.ToString)
                Next
            End If

            ' An error while filling the combo is logged only, so the dialog still opens with
            ' whatever items were already added.
            gIDStatus = Nothing
            pl = Nothing

        Catch ex As Exception
            LogError.Write(ex, "frmNewContact_Load")
        End Try

    End Sub
    ''' <summary>
    ''' Detaches first so that a second call does not attach date_ValueChanged twice to the same
    ''' picker.
    ''' </summary>
    Private Sub Addhandlers()
        Removehandlers()
        Try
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
    ''' Detaching a handler that is not attached, such as one that already removed itself after its
    ''' first change, leaves the event unchanged.
    ''' </summary>
    Private Sub Removehandlers()
        Try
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
    ''' Builds a single equality criterion on the given field and runs a contact lookup with it.
    ''' </summary>
    Private Function GetContactByFullName(ByVal strName As String, ByVal field As ContactFieldDescriptor) As Contact
        Try

            Dim cl As ContactList
            Dim cLookup As ContactLookup
            Dim criteria(0) As Criteria

            ' A blank name names no existing contact, so nothing is returned and the caller
            ' creates a new contact.
            If strName.Trim = "" Then
                Return Nothing
            Else
                ' This is a whole-name match, so "Ann" does not find "Joanne". Only the first match
                ' is returned.
                criteria(0) = New Criteria(LogicalOperator.And, 0, 0, gHostFramework.Lookups.GetCriteriaColumn(field), OperatorEnum.EqualTo, strName)
            End If

            ' The last criterion's operator is changed from And to None, leaving no trailing join.
            ' With one criterion, that single criterion is the one changed.
            If criteria(criteria.Length - 1).LogicalOperator = LogicalOperator.And Then criteria(criteria.Length - 1).LogicalOperator = LogicalOperator.None
            cLookup = gHostFramework.Lookups.LookupContactsReplace(criteria, False, True)

            cl = cLookup.GetContacts(Nothing)

            cLookup = Nothing
            criteria = Nothing

            ' An empty result gives Nothing. An exception is logged and passed on to the caller.
            If cl.Count = 0 Then
                Return Nothing
            Else
                Return cl(0)
            End If

        Catch ex As Exception
            LogError.Write(ex, "GetContactByFullName")
            Throw
        End Try
    End Function

End Class
