' Dialog for creating a new field or editing an existing one on a custom sub-entity given by
' EntityDescriptor; a new field with no entity descriptor is made as a company field. Each
' constructor fills the data type and default value lists through PopulateDropDowns before
' LoadField or LoadFieldNew selects items in them. Back and Next move _iCurrentPanel, and
' UpdatePanels clamps it and shows the matching panel and the controls that fit the selected type.
' Finish runs SaveFieldChanges, which builds or renames the descriptor, copies the control states
' into it and saves it under a configuration lock; the dialog closes with OK only when that
' succeeds.
Imports Act.Framework.Database

Public Class frmSubEntityFieldsGallanex
    Inherits CustomControls.FormGallanex

    ''' <summary>
    ''' Current wizard step. It is 1 to 3 once UpdatePanels has clamped it, but Back and Next may
    ''' push it one or two past either end before that clamp runs.
    ''' </summary>
    Private _iCurrentPanel As Integer = 1
    ''' <summary>
    ''' Upper bound that UpdatePanels clamps _iCurrentPanel to; it also decides when Next is
    ''' disabled.
    ''' </summary>
    Private _iPanelCount As Integer = 3
    ''' <summary>
    ''' Descriptor being edited. Nothing means SaveFieldChanges must create a field, and it then
    ''' holds the newly built descriptor from that point on.
    ''' </summary>
    Private _FieldDescriptor As Act.Framework.Database.FieldDescriptor
    Private _CustomFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
    ' housekeeping variables ************
    Dim _HostFramework As Act.Framework.ActFramework
    Dim _HostApplication As Act.UI.ActApplication
    ''' <summary>
    ''' Entity that owns a new field. When Nothing, SaveFieldChanges skips the name-prefix and
    ''' duplicate checks and builds a company field instead.
    ''' </summary>
    Private _EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor

    Public Property EntityDescriptor() As Act.Framework.CustomEntities.CustomEntityDescriptor
        Get
            Return _EntityDescriptor
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomEntityDescriptor)
            _EntityDescriptor = value
        End Set
    End Property

    Public Property FieldDescriptor() As Act.Framework.Database.FieldDescriptor
        Get
            Return _FieldDescriptor
        End Get
        Set(ByVal value As Act.Framework.Database.FieldDescriptor)
            _FieldDescriptor = value
        End Set
    End Property

    Public Property CustomFieldDescriptor() As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        Get
            Return _CustomFieldDescriptor
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomEntityFieldDescriptor)
            _CustomFieldDescriptor = value
        End Set
    End Property

    ''' <summary>
    ''' Hidden from the designer's property grid, so the framework reference is supplied in code
    ''' through the constructors.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Property HostFramework() As Act.Framework.ActFramework
        Get
            Return _HostFramework
        End Get
        Set(ByVal value As Act.Framework.ActFramework)
            _HostFramework = value
        End Set
    End Property

    ''' <summary>
    ''' Used when a field may or may not exist. An existing FieldDescriptor is loaded as it is,
    ''' while Nothing starts a new field whose type and name come from the two default arguments.
    ''' Filling the lists and loading have separate Try blocks, so a failure in the first is shown
    ''' and loading still runs.
    ''' </summary>
    Public Sub New(ByVal HostFramework As Act.Framework.ActFramework, ByVal EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor, ByVal FieldDescriptor As Act.Framework.Database.FieldDescriptor, ByVal DefaultFieldDataType As Act.Framework.Database.FieldDataType, ByVal DefaultFieldName As String)

        InitializeComponent()

        ' The framework must be set before PopulateDropDowns, which reads its contact, company,
        ' group and opportunity field descriptors.
        Me.HostFramework = HostFramework

        Me.FieldDescriptor = FieldDescriptor
        Me.EntityDescriptor = EntityDescriptor

        Try
            ' show list of field types

            ' setup the dropdown lists for properties
            PopulateDropDowns()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Gallanex.Common.Classes", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


        Try
            ' Both branches share one Try, so an error in either is shown once in a message box
            ' and the constructor still completes.
            If Not Me.FieldDescriptor Is Nothing Then
                LoadField()
            Else
                LoadFieldNew()
                ' Overrides the Character selection LoadFieldNew made. The combo holds boxed
                ' FieldDataType values, so the default is matched by value; a type missing from
                ' PopulateDropDowns' list, such as AnnualEvent, has no entry to match.
                uicboACTDataType.SelectedItem = DefaultFieldDataType
                ' DefaultFieldName must not be Nothing: calling ToString on it throws, and the
                ' catch below reports that in a message box, leaving the name box as it was.
                txtFieldName.Text = DefaultFieldName.ToString
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Gallanex.Common.Classes", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' For a new field only. FieldDescriptor is forced to Nothing, so LoadFieldNew always runs here
    ''' and SaveFieldChanges later takes its create path.
    ''' </summary>
    Public Sub New(ByVal HostFramework As Act.Framework.ActFramework, ByVal cEntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor, ByVal DefaultFieldDataType As Act.Framework.Database.FieldDataType, ByVal strFieldName As String)

        InitializeComponent()

        Me.HostFramework = HostFramework

        Me.FieldDescriptor = Nothing
        Me.EntityDescriptor = cEntityDescriptor

        ' show list of field types


        ' setup the dropdown lists for properties
        Try
            PopulateDropDowns()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Gallanex.Common.Classes", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


        Try
            LoadFieldNew()
            uicboACTDataType.SelectedItem = DefaultFieldDataType
            txtFieldName.Text = strFieldName
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Gallanex.Common.Classes", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Takes no defaults. An existing descriptor is loaded; Nothing gives a new field with
    ''' LoadFieldNew's own defaults, Character type and length 128.
    ''' </summary>
    Public Sub New(ByVal HostFramework As Act.Framework.ActFramework, ByVal cEntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor, ByVal cFieldDescriptor As Act.Framework.Database.FieldDescriptor)

        InitializeComponent()

        Me.HostFramework = HostFramework

        Me.FieldDescriptor = cFieldDescriptor
        Me.EntityDescriptor = cEntityDescriptor

        Try
            ' show list of field types


            ' setup the dropdown lists for properties
            PopulateDropDowns()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Gallanex.Common.Classes", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Try
            If Not Me.FieldDescriptor Is Nothing Then
                LoadField()
            Else
                LoadFieldNew()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Gallanex.Common.Classes", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub 'New

    ''' <summary>
    ''' Fills the data type combo with boxed FieldDataType values in a fixed order, where index 1 is
    ''' Character, which LoadFieldNew relies on. Then fills the default value combo with a blank
    ''' entry followed by placeholder tokens for each contact, company, group and opportunity field.
    ''' The data type part sits outside any Try, so its failures reach the caller's catch; failures
    ''' in the field part are swallowed.
    ''' </summary>
    Public Sub PopulateDropDowns()
        uicboACTDataType.Items.Clear()
        uicboACTDataType.Items.Add(Act.Framework.Database.FieldDataType.Address)
        uicboACTDataType.Items.Add(Act.Framework.Database.FieldDataType.Character)
        uicboACTDataType.Items.Add(Act.Framework.Database.FieldDataType.Currency)
        uicboACTDataType.Items.Add(Act.Framework.Database.FieldDataType.Date)
        uicboACTDataType.Items.Add(Act.Framework.Database.FieldDataType.DateTime)
        uicboACTDataType.Items.Add(Act.Framework.Database.FieldDataType.Decimal)
        uicboACTDataType.Items.Add(Act.Framework.Database.FieldDataType.Email)
        uicboACTDataType.Items.Add(Act.Framework.Database.FieldDataType.InitialCaps)
        uicboACTDataType.Items.Add(Act.Framework.Database.FieldDataType.Lowercase)
        uicboACTDataType.Items.Add(Act.Framework.Database.FieldDataType.Memo)
        uicboACTDataType.Items.Add(Act.Framework.Database.FieldDataType.Number)
        uicboACTDataType.Items.Add(Act.Framework.Database.FieldDataType.Phone)
        uicboACTDataType.Items.Add(Act.Framework.Database.FieldDataType.Picture)
        uicboACTDataType.Items.Add(Act.Framework.Database.FieldDataType.Time)
        uicboACTDataType.Items.Add(Act.Framework.Database.FieldDataType.Url)
        uicboACTDataType.Items.Add(Act.Framework.Database.FieldDataType.Uppercase)
        uicboACTDataType.Items.Add(Act.Framework.Database.FieldDataType.YesNo)

        ' get the list of fields
        Dim oArrContacts As New ArrayList
        Dim oArrCompany As New ArrayList
        Dim oArrGroup As New ArrayList
        Dim oArrOpportunity As New ArrayList


        ' Cleared before the Try. Items are only added after all four collections are built and
        ' sorted, so if reading any descriptor set throws, the combo stays empty.
        uicboDefautlValue.Items.Clear()
        Try
            ' Contact descriptors come first, and a throw here stops the other three record types
            ' from being read at all.
            Dim oAFields() As Act.Framework.Contacts.ContactFieldDescriptor = Me.HostFramework.Contacts.GetContactFieldDescriptors
            For Each oField As Act.Framework.Contacts.ContactFieldDescriptor In oAFields
                ' A token is the record prefix, a dot, then the alias, or the display name when
                ' the alias is Nothing or empty (a VB string compare treats both alike). Example:
                ' alias City with display name Town gives <TBL_CONTACT.City>.
                oArrContacts.Add("<TBL_CONTACT." + IIf(oField.Alias = Nothing, oField.DisplayName, oField.Alias) + ">")
            Next


            Dim oAFieldsC() As Act.Framework.Companies.CompanyFieldDescriptor = Me.HostFramework.Companies.GetCompanyFieldDescriptors
            For Each oField As Act.Framework.Companies.CompanyFieldDescriptor In oAFieldsC
                oArrCompany.Add("<TBL_COMPANY." + IIf(oField.Alias = Nothing, oField.DisplayName, oField.Alias) + ">")
            Next


            Dim oAFieldsG() As Act.Framework.Groups.GroupFieldDescriptor = Me.HostFramework.Groups.GetGroupFieldDescriptors
            For Each oField As Act.Framework.Groups.GroupFieldDescriptor In oAFieldsG
                oArrGroup.Add("<TBL_GROUP." + IIf(oField.Alias = Nothing, oField.DisplayName, oField.Alias) + ">")
            Next

            ' Opportunity fields come from mutable-entity descriptors, a different descriptor type
            ' from the other three, but the token is built the same way.
            Dim oAFieldsOpp() As Act.Framework.MutableEntities.MutableEntityFieldDescriptor = Me.HostFramework.Opportunities.GetMutableEntityFieldDescriptors
            For Each oField As Act.Framework.MutableEntities.MutableEntityFieldDescriptor In oAFieldsOpp
                oArrOpportunity.Add("<TBL_OPPORTUNITY." + IIf(oField.Alias = Nothing, oField.DisplayName, oField.Alias) + ">")
            Next


            ' Each list is sorted separately with ArrayList's default comparer, so the combo is
            ' ordered by record type first (contact, company, group, opportunity) and by token
            ' only within each type.
            oArrContacts.Sort()
            oArrCompany.Sort()
            oArrGroup.Sort()
            oArrOpportunity.Sort()


            ' The blank first entry lets the default value combo show no token at all.
            uicboDefautlValue.Items.Add("")

            For Each oDataItem In oArrContacts
                uicboDefautlValue.Items.Add(oDataItem.ToString)
            Next

            For Each oDataItem In oArrCompany
                uicboDefautlValue.Items.Add(oDataItem.ToString)
            Next

            For Each oDataItem In oArrGroup
                uicboDefautlValue.Items.Add(oDataItem.ToString)
            Next

            For Each oDataItem In oArrOpportunity
                uicboDefautlValue.Items.Add(oDataItem.ToString)
            Next


        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Resets each control to the state for a new field. It must run after PopulateDropDowns, since
    ''' selecting index 1 needs the data type list filled; errors are rethrown to the calling
    ''' constructor, which shows them.
    ''' </summary>
    Public Sub LoadFieldNew()
        Try
            ' Index 1 is Character in the order PopulateDropDowns adds types, so changing that
            ' order changes the new-field default.
            uicboACTDataType.SelectedIndex = 1

            uiChkAllowBlank.Checked = True
            uiChkGenerateHistory.Checked = False

            ' A new field starts with primary disabled and unchecked. SaveFieldChanges still
            ' copies this unchecked state into IsPrimary for the types it allows.
            uiChkPrimaryField.Enabled = False
            uiChkPrimaryField.Checked = False
            uiChkDropDown.Checked = False
            uicboPickList.Enabled = False
            btnDropdownEdit.Enabled = False
            btnDropdownCreate.Enabled = False


            uiChkLimitToList.Checked = False
            uiChkMultiSelect.Checked = False
            uiChkShowDescription.Checked = False
            uiChkTypeAhead.Checked = False

            ' Unlike LoadField, no CanBindTo filter is applied, because no descriptor exists yet
            ' to ask; the fixed "(none)" and "Employees/Users" entries come first.
            uicboPickList.Items.Clear()
            uicboPickList.Items.Add("(none)")
            uicboPickList.Items.Add("Employees/Users")

            ' Each pick list is listed by name, and later selection and lookups use that name as
            ' the key.
            For Each oPickList In HostFramework.PickLists.GetPickLists
                uicboPickList.Items.Add(oPickList.Name)
            Next

            If uicboPickList.Items.Count = 0 Then
                uicboPickList.SelectedItem = "(none)"
                uicboPickList.Enabled = False
                btnDropdownEdit.Enabled = False
                btnDropdownCreate.Enabled = False
                uiChkDropDown.Enabled = False
            Else
                ' With "(none)" preselected, SaveFieldChanges clears any binding unless the user
                ' picks a list and checks the drop-down box.
                uicboPickList.SelectedItem = "(none)"
                uicboPickList.Enabled = True
                btnDropdownEdit.Enabled = True
                btnDropdownCreate.Enabled = True
                uiChkDropDown.Enabled = True
            End If

            ' New fields are editable by default; SaveFieldChanges stores the inverse as
            ' IsReadOnly.
            uichkAllowEditing.Checked = True

            ' Default length for a new field. SaveFieldChanges writes the length back only if the
            ' descriptor already carries a Length attribute; it never adds one.
            numFieldLength.Value = 128

        Catch ex As Exception
            Throw
        End Try


    End Sub

    ''' <summary>
    ''' Copies an existing FieldDescriptor into the controls, tab by tab. FieldDescriptor must not
    ''' be Nothing, and PopulateDropDowns must have run so that the type can be selected. Any error
    ''' is rethrown to the constructor, which shows it.
    ''' </summary>
    Public Sub LoadField()
        Try

            ' ************** 1. Field Name and Type Tab

            ' set the field's name on the form
            txtFieldName.Text = Me.FieldDescriptor.Name

            ' Alias = Nothing is also true for an empty alias. An existing alias is shown
            ' read-only; a field without one gets an empty, editable box whose text
            ' SaveFieldChanges uses as the alias.
            If FieldDescriptor.Alias = Nothing Then
                txtAlias.Text = String.Empty
                txtAlias.Enabled = True
            Else
                txtAlias.Text = FieldDescriptor.Alias
                txtAlias.Enabled = False
            End If

            ' The enum value is matched against the boxed items PopulateDropDowns added; a type
            ' missing from that list leaves no entry selected by this line.
            uicboACTDataType.SelectedItem = Me.FieldDescriptor.FieldDataType

            ' set the allow blank check on the form
            uiChkAllowBlank.Checked = Me.FieldDescriptor.AllowEmpty

            ' set the Generate History Checkbox on the form
            uiChkGenerateHistory.Checked = Me.FieldDescriptor.IsTracked


            ' Primary can be chosen for any type but Memo and Picture, and for any column except
            ' FULLNAME; for those the box is cleared and locked. SaveFieldChanges applies the same
            ' test and also skips group fields.
            If (Me.FieldDescriptor.FieldDataType <> FieldDataType.Memo AndAlso Me.FieldDescriptor.FieldDataType <> FieldDataType.Picture AndAlso Me.FieldDescriptor.ColumnName <> "FULLNAME") Then
                uiChkPrimaryField.Enabled = True
                ' set the Primary Field checkbox on the form
                uiChkPrimaryField.Checked = Me.FieldDescriptor.IsPrimary
            Else
                uiChkPrimaryField.Enabled = False
                uiChkPrimaryField.Checked = False
            End If


            ' ************** 2. Field Behavior Tab

            uiChkDropDown.Enabled = Me.FieldDescriptor.IsBindingSupported
            ' All drop-down controls follow IsBindingSupported here, but a valid bound pick list
            ' below enables them again regardless.
            uicboPickList.Enabled = Me.FieldDescriptor.IsBindingSupported
            btnDropdownEdit.Enabled = Me.FieldDescriptor.IsBindingSupported
            btnDropdownCreate.Enabled = Me.FieldDescriptor.IsBindingSupported

            ' populate combo list with pick list entries
            uicboPickList.Items.Clear()
            ' Only "(none)" is fixed here, without the "Employees/Users" entry that LoadFieldNew
            ' and the two pick list buttons add. Each list is added only when CanBindTo accepts
            ' its type.
            uicboPickList.Items.Add("(none)")
            For Each oPickList In HostFramework.PickLists.GetPickLists
                ' add to pick list only if field can bind to it
                If Me.FieldDescriptor.CanBindTo(oPickList.Type) Then uicboPickList.Items.Add(oPickList.Name)
            Next

            ' set the dropdown list and binding properties on the form

            ' set pick list to none if there is nothing in the list
            ' this happens if the object has no matching pick list attached
            If uicboPickList.Items.Count <= 1 Then
                ' A count of 1 means only "(none)" is present, so no pick list exists that this
                ' field can bind to.
                uicboPickList.SelectedItem = "(none)"
            Else
                ' show the fields pick list
                If Me.FieldDescriptor.Attributes.Contains(FieldProperty.PickList) Then
                    Dim cPickListAttrib As PickListAttribute
                    ' The attribute is read once and cast. DirectCast throws if the stored
                    ' attribute is not a PickListAttribute, and that error goes to the
                    ' constructor.
                    cPickListAttrib = DirectCast(Me.FieldDescriptor.Attributes.Item(FieldProperty.PickList), PickListAttribute)

                    ' get the picklist referenced by the attribute
                    Dim cpicklist As Act.Framework.PickLists.PickList = Nothing
                    ' The lookup runs only when PickListID differs from the value Nothing has for
                    ' its type; otherwise cpicklist stays Nothing and "(none)" is shown.
                    If Not cPickListAttrib.PickListID = Nothing Then cpicklist = _
                    Me.HostFramework.PickLists.GetPickList(cPickListAttrib.PickListID)

                    If (Not cpicklist Is Nothing) Then ' make sure picklist attrib is valid before setting it
                        ' The bound list's name is selected. It matches an entry only if that list
                        ' passed the CanBindTo filter above.
                        uicboPickList.SelectedItem = Me.HostFramework.PickLists.GetPickList( _
                        DirectCast(Me.FieldDescriptor.Attributes.Item(FieldProperty.PickList), PickListAttribute).PickListID _
                        ).Name

                        uicboPickList.Enabled = True
                        btnDropdownEdit.Enabled = True
                        btnDropdownCreate.Enabled = True
                        ' Checking the box also raises uiChkDropDown_CheckedChanged, which enables
                        ' the same combo and buttons.
                        uiChkDropDown.Checked = True
                        uiChkDropDown.Enabled = True

                        uiChkLimitToList.Checked = cPickListAttrib.IsLimitToList
                        uiChkMultiSelect.Checked = cPickListAttrib.IsMultiSelect
                        Dim bUseLookupData As Boolean = True
                        uiChkShowDescription.Checked = False
                        ' Show description is cleared and locked for a bound field, so a save from
                        ' this state passes False for it to the new PickListAttribute.
                        uiChkShowDescription.Enabled = False
                        uiChkTypeAhead.Checked = cPickListAttrib.IsTypeAhead
                    Else
                        uicboPickList.SelectedItem = "(none)"
                    End If
                Else
                    uicboPickList.SelectedItem = "(none)"
                End If
            End If

            ' Allow editing is the inverse of IsReadOnly, and SaveFieldChanges inverts it back.
            uichkAllowEditing.Checked = Not Me.FieldDescriptor.IsReadOnly

            ' ************** 3. Set Customize Tab

            ' NOTE: check if default value and field length attributes exist
            ' if so, show the options for user to change on the form
            ' display the item if it exists
            Dim objDefaultValueAttribute As DefaultValueAttribute = CType(Me.FieldDescriptor.Attributes.Item(FieldProperty.DefaultValue), DefaultValueAttribute)
            If Not objDefaultValueAttribute Is Nothing Then
                ' The text combo is filled first for every type, then the type-specific control
                ' below; for text types both assignments give the same text.
                uicboDefautlValue.Text = objDefaultValueAttribute.DefaultValue
                If Me.FieldDescriptor.FieldDataType = FieldDataType.YesNo Then
                    ' Only the text TRUE, in any case, selects entry 0; any other value, FALSE
                    ' included, selects entry 1. Example: a stored True gives "True", upper-cased
                    ' to "TRUE", so index 0. SaveFieldChanges reads the selected item's text, so
                    ' entry 0 must read True for the value to come back unchanged.
                    If objDefaultValueAttribute.DefaultValue.ToString.ToUpper = "TRUE" Then
                        cboLogicalDefaultValue.SelectedIndex = 0
                    Else
                        cboLogicalDefaultValue.SelectedIndex = 1
                    End If
                ElseIf Me.FieldDescriptor.FieldDataType = FieldDataType.Currency Then
                    ' Currency, Decimal and Number share one numeric box, whose decimal digits
                    ' UpdatePanels sets per type when panel 3 is shown.
                    uitxtDefautlValueNumeric.Value = objDefaultValueAttribute.DefaultValue
                ElseIf Me.FieldDescriptor.FieldDataType = FieldDataType.Decimal Then
                    uitxtDefautlValueNumeric.Value = objDefaultValueAttribute.DefaultValue
                ElseIf Me.FieldDescriptor.FieldDataType = FieldDataType.Number Then
                    uitxtDefautlValueNumeric.Value = objDefaultValueAttribute.DefaultValue
                Else
                    uicboDefautlValue.Text = objDefaultValueAttribute.DefaultValue
                End If
            Else
                uicboDefautlValue.Text = String.Empty
            End If

            If Me.FieldDescriptor.Attributes.Contains(FieldProperty.DefaultValue) Then
            End If

            Dim objMaskAttribute As MaskAttribute = CType(Me.FieldDescriptor.Attributes.Item(FieldProperty.Mask), MaskAttribute)
            If Not objMaskAttribute Is Nothing Then
                ' SaveFieldChanges writes this box back only when the descriptor already has a
                ' Mask attribute.
                uitxtFieldFormat.Text = objMaskAttribute.Mask
            Else
                uitxtFieldFormat.Text = ""
            End If


            Dim objLength As LengthAttribute = CType(Me.FieldDescriptor.Attributes.Item(FieldProperty.Length), LengthAttribute)
            If Not objLength Is Nothing Then
                ' A field without a Length attribute shows 0, and SaveFieldChanges ignores the box
                ' in that case because it writes the length only when the attribute exists.
                numFieldLength.Value = objLength.Length
            Else
                numFieldLength.Value = 0
            End If


            ' update right precision text box
            Dim objDecimalPrecision As DecimalPrecisionAttribute = CType(Me.FieldDescriptor.Attributes.Item(FieldProperty.DecimalPrecision), DecimalPrecisionAttribute)
            If Not objDecimalPrecision Is Nothing Then
                ' Without a precision attribute both boxes keep the values they already had.
                ' Setting the right precision raises numRightPrecision_ValueChanged, which updates
                ' the numeric box's decimal digits.
                numLeftPrecision.Value = objDecimalPrecision.LeftPrecision
                numRightPrecision.Value = objDecimalPrecision.RightPrecision

            Else
            End If

            'TRIGGER
            Dim objTrigger As TriggerAttribute = CType(Me.FieldDescriptor.Attributes.Item(FieldProperty.Trigger), TriggerAttribute)
            Dim objFocus As FocusAttribute = CType(Me.FieldDescriptor.Attributes.Item(FieldProperty.Focus), FocusAttribute)
            Dim objLostFocus As LostFocusAttribute = CType(Me.FieldDescriptor.Attributes.Item(FieldProperty.LostFocus), LostFocusAttribute)

        Catch ex As Exception
            ' show custom error message
            Throw
        End Try

    End Sub


    ''' <summary>
    ''' Writes the form back to the framework: True on success, False when validation fails or an
    ''' exception is caught. A new field is built first, as a company field without EntityDescriptor
    ''' or a sub-entity field otherwise, while an existing one may be renamed. Flags and existing
    ''' attributes are then copied from the controls and the pick list binding rewritten; when
    ''' HasChanges reports changes the field is saved again, converted if another type was picked,
    ''' and the schema refreshed.
    ''' </summary>
    Private Function SaveFieldChanges() As Boolean
        Try
            If Me.FieldDescriptor Is Nothing Then
                ' ********************************************************
                '   IF THE FIELD DOES NOT EXIST, THEN CREATE A NEW FIELD

                Dim strFieldName As String = Gallanex.Common.Utilities.Strings.StripInvalidCharacters(txtFieldName.Text, "")

                ' The check ignores case and uses the stripped name. With an entity named
                ' "Orders", a field typed as "orderstotal" is rejected. The check is skipped when
                ' EntityDescriptor is Nothing.
                If Not EntityDescriptor Is Nothing AndAlso strFieldName.ToUpper.StartsWith(EntityDescriptor.Name.ToUpper) Then
                    ' The message shows the raw text typed, while the check itself used the
                    ' stripped name.
                    MessageBox.Show("Field '" & txtFieldName.Text & "' cannot beging with the table name. Please use a different name.", "Gallanex.UI.Impact.v11", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return False
                End If

                If EntityDescriptor Is Nothing Then
                    ' The selected boxed FieldDataType goes through CByte before the cast back to
                    ' the enum. The stripped name is passed as both of the first two arguments.
                    Me.FieldDescriptor = New Act.Framework.Database.FieldDescriptor(strFieldName, strFieldName, Act.Framework.RecordType.Company, CType(CByte(uicboACTDataType.SelectedItem), Act.Framework.Database.FieldDataType))
                Else
                    ' ********************************************************
                    '  Create the field in the custom sub-entity
                    '
                    ' get the custom fields for the entity
                    Dim cCustomFields As _
                        Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = _
                        HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(EntityDescriptor)


                    ' get the field
                    Dim cField As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, cCustomFields)

                    ' exit sub if the field already exists
                    If Not cField Is Nothing Then
                        ' field already exists
                        MessageBox.Show("Field '" & txtFieldName.Text & "' already exists. Please use a different name.", "Gallanex.UI.Impact.v11", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        ' A field found by this alias blocks creation. The lookup uses the stripped
                        ' name.
                        Return False
                    End If

                    ' Email is passed as the enum constant; any other type goes through the same
                    ' CByte conversion as the company path and yields the selected value.
                    If uicboACTDataType.SelectedItem = Act.Framework.Database.FieldDataType.Email Then
                        Me.FieldDescriptor = New Act.Framework.Database.FieldDescriptor(strFieldName, strFieldName, EntityDescriptor, FieldDataType.Email)
                    Else
                        Me.FieldDescriptor = New Act.Framework.Database.FieldDescriptor(strFieldName, strFieldName, EntityDescriptor, CType(CByte(uicboACTDataType.SelectedItem), Act.Framework.Database.FieldDataType))
                    End If
                End If

            Else
                ' ********************************************************

                ' update field properties if it exists

                ' *********************************************************************
                If Not Me.FieldDescriptor.Name = Gallanex.Common.Utilities.Strings.StripInvalidCharacters(txtFieldName.Text, "") Then
                    ' Renames only when the stripped text differs from the current name, so an
                    ' unchanged name leaves Name untouched.
                    Me.FieldDescriptor.Name = Gallanex.Common.Utilities.Strings.StripInvalidCharacters(txtFieldName.Text, "")
                End If

            End If

            ' ************** 1. Field Name and Type Tab
            ' update the allow blank checkbox
            Me.FieldDescriptor.AllowEmpty = uiChkAllowBlank.Checked

            ' update the Generate History Checkbox
            Me.FieldDescriptor.IsTracked = uiChkGenerateHistory.Checked

            ' update the Primary Field Checkbox
            If Not Me.FieldDescriptor.RecordType = Act.Framework.RecordType.Groups AndAlso Me.FieldDescriptor.FieldDataType <> FieldDataType.Memo AndAlso _
                                    Me.FieldDescriptor.FieldDataType <> FieldDataType.Picture AndAlso _
                                     Me.FieldDescriptor.ColumnName <> "FULLNAME" Then
                ' Primary is written only where LoadField would enable the box, and never for
                ' group fields; a Memo field, for example, keeps its IsPrimary as it was.
                Me.FieldDescriptor.IsPrimary = uiChkPrimaryField.Checked
            End If

            ' ************** 2. Field Behavior Tab
            Me.FieldDescriptor.IsReadOnly = Not uichkAllowEditing.Checked

            ' ************** 3. Set Customize Tab
            ' save number of decimal places, for numeric field only
            If Me.FieldDescriptor.Attributes.Contains(FieldProperty.DecimalPrecision) Then
                ' Precision is saved only when the attribute already exists and the type is
                ' Currency or Decimal. Convert.ToInt32 rounds a fractional box value to the
                ' nearest integer, with ties to even.
                If Me.FieldDescriptor.FieldDataType = FieldDataType.Currency Or Me.FieldDescriptor.FieldDataType = FieldDataType.Decimal Then
                    Me.FieldDescriptor.Attributes.Item(FieldProperty.DecimalPrecision) = _
                    New DecimalPrecisionAttribute(Convert.ToInt32(numLeftPrecision.Value), Convert.ToInt32(numRightPrecision.Value))
                End If
            End If

            ' update default value if it exists
            If Me.FieldDescriptor.Attributes.Contains(FieldProperty.DefaultValue) Then
                If Me.FieldDescriptor.FieldDataType = FieldDataType.YesNo Then
                    ' With no logical choice selected, False is stored. Otherwise the selected
                    ' item's text decides: "True" in any case gives True, anything else gives
                    ' False.
                    If cboLogicalDefaultValue.SelectedItem Is Nothing Then
                        Me.FieldDescriptor.Attributes.Item(FieldProperty.DefaultValue) = New DefaultValueAttribute(False)
                    Else
                        Dim bReturn As Boolean = IIf(cboLogicalDefaultValue.SelectedItem.ToString.ToUpper = "TRUE", True, False)
                        Me.FieldDescriptor.Attributes.Item(FieldProperty.DefaultValue) = New DefaultValueAttribute(bReturn)
                    End If
                ElseIf Me.FieldDescriptor.FieldDataType = FieldDataType.Currency Then
                    ' DirectCast to Decimal requires the box's Value to hold a Decimal at run
                    ' time; otherwise the cast throws and the outer catch reports it.
                    Me.FieldDescriptor.Attributes.Item(FieldProperty.DefaultValue) = New DefaultValueAttribute(DirectCast(uitxtDefautlValueNumeric.Value, Decimal))
                ElseIf Me.FieldDescriptor.FieldDataType = FieldDataType.Decimal Then
                    Me.FieldDescriptor.Attributes.Item(FieldProperty.DefaultValue) = New DefaultValueAttribute(DirectCast(uitxtDefautlValueNumeric.Value, Decimal))
                ElseIf Me.FieldDescriptor.FieldDataType = FieldDataType.Number Then
                    ' Number defaults are stored as Integer. Convert.ToInt32 rounds with ties to
                    ' even, so 2.5 becomes 2 and 3.5 becomes 4.
                    Me.FieldDescriptor.Attributes.Item(FieldProperty.DefaultValue) = New DefaultValueAttribute(Convert.ToInt32(uitxtDefautlValueNumeric.Value))

                Else
                    Try
                        ' Any other type stores the combo's text as it stands, which may be one of
                        ' the placeholder tokens from PopulateDropDowns.
                        Me.FieldDescriptor.Attributes.Item(FieldProperty.DefaultValue) = New DefaultValueAttribute(uicboDefautlValue.Text)
                    Catch ex As Exception
                        ' A DefaultValueAttribute that cannot be built from the text stops the save
                        ' and is reported, so the field is not saved without its default value.
                        Dim strMsg As String = "" ' form cannot contain default value attribute
                        Throw
                    End Try
                End If
            End If

            ' update length value if it exists
            ' save length for character field
            If Me.FieldDescriptor.Attributes.Contains(FieldProperty.Length) Then

                ' The length is replaced only when it differs from the box. CInt rounds a
                ' fractional value with ties to even, and the stored attribute must be a
                ' LengthAttribute or the CType throws.
                If Not CType(Me.FieldDescriptor.Attributes.Item(FieldProperty.Length), LengthAttribute).Length = numFieldLength.Value Then
                    Me.FieldDescriptor.Attributes.Item(FieldProperty.Length) = New LengthAttribute(CInt(numFieldLength.Value))
                End If
            End If

            ' update mask value if it exists
            If Me.FieldDescriptor.Attributes.Contains(FieldProperty.Mask) Then
                ' An existing mask is always replaced, with an empty string when the box is
                ' cleared.
                Me.FieldDescriptor.Attributes.Item(FieldProperty.Mask) = New MaskAttribute(uitxtFieldFormat.Text)
            End If

            ' now save the new dropdown type
            If uiChkDropDown.Checked Then
                ' clear out the old bindings
                If Not Me.FieldDescriptor.Attributes.Item(FieldProperty.PickList) Is Nothing Then
                    ' remove the attribute thereby breaking the binding
                    Me.FieldDescriptor.Attributes.Item(FieldProperty.PickList) = PickListAttribute.None
                End If

                ' ********************************************************
                '  Both Regular Fileds and Sub-Entity Fields Go through here
                '    Create or get the existing field
                'Trigger based on this point every time is called it will try to create plus problems if the user changes basic info about the field
                ' like the name of the field and in the table it is allocated

                ' save the field
                HostFramework.Database.LockDatabase(Act.Framework.DatabaseLockReason.Configuration)
                ' This first save happens before the selected pick list attribute is set. That
                ' attribute reaches the database only through the second save below, which runs
                ' only when HasChanges reports changes.
                Try
                    HostFramework.Fields.Save(Me.FieldDescriptor)
                Finally
                    ' Runs in Finally, so a failed save still releases the configuration lock
                    ' before the exception reaches the outer catch.
                    HostFramework.Database.UnlockDatabase()
                End Try
                ' ********************************************************

                If uicboPickList.SelectedItem = "(none)" Then
                    ' clear out the old bindings
                    If Not Me.FieldDescriptor.Attributes.Item(FieldProperty.PickList) Is Nothing Then
                        ' remove the attribute thereby breaking the binding
                        Me.FieldDescriptor.Attributes.Item(FieldProperty.PickList) = PickListAttribute.None
                    End If
                Else
                    ' ********************************************************
                    '  get the picklist
                    Dim cpicklist As Act.Framework.PickLists.PickList = HostFramework.PickLists.GetPickList(uicboPickList.SelectedItem)
                    ' ********************************************************

                    ' save the picklist attributes
                    Me.FieldDescriptor.Attributes.Item(FieldProperty.PickList) = New PickListAttribute(cpicklist, uiChkLimitToList.Checked, uiChkMultiSelect.Checked, uiChkTypeAhead.Checked, uiChkShowDescription.Checked)
                End If
            Else
                ' clear out the old bindings
                If Not Me.FieldDescriptor.Attributes.Item(FieldProperty.PickList) Is Nothing Then
                    ' remove the attribute thereby breaking the binding
                    Me.FieldDescriptor.Attributes.Item(FieldProperty.PickList) = PickListAttribute.None
                End If
            End If

            ' ********************************************************
            '   Check if Attributes for  Triggers Exists

            If Me.FieldDescriptor.Attributes.Contains(FieldProperty.LostFocus) Then
            End If

            If Me.FieldDescriptor.Attributes.Contains(FieldProperty.Focus) Then
            End If

            If Me.FieldDescriptor.Attributes.Contains(FieldProperty.Trigger) Then
            End If


            ' The same Nothing-equals-empty rule applies here. A field saved without an alias gets
            ' the alias typed in the alias box, or its name when that box is empty; a field named
            ' Region then gets the alias Region.
            If FieldDescriptor.Alias = String.Empty Then
                If txtAlias.Text = String.Empty Then
                    FieldDescriptor.Alias = FieldDescriptor.Name
                Else
                    FieldDescriptor.Alias = txtAlias.Text
                End If
            End If

            ' Only a descriptor that reports changes is saved again; the wait cursor, suspended
            ' notifications and the configuration lock all bracket that save.
            If FieldDescriptor.HasChanges Then

                ' The previous cursor is kept so it can be put back after the schema refresh.
                Dim cWait As Cursor = Cursor.Current
                Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                ' Suspended before locking and resumed in the Finally, so the save and any
                ' conversion run with notifications off even if one of them throws.
                Act.Framework.Database.DescriptorBaseManager.SuspendNotification()

                ' ********************************************************
                '  Both Regular Fileds and Sub-Entity Fields Go through here
                '    Create or get the existing field
                'Trigger based on this point every time is called it will try to create plus problems if the user changes basic info about the field
                ' like the name of the field and in the table it is allocated

                ' save the field
                HostFramework.Database.LockDatabase(Act.Framework.DatabaseLockReason.Configuration)
                Try
                    HostFramework.Fields.Save(Me.FieldDescriptor)
                    ' ********************************************************

                    ' now if the user changed the data type, convert the table.
                    If Me.FieldDescriptor.FieldDataType <> uicboACTDataType.SelectedItem Then
                        HostFramework.Fields.Convert(Me.FieldDescriptor, CType(CByte(uicboACTDataType.SelectedItem), Act.Framework.Database.FieldDataType))
                    End If
                Finally
                    ' The configuration lock is released after the save and any type conversion, and
                    ' only then is the schema refreshed. The notifications suspended above resume.
                    HostFramework.Database.UnlockDatabase()
                    Act.Framework.Database.DescriptorBaseManager.ResumeNotification()
                End Try

                Me.HostFramework.Fields.RefreshSchema()


                Cursor.Current = cWait
            End If

            Return True

        Catch ex As NotImplementedException
            ' NotImplementedException has its own branch, but it shows the same message and
            ' returns the same False as any other failure.
            MessageBox.Show(ex.Message, "Gallanex.UI.Impact.v11", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Catch ex As Exception
            ' Any failure other than NotImplementedException is shown here and returns False, so
            ' uiBtnFinish_Click keeps the form open.
            MessageBox.Show(ex.Message, "Gallanex.UI.Impact.v11", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

        Return True

    End Function


    ''' <summary>
    ''' Shows panel 1 and sets the Back and Next buttons once the form loads, because the
    ''' constructors do not call UpdatePanels.
    ''' </summary>
    Private Sub frmFieldLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        UpdatePanels()

    End Sub

    ''' <summary>
    ''' Steps back one panel, skipping panel 2 when the drop-down box is unchecked, then one more
    ''' for Address, Date, DateTime, Email, Memo, Phone, Picture and Time. Example: on panel 3 with
    ''' a Date field and the box checked, 3 becomes 2, then 1. Results below 1 are clamped by
    ''' UpdatePanels.
    ''' </summary>
    Private Sub uiBtnBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnBack.Click

        _iCurrentPanel = _iCurrentPanel - 1
        If _iCurrentPanel = 2 Then
            If uiChkDropDown.Checked Then
            Else
                _iCurrentPanel = _iCurrentPanel - 1
            End If
        End If

        ' VB Select Case does not fall through, so the empty cases leave the panel unchanged and
        ' only the eight listed types step again.
        Select Case uicboACTDataType.SelectedItem

            Case Act.Framework.Database.FieldDataType.Address
                _iCurrentPanel = _iCurrentPanel - 1
            Case Act.Framework.Database.FieldDataType.AnnualEvent
            Case Act.Framework.Database.FieldDataType.Character
            Case Act.Framework.Database.FieldDataType.Currency
            Case Act.Framework.Database.FieldDataType.Date
                _iCurrentPanel = _iCurrentPanel - 1
            Case Act.Framework.Database.FieldDataType.DateTime
                _iCurrentPanel = _iCurrentPanel - 1
            Case Act.Framework.Database.FieldDataType.Decimal
            Case Act.Framework.Database.FieldDataType.Email
                _iCurrentPanel = _iCurrentPanel - 1
            Case Act.Framework.Database.FieldDataType.InitialCaps
            Case Act.Framework.Database.FieldDataType.Lowercase
            Case Act.Framework.Database.FieldDataType.Memo
                _iCurrentPanel = _iCurrentPanel - 1
            Case Act.Framework.Database.FieldDataType.Number
            Case Act.Framework.Database.FieldDataType.Phone
                _iCurrentPanel = _iCurrentPanel - 1
            Case Act.Framework.Database.FieldDataType.Picture
                _iCurrentPanel = _iCurrentPanel - 1
            Case Act.Framework.Database.FieldDataType.Time
                _iCurrentPanel = _iCurrentPanel - 1
            Case Act.Framework.Database.FieldDataType.Url
            Case Act.Framework.Database.FieldDataType.Uppercase
            Case Act.Framework.Database.FieldDataType.YesNo
        End Select

        UpdatePanels()

    End Sub

    ''' <summary>
    ''' Mirrors uiBtnBack_Click: one step forward, skipping panel 2 when the drop-down box is
    ''' unchecked, and one more for the same eight types. Example: from panel 1 with a Phone field
    ''' and the box checked, 1 becomes 2, then 3; with the box unchecked it becomes 3, then 4, which
    ''' UpdatePanels clamps to 3.
    ''' </summary>
    Private Sub uiBtnNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnNext.Click

        _iCurrentPanel = _iCurrentPanel + 1
        If _iCurrentPanel = 2 Then
            If uiChkDropDown.Checked Then
            Else
                _iCurrentPanel = _iCurrentPanel + 1
            End If
        End If

        Select Case uicboACTDataType.SelectedItem

            Case Act.Framework.Database.FieldDataType.Address
                _iCurrentPanel = _iCurrentPanel + 1
            Case Act.Framework.Database.FieldDataType.AnnualEvent
            Case Act.Framework.Database.FieldDataType.Character
            Case Act.Framework.Database.FieldDataType.Currency
            Case Act.Framework.Database.FieldDataType.Date
                _iCurrentPanel = _iCurrentPanel + 1
            Case Act.Framework.Database.FieldDataType.DateTime
                _iCurrentPanel = _iCurrentPanel + 1
            Case Act.Framework.Database.FieldDataType.Decimal
            Case Act.Framework.Database.FieldDataType.Email
                _iCurrentPanel = _iCurrentPanel + 1
            Case Act.Framework.Database.FieldDataType.InitialCaps
            Case Act.Framework.Database.FieldDataType.Lowercase
            Case Act.Framework.Database.FieldDataType.Memo
                _iCurrentPanel = _iCurrentPanel + 1
            Case Act.Framework.Database.FieldDataType.Number
            Case Act.Framework.Database.FieldDataType.Phone
                _iCurrentPanel = _iCurrentPanel + 1
            Case Act.Framework.Database.FieldDataType.Picture
                _iCurrentPanel = _iCurrentPanel + 1
            Case Act.Framework.Database.FieldDataType.Time
                _iCurrentPanel = _iCurrentPanel + 1
            Case Act.Framework.Database.FieldDataType.Url
            Case Act.Framework.Database.FieldDataType.Uppercase
            Case Act.Framework.Database.FieldDataType.YesNo
        End Select

        UpdatePanels()

    End Sub

    ''' <summary>
    ''' Clamps _iCurrentPanel, enables Back and Next from it, brings the matching panel to the front
    ''' and, on panel 3, shows only the customize controls and trigger groups that fit the selected
    ''' type. Runs on load and after each Back or Next.
    ''' </summary>
    Private Sub UpdatePanels()

        ' Absorbs the extra steps Back and Next take: 4 from Next becomes 3, and 0 from Back
        ' becomes 1.
        If _iCurrentPanel > _iPanelCount Then _iCurrentPanel = _iPanelCount
        If _iCurrentPanel < 1 Then _iCurrentPanel = 1

        uiBtnBack.Enabled = _iCurrentPanel > 1
        uiBtnNext.Enabled = _iCurrentPanel < _iPanelCount

        ' All panels fill the same area, so BringToFront alone decides which one is seen.
        pnl1FieldName.Dock = DockStyle.Fill
        pnl2Behavior.Dock = DockStyle.Fill
        pnl3Customize.Dock = DockStyle.Fill
        pnl4Triggers.Dock = DockStyle.Fill

        Select Case _iCurrentPanel
            Case Is = 1
                pnl1FieldName.BringToFront()
            Case Is = 2
                pnl2Behavior.BringToFront()
            Case Is = 3
                pnl3Customize.BringToFront()

        End Select

        ' Every customize control is hidden first, so each case lists only what to show. A type
        ' with an empty case, such as Date or Email, shows none of them, since cases do not fall
        ' through.
        If _iCurrentPanel = 3 Then
            cboLogicalDefaultValue.Visible = False
            uilblDefautlValue.Visible = False
            uicboDefautlValue.Visible = False
            uilblFieldFormat.Visible = False
            uitxtFieldFormat.Visible = False

            lblFieldLength.Visible = False
            numFieldLength.Visible = False

            uilblDefautlValueNumeric.Visible = False
            uitxtDefautlValueNumeric.Visible = False

            lblLeftPrecision.Visible = False
            numLeftPrecision.Visible = False

            lblRightPrecision.Visible = False
            numRightPrecision.Visible = False

            Select Case uicboACTDataType.SelectedItem

                Case Act.Framework.Database.FieldDataType.Address

                Case Act.Framework.Database.FieldDataType.AnnualEvent
                Case Act.Framework.Database.FieldDataType.Character

                    uilblDefautlValue.Visible = True
                    uicboDefautlValue.Visible = True

                    uilblFieldFormat.Visible = True
                    uitxtFieldFormat.Visible = True


                    lblFieldLength.Visible = True
                    numFieldLength.Visible = True

                ' Currency fixes two decimal digits for the numeric default, Decimal takes its
                ' digit count from numRightPrecision, and Number uses none.
                Case Act.Framework.Database.FieldDataType.Currency

                    uilblDefautlValueNumeric.Visible = True
                    uitxtDefautlValueNumeric.Visible = True
                    uitxtDefautlValueNumeric.DecimalDigits = 2

                    lblLeftPrecision.Visible = True
                    numLeftPrecision.Visible = True

                    lblRightPrecision.Visible = True
                    numRightPrecision.Visible = True

                Case Act.Framework.Database.FieldDataType.Date
                Case Act.Framework.Database.FieldDataType.DateTime
                Case Act.Framework.Database.FieldDataType.Decimal

                    uilblDefautlValueNumeric.Visible = True
                    uitxtDefautlValueNumeric.Visible = True
                    uitxtDefautlValueNumeric.DecimalDigits = CInt(numRightPrecision.Value)

                    lblLeftPrecision.Visible = True
                    numLeftPrecision.Visible = True

                    lblRightPrecision.Visible = True
                    numRightPrecision.Visible = True

                Case Act.Framework.Database.FieldDataType.Email
                Case Act.Framework.Database.FieldDataType.InitialCaps

                    uilblDefautlValue.Visible = True
                    uicboDefautlValue.Visible = True

                    uilblFieldFormat.Visible = True
                    uitxtFieldFormat.Visible = True


                    lblFieldLength.Visible = True
                    numFieldLength.Visible = True

                Case Act.Framework.Database.FieldDataType.Lowercase

                    uilblDefautlValue.Visible = True
                    uicboDefautlValue.Visible = True

                    uilblFieldFormat.Visible = True
                    uitxtFieldFormat.Visible = True


                    lblFieldLength.Visible = True
                    numFieldLength.Visible = True

                Case Act.Framework.Database.FieldDataType.Memo
                Case Act.Framework.Database.FieldDataType.Number

                    uilblDefautlValueNumeric.Visible = True
                    uitxtDefautlValueNumeric.Visible = True
                    uitxtDefautlValueNumeric.DecimalDigits = 0

                Case Act.Framework.Database.FieldDataType.Phone
                Case Act.Framework.Database.FieldDataType.Picture
                Case Act.Framework.Database.FieldDataType.Time
                Case Act.Framework.Database.FieldDataType.Url

                    uilblDefautlValue.Visible = True
                    uicboDefautlValue.Visible = True

                    uilblFieldFormat.Visible = True
                    uitxtFieldFormat.Visible = True


                    lblFieldLength.Visible = True
                    numFieldLength.Visible = True

                Case Act.Framework.Database.FieldDataType.Uppercase

                    uilblDefautlValue.Visible = True
                    uicboDefautlValue.Visible = True

                    uilblFieldFormat.Visible = True
                    uitxtFieldFormat.Visible = True


                    lblFieldLength.Visible = True
                    numFieldLength.Visible = True

                ' Yes/No pairs the shared default value label with the logical combo instead of
                ' the text combo; SaveFieldChanges reads the value from cboLogicalDefaultValue.
                Case Act.Framework.Database.FieldDataType.YesNo

                    uilblDefautlValue.Visible = True
                    cboLogicalDefaultValue.Visible = True
            End Select

        End If


        ' On panel 3 all three trigger groups are shown, except that Picture hides groups 2 and 3;
        ' on other panels their visibility is left as it was.
        If _iCurrentPanel = 3 Then

            gbTrigger1.Visible = True
            gbTrigger2.Visible = True
            gbTrigger3.Visible = True

            Select Case uicboACTDataType.SelectedItem

                Case Act.Framework.Database.FieldDataType.Picture
                    gbTrigger2.Visible = False
                    gbTrigger3.Visible = False
                Case Else

            End Select
        End If


    End Sub

    ''' <summary>
    ''' sender is read through late binding, so the pick list combo and both buttons simply follow
    ''' the box's checked state.
    ''' </summary>
    Private Sub uiChkDropDown_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiChkDropDown.CheckedChanged
        uicboPickList.Enabled = sender.checked
        btnDropdownEdit.Enabled = sender.checked
        btnDropdownCreate.Enabled = sender.checked
    End Sub

    ''' <summary>
    ''' Closes with OK only when SaveFieldChanges returns True. Each False path has already shown a
    ''' message, and the form stays open for correction.
    ''' </summary>
    Private Sub uiBtnFinish_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnFinish.Click

        If SaveFieldChanges() Then

            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()

        End If

    End Sub

    ''' <summary>
    ''' Keeps the numeric default box's decimal digits equal to the right precision, including when
    ''' LoadField sets it. UpdatePanels overrides this for Currency (2) and Number (0) when panel 3
    ''' is shown.
    ''' </summary>
    Private Sub numRightPrecision_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numRightPrecision.ValueChanged
        uitxtDefautlValueNumeric.DecimalDigits = CInt(numRightPrecision.Value)
    End Sub

    ''' <summary>
    ''' Opens the pick list editor for a new list. On OK it rebuilds the combo with "(none)",
    ''' "Employees/Users", then each list, filtered by CanBindTo when a descriptor exists and
    ''' unfiltered for a new field. The earlier selection is put back, so the new list is not
    ''' selected for the user. Errors are logged, not shown.
    ''' </summary>
    Private Sub btnDropdownCreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDropdownCreate.Click
        ' create a new pick list.

        Try
            ' ************************************************************************************************
            Dim cpicklistEditor As New frmPickListEditor(HostFramework, Nothing, String.Empty, True)


            If cpicklistEditor.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' update the value in the list.

                Dim cpicklist As Object = uicboPickList.SelectedItem

                uicboPickList.Items.Clear()
                uicboPickList.Items.Add("(none)")
                uicboPickList.Items.Add("Employees/Users")

                For Each oPickList In HostFramework.PickLists.GetPickLists
                    ' A new field has no descriptor to ask CanBindTo, so every list is offered, as
                    ' in LoadFieldNew.
                    If Not FieldDescriptor Is Nothing Then
                        ' add to pick list only if field can bind to it
                        If Me.FieldDescriptor.CanBindTo(oPickList.Type) Then uicboPickList.Items.Add(oPickList.Name)

                    Else
                        uicboPickList.Items.Add(oPickList.Name)
                    End If
                Next
                ' ***********************************************************************************************

                uicboPickList.SelectedItem = cpicklist
            End If
            ' ShowDialog does not dispose a modal form, so the editor is disposed explicitly here.
            cpicklistEditor.Dispose()

            ' ***********************************************************************************************
        Catch ex As Exception
            ' ***********************************************************************************************
            '    Log this error        ' ***********************************************************************************************
            Gallanex.Common.Utilities.LogError.Write(ex, "btnDropdownCreate_Click")
        End Try

    End Sub

    ''' <summary>
    ''' Edits the list named by the combo text; when the lookup yields Nothing, for example with
    ''' "(none)" shown, a warning is shown instead. On OK the combo is rebuilt as in
    ''' btnDropdownCreate_Click and the earlier selection restored by value, so if the list was
    ''' renamed its old name has no entry to match.
    ''' </summary>
    Private Sub btnDropdownEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDropdownEdit.Click
        Try
            ' ************************************************************************************************

            Dim cpicklist As Act.Framework.PickLists.PickList = Nothing
            ' The lookup uses the displayed text, so the framework is asked for a pick list with
            ' that name.
            cpicklist = HostFramework.PickLists.GetPickList(uicboPickList.Text)
            ' make sure pick list exists
            If Not cpicklist Is Nothing Then


                Dim cpicklistEditor As New frmPickListEditor(HostFramework, cpicklist, String.Empty, False)


                If cpicklistEditor.ShowDialog = Windows.Forms.DialogResult.OK Then


                    Dim string1 As Object = uicboPickList.SelectedItem


                    uicboPickList.Items.Clear()
                    uicboPickList.Items.Add("(none)")
                    uicboPickList.Items.Add("Employees/Users")

                    ' refresh the list of pick lists and select the edited list
                    For Each oPickList In HostFramework.PickLists.GetPickLists
                        If Not FieldDescriptor Is Nothing Then
                            ' add to pick list only if field can bind to it
                            If Me.FieldDescriptor.CanBindTo(oPickList.Type) Then uicboPickList.Items.Add(oPickList.Name)

                        Else
                            uicboPickList.Items.Add(oPickList.Name)

                        End If
                    Next

                    uicboPickList.SelectedItem = string1

                End If
                cpicklistEditor.Dispose()


            Else

                ' show an error message
                MessageBox.Show("There is no pick list attached to the field.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            ' ************************************************************************************************
        Catch ex As Exception
            ' ************************************************************************************************
            '   Log this error
            ' ************************************************************************************************
            Gallanex.Common.Utilities.LogError.Write(ex, "btnDropdownEdit_Click")
        End Try
    End Sub

End Class
