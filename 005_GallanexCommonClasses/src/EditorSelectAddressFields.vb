' Builds the text of a Visual Basic script that opens a map window from a starting contact's
' business address to an address held in fields of a custom sub-entity record, and lets the user
' pick which fields supply that destination. The constructor resolves the manager for the named
' entity and fills five combo boxes with that entity's field display names. GetACTCodeSnippet then
' reads the two start-contact radio buttons and the five combo selections at the moment it is read
' and turns them into script lines. The script refers to SubEntityForm, HostApplication and
' HostFramework without declaring them.
Imports Act.Framework
Imports Act.Framework.AttachedEntities
Imports Act.Framework.Contacts
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities
Imports Act.Shared
Imports Gallanex.Common.Data
Imports Gallanex.Common.UI
Imports Gallanex.Common.Views

Public Class EditorSelectAddressFields

    ''' <summary>
    ''' The text is rebuilt on every read from the current control state, so it reflects the user's
    ''' choices only if read after they are made. Lines are separated by vbCr alone.
    ''' </summary>
    Public ReadOnly Property GetACTCodeSnippet As String
        Get
            ' Both StartContact declarations are always written. The IIf puts an apostrophe in
            ' front of the one whose radio button is not checked, which turns it into a comment in
            ' the script. With My record checked, only the GetMyRecord line stays live. The five
            ' from-values always come from the contact's business address fields, looked up by
            ' table and column name.
            Dim nCode As String = "'--------------------------------------------------" & vbCr &
                        "' Get the form the user is working on" & vbCr &
                        "'--------------------------------------------------" & vbCr &
                        "Dim EntityForm as Gallanex.Common.Classes.frmSubEntityItemEditGallanex" & vbCr &
                        "EntityForm  = directCast(SubEntityForm, Gallanex.Common.Classes.frmSubEntityItemEditGallanex)" & vbCr &
                        "" & vbCr &
                        "'--------------------------------------------------" & vbCr &
                        "' Get the STARTING point contact" & vbCr &
                        "'--------------------------------------------------" & vbCr & vbCr &
                        "'--------------------------------------------------" & vbCr &
                        "' My record" & vbCr &
                        "'--------------------------------------------------" & vbCr &
                        IIf(radMyRecord.Checked, "", "'") & "Dim StartContact as Act.Framework.Contacts.Contact = HostApplication.ActFramework.Contacts.GetMyRecord()" & vbCr & "" & vbCr &
                        "'--------------------------------------------------" & vbCr &
                        "' First contact atached to the record" & vbCr &
                        "'--------------------------------------------------" & vbCr &
                        IIf(radAttachedContact.Checked, "", "'") & " Dim StartContact as Act.Framework.Contacts.Contact = EntityForm.GetEntityItem().GetContacts(nothing)(0)" & vbCr & "" & vbCr &
                        "'--------------------------------------------------" & vbCr &
                        "' Get the FROM addresses from the STARTING CONTACT" & vbCr &
                        "'--------------------------------------------------" & vbCr &
                        "Dim fAddress As String = Contacts.GetContactFieldDescriptorByANY(" & Chr(34) & "TBL_CONTACT.BUSINESS_LINE1" & Chr(34) & ", HostFramework).GetValue(StartContact )" & vbCr &
                        "Dim fCity As String = Contacts.GetContactFieldDescriptorByANY(" & Chr(34) & "TBL_CONTACT.BUSINESS_CITY" & Chr(34) & ", HostFramework).GetValue(StartContact )" & vbCr &
                        "Dim fState As String = Contacts.GetContactFieldDescriptorByANY(" & Chr(34) & "TBL_CONTACT.BUSINESS_STATE" & Chr(34) & ", HostFramework).GetValue(StartContact )" & vbCr &
                        "Dim fPostal As String = Contacts.GetContactFieldDescriptorByANY(" & Chr(34) & "TBL_CONTACT.BUSINESS_POSTALCODE" & Chr(34) & ", HostFramework).GetValue(StartContact )" & vbCr &
                        "Dim fCountry As String = Contacts.GetContactFieldDescriptorByANY(" & Chr(34) & "TBL_CONTACT.BUSINESS_COUNTRYNAME" & Chr(34) & ", HostFramework).GetValue(StartContact )" & vbCr &
                        "" & vbCr &
                        "'--------------------------------------------------" & vbCr &
                        "' Get the DESTINATION addresses from the current record" & vbCr &
                        "'--------------------------------------------------" & vbCr
            ' Each destination field follows the same pattern. When a field name is chosen, the
            ' script reads that field of the current record through the form's entity manager,
            ' using the field's display name.
            If Not cboFieldsAddr1.SelectedItem = String.Empty Then
                ' The display name goes between quotes with any double quote doubled, so the
                ' literal stays whole in the script.
                nCode = nCode & "Dim dAddress As String = CustomSubEntity.GetFieldDescriptorByANYString(" & Chr(34) & CStr(cboFieldsAddr1.SelectedItem).Replace(Chr(34), Chr(34) & Chr(34)) & "" & Chr(34) & ", EntityForm.GetEntityManager()).GetValue(EntityForm.GetEntityItem())" & vbCr
            Else
                ' An empty selection still declares the variable, here as an empty string literal.
                ' This keeps every d-variable defined for the constructor call at the end of the
                ' script.
                nCode = nCode & "Dim dAddress As String = " & Chr(34) & Chr(34) & vbCr
            End If
            If Not cboFieldsCity.SelectedItem = String.Empty Then
                ' For a selection of Ship City, the emitted line is: Dim dCity As String =
                ' CustomSubEntity.GetFieldDescriptorByANYString("Ship City",
                ' EntityForm.GetEntityManager()).GetValue(EntityForm.GetEntityItem()).
                nCode = nCode & "Dim dCity As String = CustomSubEntity.GetFieldDescriptorByANYString(" & Chr(34) & CStr(cboFieldsCity.SelectedItem).Replace(Chr(34), Chr(34) & Chr(34)) & "" & Chr(34) & ", EntityForm.GetEntityManager()).GetValue(EntityForm.GetEntityItem())" & vbCr
            Else
                nCode = nCode & "Dim dCity As String = " & Chr(34) & Chr(34) & vbCr
            End If
            If Not cboFieldsState.SelectedItem = String.Empty Then
                nCode = nCode & "Dim dState As String = CustomSubEntity.GetFieldDescriptorByANYString(" & Chr(34) & CStr(cboFieldsState.SelectedItem).Replace(Chr(34), Chr(34) & Chr(34)) & "" & Chr(34) & ", EntityForm.GetEntityManager()).GetValue(EntityForm.GetEntityItem())" & vbCr
            Else
                nCode = nCode & "Dim dState As String = " & Chr(34) & Chr(34) & vbCr
            End If
            If Not cboFieldsZip.SelectedItem = String.Empty Then
                nCode = nCode & "Dim dPostal As String = CustomSubEntity.GetFieldDescriptorByANYString(" & Chr(34) & CStr(cboFieldsZip.SelectedItem).Replace(Chr(34), Chr(34) & Chr(34)) & "" & Chr(34) & ", EntityForm.GetEntityManager()).GetValue(EntityForm.GetEntityItem())" & vbCr
            Else
                nCode = nCode & "Dim dPostal As String = " & Chr(34) & Chr(34) & vbCr
            End If
            If Not cboFieldsCountry.SelectedItem = String.Empty Then
                nCode = nCode & "Dim dCountry As String = CustomSubEntity.GetFieldDescriptorByANYString(" & Chr(34) & CStr(cboFieldsCountry.SelectedItem).Replace(Chr(34), Chr(34) & Chr(34)) & "" & Chr(34) & ", EntityForm.GetEntityManager()).GetValue(EntityForm.GetEntityItem())" & vbCr
            Else
                nCode = nCode & "Dim dCountry As String = " & Chr(34) & Chr(34) & vbCr
            End If
            ' Arguments are passed positionally: the five start values first, then the five
            ' destination values, each group in the order address, city, state, postal code,
            ' country. Reordering either list changes which value lands in which parameter.
            nCode = nCode & vbCr &
                    "'--------------------------------------------------" & vbCr &
                    "' Send the information to Google Maps" & vbCr &
                    "'--------------------------------------------------" & vbCr &
                    "Dim MapIt As New Gallanex.Common.Views.frmMapit(fAddress , fCity , fState , fPostal , fCountry , dAddress , dCity , dState , dPostal , dCountry )" & vbCr &
                    "MapIt.Show()" & vbCr
            Return nCode
        End Get
    End Property


#Region "Form Control"
    ''' <summary>
    ''' Kept so the framework can be used again after construction.
    ''' </summary>
    Private HostFramework As ActFramework
    ''' <summary>
    ''' Manager for the entity named in the constructor. It is the only source of the field
    ''' descriptors listed in the combos.
    ''' </summary>
    Private EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)

    ''' <summary>
    ''' InitializeComponent must run first so the combo boxes exist. HostFramework must be stored
    ''' before the manager is resolved, and the manager must be set before PopulateCustomFields
    ''' reads it.
    ''' </summary>
    Public Sub New(HostFramework As ActFramework, EntityName As String)
        InitializeComponent()
        Me.HostFramework = HostFramework
        EntityManager = CustomSubEntity.GetEntityManager(Me.HostFramework, EntityName)
        PopulateCustomFields()
    End Sub

#End Region

    ''' <summary>
    ''' Each combo is cleared before filling, so a second call does not duplicate entries. All five
    ''' receive the same display names, one per descriptor, so any field can be chosen for any
    ''' address part. Sorting is switched on after the items are added, which puts them in
    ''' alphabetical order.
    ''' </summary>
    Sub PopulateCustomFields()

        Try
            Me.cboFieldsAddr1.Items.Clear()
            Me.cboFieldsCity.Items.Clear()
            Me.cboFieldsState.Items.Clear()
            Me.cboFieldsZip.Items.Clear()
            Me.cboFieldsCountry.Items.Clear()
            For Each Cfld As Act.Framework.CustomEntities.CustomEntityFieldDescriptor In Me.EntityManager.GetCustomEntityFieldDescriptors
                Me.cboFieldsAddr1.Items.Add(Cfld.DisplayName)
                Me.cboFieldsCity.Items.Add(Cfld.DisplayName)
                Me.cboFieldsState.Items.Add(Cfld.DisplayName)
                Me.cboFieldsZip.Items.Add(Cfld.DisplayName)
                Me.cboFieldsCountry.Items.Add(Cfld.DisplayName)
            Next

            Me.cboFieldsAddr1.Sorted = True
            Me.cboFieldsCity.Sorted = True
            Me.cboFieldsState.Sorted = True
            Me.cboFieldsZip.Sorted = True
            Me.cboFieldsCountry.Sorted = True

            Me.cboFieldsAddr1.DisplayMember = "DisplayName"
            Me.cboFieldsAddr1.ValueMember = "Value"
            Me.cboFieldsCity.DisplayMember = "DisplayName"
            Me.cboFieldsCity.ValueMember = "Value"
            Me.cboFieldsState.DisplayMember = "DisplayName"
            Me.cboFieldsState.ValueMember = "Value"
            Me.cboFieldsZip.DisplayMember = "DisplayName"
            Me.cboFieldsZip.ValueMember = "Value"
            Me.cboFieldsCountry.DisplayMember = "DisplayName"
            Me.cboFieldsCountry.ValueMember = "Value"
        Catch ex As Exception
            ' On an exception the error is logged with this tag and not rethrown. The combos keep
            ' whatever items were added before the failure, which may be none.
            Utilities.LogError.Write(ex, "EditorSelectAddressFields:PopulateCustomFields")
        End Try

    End Sub

End Class
