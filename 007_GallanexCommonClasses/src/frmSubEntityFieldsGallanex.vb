' Runs a wizard-style dialog that creates a new field on a custom sub-entity, or edits an existing
' one, through the host ACT framework. Each constructor stores the framework and descriptors,
' fills the data-type and default-value lists, and then loads either the given FieldDescriptor or
' a set of new-field defaults into the controls. Back and Next move a shared page counter across
' three panels, skipping pages depending on the pick-list checkbox and the selected data type.
' UpdatePanels then shows the matching panel and the type-specific controls. Finish calls
' SaveFieldChanges, which builds or updates the descriptor from the controls, saves it under a
' schema lock, converts the data type if it changed, and closes the dialog with OK only when the
' save succeeds.
Imports Act.Framework
Imports Act.Framework.Database
Imports Act.Framework.CustomEntities
Imports Act.Framework.PickLists

''' <summary>
''' Every framework lookup goes through HostFramework, so it must be set before PopulateDropDowns,
''' LoadField or LoadFieldNew run. Both constructors set it first for that reason.
''' </summary>
Public Class frmSubEntityFieldsGallanex

    ''' <summary>
    ''' Holds the current wizard page, counted from 1. The Back and Next handlers change it, and
    ''' UpdatePanels clamps it to the range 1 to _iPanelCount before it picks a panel.
    ''' </summary>
    Private _iCurrentPanel As Integer = 1
    ''' <summary>
    ''' Sets the upper bound for page navigation. UpdatePanels brings forward only panels 1 to 3,
    ''' even though it docks a fourth panel.
    ''' </summary>
    Private _iPanelCount As Integer = 3
    ''' <summary>
    ''' When this is Nothing, the form treats the field as new, and SaveFieldChanges creates the
    ''' descriptor on Finish.
    ''' </summary>
    Private _FieldDescriptor As FieldDescriptor
    Private _CustomFieldDescriptor As CustomEntityFieldDescriptor
    Private _HostFramework As ActFramework
    Private _EntityDescriptor As CustomEntityDescriptor

    Public Property EntityDescriptor() As CustomEntityDescriptor
        Get
            Return _EntityDescriptor
        End Get
        Set(ByVal value As CustomEntityDescriptor)
            _EntityDescriptor = value
        End Set
    End Property

    Public Property FieldDescriptor() As FieldDescriptor
        Get
            Return _FieldDescriptor
        End Get
        Set(ByVal value As FieldDescriptor)
            _FieldDescriptor = value
        End Set
    End Property

    Public Property CustomFieldDescriptor() As CustomEntityFieldDescriptor
        Get
            Return _CustomFieldDescriptor
        End Get
        Set(ByVal value As CustomEntityFieldDescriptor)
            _CustomFieldDescriptor = value
        End Set
    End Property

    ''' <summary>
    ''' Hides the framework reference from the designer's property grid, since it is only supplied
    ''' at run time.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public Property HostFramework() As ActFramework
        Get
            Return _HostFramework
        End Get
        Set(ByVal value As ActFramework)
            _HostFramework = value
        End Set
    End Property

    ''' <summary>
    ''' Adds a preferred data type and name for a new field to the other constructor's behavior.
    ''' These two values are applied only when FieldDescriptor is Nothing.
    ''' </summary>
    Public Sub New(ByVal HostFramework As ActFramework,
            ByVal EntityDescriptor As CustomEntityDescriptor,
            ByVal FieldDescriptor As FieldDescriptor,
            ByVal DefaultFieldDataType As FieldDataType, ByVal DefaultFieldName As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Me.HostFramework = HostFramework
        Me.FieldDescriptor = FieldDescriptor
        Me.EntityDescriptor = EntityDescriptor

        ' The list population and the field loading each have their own Try, so a failure while
        ' filling the lists still lets the field load. Errors from either stage appear as a
        ' message box instead of aborting construction.
        Try

            ' populate picklists
            '
            PopulateDropDowns()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Gallanex.Common.Classes", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Try

            If Not Me.FieldDescriptor Is Nothing Then
                LoadField()
            Else
                LoadFieldNew()
                ' Runs after LoadFieldNew, so it overrides that method's selection of index 1 with
                ' the caller's data type.
                uicboACTDataType.SelectedItem = DefaultFieldDataType
                ' If DefaultFieldName is Nothing, the ToString call throws, and the Catch below
                ' reports the error.
                txtFieldName.Text = DefaultFieldName.ToString
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Gallanex.Common.Classes", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' A new field created through this overload keeps LoadFieldNew's defaults, which means the
    ''' Character type and a length of 128.
    ''' </summary>
    Public Sub New(ByVal HostFramework As ActFramework,
        ByVal cEntityDescriptor As CustomEntityDescriptor,
        ByVal cFieldDescriptor As FieldDescriptor)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostFramework = HostFramework
        FieldDescriptor = cFieldDescriptor
        EntityDescriptor = cEntityDescriptor

        Try

            ' populate picklists
            '
            PopulateDropDowns()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Gallanex.Common.Classes", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Try

            If Not FieldDescriptor Is Nothing Then
                LoadField()
            Else
                LoadFieldNew()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Gallanex.Common.Classes", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the data-type combo with the FieldDataType values in a fixed order, then builds the
    ''' default-value list from contact, company and group field tokens.
    ''' </summary>
    Public Sub PopulateDropDowns()

        ' data type dropdown
        uicboACTDataType.Items.Clear()
        ' The position of each item matters: AnnualEvent sits at index 0 and Character at index 1,
        ' which is what LoadFieldNew's SelectedIndex = 1 relies on.
        uicboACTDataType.Items.Add(FieldDataType.AnnualEvent)
        uicboACTDataType.Items.Add(FieldDataType.Character)
        uicboACTDataType.Items.Add(FieldDataType.Currency)
        uicboACTDataType.Items.Add(FieldDataType.Date)
        uicboACTDataType.Items.Add(FieldDataType.DateTime)
        uicboACTDataType.Items.Add(FieldDataType.Decimal)
        uicboACTDataType.Items.Add(FieldDataType.Email)
        uicboACTDataType.Items.Add(FieldDataType.InitialCaps)
        uicboACTDataType.Items.Add(FieldDataType.Memo)
        uicboACTDataType.Items.Add(FieldDataType.Number)
        uicboACTDataType.Items.Add(FieldDataType.Percent)
        uicboACTDataType.Items.Add(FieldDataType.Phone)
        uicboACTDataType.Items.Add(FieldDataType.Picture)
        uicboACTDataType.Items.Add(FieldDataType.Time)
        uicboACTDataType.Items.Add(FieldDataType.URL)
        uicboACTDataType.Items.Add(FieldDataType.Uppercase)
        uicboACTDataType.Items.Add(FieldDataType.YesNo)

        ' Each list is sorted on its own, so the default-value combo shows the contact tokens,
        ' then the company tokens, then the group tokens, each block in alphabetical order, rather
        ' than one merged sort.
        Dim DependantPickListDictionary As New ArrayList
        Dim ContactPickListDictionary As New ArrayList
        Dim CompanyPickListDictionary As New ArrayList
        Dim GLAccountsPickListDictionary As New ArrayList

        ' Default value
        uicboDefautlValue.Items.Clear()

        ' Any exception here is swallowed, so the default-value combo can end up partly filled.
        ' The data-type combo is filled before this point and is not affected.
        Try

            ' Build list of fields for the Default dropdown list
            For Each cField As Act.Framework.Contacts.ContactFieldDescriptor In HostFramework.Contacts.GetContactFieldDescriptors
                ' Builds a token in the form "<TBL_CONTACT.name>", using the alias unless it is
                ' empty. VB's "= Nothing" test on a string matches both Nothing and "". For
                ' example, a field with no alias and the display name City gives
                ' "<TBL_CONTACT.City>".
                DependantPickListDictionary.Add("<TBL_CONTACT." + IIf(cField.Alias = Nothing, cField.DisplayName, cField.Alias) + ">")
            Next

            For Each cField As Act.Framework.Companies.CompanyFieldDescriptor In HostFramework.Companies.GetCompanyFieldDescriptors
                ContactPickListDictionary.Add("<TBL_COMPANY." + IIf(cField.Alias = Nothing, cField.DisplayName, cField.Alias) + ">")
            Next

            For Each cField As Act.Framework.Groups.GroupFieldDescriptor In HostFramework.Groups.GetGroupFieldDescriptors
                CompanyPickListDictionary.Add("<TBL_GROUP." + IIf(cField.Alias = Nothing, cField.DisplayName, cField.Alias) + ">")
            Next

            DependantPickListDictionary.Sort()

            ContactPickListDictionary.Sort()
            CompanyPickListDictionary.Sort()
            GLAccountsPickListDictionary.Sort()

            ' A blank first entry lets the user pick "no default" from the list.
            uicboDefautlValue.Items.Add("")
            For Each p In DependantPickListDictionary
                uicboDefautlValue.Items.Add(p.ToString)
            Next

            For Each p In ContactPickListDictionary
                uicboDefautlValue.Items.Add(p.ToString)
            Next

            For Each p In CompanyPickListDictionary
                uicboDefautlValue.Items.Add(p.ToString)
            Next

            For Each p In GLAccountsPickListDictionary
                uicboDefautlValue.Items.Add(p.ToString)
            Next


        Catch ex As Exception


        End Try
    End Sub

    ''' <summary>
    ''' Resets every control to a new field's state: the Character type, blanks allowed, no history,
    ''' no primary flag, no pick list, editing allowed, and a length of 128.
    ''' </summary>
    Public Sub LoadFieldNew()
        Try
            uicboACTDataType.SelectedIndex = 1
            uiChkAllowBlank.Checked = True
            uiChkGenerateHistory.Checked = False
            ' A new field is never offered as primary here. Only LoadField can enable this
            ' checkbox, after it checks the existing field's type and column.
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

            ' for the new field we set the picklist to (none) by default
            uicboPickList.Items.Clear()
            uicboPickList.Items.Add("(none)")
            uicboPickList.Items.Add("Employees/Users")

            For Each cPickList In HostFramework.PickLists.GetPickLists
                uicboPickList.Items.Add(cPickList.Name)
            Next

            ' With the two fixed entries above, the count is at least two at this point, so the
            ' pick-list controls end up enabled with "(none)" selected.
            If uicboPickList.Items.Count = 0 Then
                uicboPickList.SelectedItem = "(none)"
                uicboPickList.Enabled = False
                btnDropdownEdit.Enabled = False
                btnDropdownCreate.Enabled = False
                uiChkDropDown.Enabled = False
            Else
                uicboPickList.SelectedItem = "(none)"
                uicboPickList.Enabled = True
                btnDropdownEdit.Enabled = True
                btnDropdownCreate.Enabled = True
                uiChkDropDown.Enabled = True
            End If

            uichkAllowEditing.Checked = True
            numFieldLength.Value = 128
        Catch ex As Exception
            ' Rethrows so that the calling constructor's Catch shows the message.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Copies an existing FieldDescriptor into the controls. It requires both FieldDescriptor and
    ''' HostFramework to be set. Exceptions go up to the constructor.
    ''' </summary>
    Public Sub LoadField()
        Try
            txtFieldName.Text = FieldDescriptor.Name

            If FieldDescriptor.Alias = Nothing Then
                ' we only allow user to add aliases and not rename/change existing ones
                ' they might breal existing reports or automation or product functionality
                ' that depends on the alias
                txtAlias.Text = String.Empty
                txtAlias.Enabled = True
            Else
                txtAlias.Text = FieldDescriptor.Alias
                txtAlias.Enabled = False
            End If

            ' Selecting the enum value works because PopulateDropDowns added the same
            ' FieldDataType values as items.
            uicboACTDataType.SelectedItem = FieldDescriptor.FieldDataType

            uiChkAllowBlank.Checked = FieldDescriptor.AllowEmpty
            uiChkGenerateHistory.Checked = FieldDescriptor.IsTracked

            ' The primary-field option is offered unless the field is Number or Picture, or its
            ' column is FULLNAME. SaveFieldChanges applies the same rule, plus a sub-entity record
            ' type check, before it writes IsPrimary.
            If Not (FieldDescriptor.FieldDataType = Database.FieldDataType.Number OrElse FieldDescriptor.FieldDataType = Database.FieldDataType.Picture _
                OrElse FieldDescriptor.ColumnName = "FULLNAME") Then
                uiChkPrimaryField.Enabled = True
                uiChkPrimaryField.Checked = FieldDescriptor.IsPrimary
            Else
                uiChkPrimaryField.Enabled = False
                uiChkPrimaryField.Checked = False

            End If

            ' special case: allow custom selection for Picklist controls
            uiChkDropDown.Enabled = FieldDescriptor.IsBindingSupported
            ' Controls whether pick-list binding is allowed at all. The bound-list branch below
            ' can enable these controls again.
            uicboPickList.Enabled = FieldDescriptor.IsBindingSupported
            btnDropdownEdit.Enabled = FieldDescriptor.IsBindingSupported
            btnDropdownCreate.Enabled = FieldDescriptor.IsBindingSupported

            ' Unlike LoadFieldNew, this list has no "Employees/Users" entry, and it holds only the
            ' lists whose type the field can bind to.
            uicboPickList.Items.Clear()
            uicboPickList.Items.Add("(none)")

            ' A list named here but failing CanBindTo is left out, so a stored binding to it could
            ' not be selected further down.
            For Each cPickList In HostFramework.PickLists.GetPickLists
                If FieldDescriptor.CanBindTo(cPickList.Type) Then
                    uicboPickList.Items.Add(cPickList.Name)
                End If
            Next

            ' set the pick list is applicable
            If uicboPickList.Items.Count <= 1 Then
                ' A count of one means only "(none)" is present, so no list can be shown as bound.
                uicboPickList.SelectedItem = "(none)"
            ElseIf FieldDescriptor.Attributes.Contains(FieldProperty.PickList) Then
                ' get the picklist for the field
                ' create the picklist object if needed
                Dim cSelText As PickListAttribute = FieldDescriptor.Attributes(FieldProperty.PickList)

                ' hold the picklist
                Dim cPickList As PickList = Nothing

                ' only load the ones we have to
                If cSelText.PickListID <> Guid.Empty Then
                    ' An empty GUID in the stored attribute means no list is bound, so the
                    ' framework is not queried.
                    cPickList = HostFramework.PickLists.GetPickList(cSelText.PickListID)
                End If

                ' set the drop down to record
                If Not cPickList Is Nothing Then
                    ' Selects the list by its name, which matches the names added from
                    ' GetPickLists above. This branch turns the pick-list controls back on even
                    ' when IsBindingSupported disabled them, and it copies the four stored display
                    ' flags.
                    uicboPickList.SelectedItem = HostFramework.PickLists.GetPickList(CType(FieldDescriptor.Attributes(FieldProperty.PickList), PickListAttribute).PickListID).Name
                    uicboPickList.Enabled = True
                    btnDropdownEdit.Enabled = True
                    btnDropdownCreate.Enabled = True
                    uiChkDropDown.Checked = True
                    uiChkDropDown.Enabled = True
                    uiChkLimitToList.Checked = cSelText.IsLimitToList
                    uiChkMultiSelect.Checked = cSelText.IsMultiSelect
                    uiChkShowDescription.Checked = cSelText.ShowDescription
                    uiChkTypeAhead.Checked = cSelText.IsTypeAhead
                Else
                    uicboPickList.SelectedItem = "(none)"
                End If
            Else
                uicboPickList.SelectedItem = "(none)"
            End If

            ' The checkbox shows the inverse of IsReadOnly, and SaveFieldChanges inverts it back.
            uichkAllowEditing.Checked = Not FieldDescriptor.IsReadOnly

            ' Default Value
            '
            Dim mDefaultValue As DefaultValueAttribute = FieldDescriptor.Attributes(FieldProperty.DefaultValue)
            ' If the lookup yields Nothing, the default-value text box is cleared instead.
            If Not mDefaultValue Is Nothing Then
                '
                ' set the default value
                uicboDefautlValue.Text = mDefaultValue.DefaultValue

                ' A Yes/No default is matched case-insensitively against "TRUE", so the logical
                ' combo must list its true entry at index 0. For example, "True" becomes "TRUE"
                ' and selects index 0, while any other value selects index 1.
                If FieldDescriptor.FieldDataType = Database.FieldDataType.YesNo Then
                    If mDefaultValue.DefaultValue.ToString.ToUpper = "TRUE" Then
                        cboLogicalDefaultValue.SelectedIndex = 0
                    Else
                        cboLogicalDefaultValue.SelectedIndex = 1
                    End If
                ElseIf FieldDescriptor.FieldDataType = Database.FieldDataType.Currency Then
                    ' Currency, Decimal and Percent defaults go into the numeric box. UpdatePanels
                    ' shows that box instead of the text combo for these types.
                    uitxtDefautlValueNumeric.Value = mDefaultValue.DefaultValue
                ElseIf FieldDescriptor.FieldDataType = Database.FieldDataType.Decimal Then
                    uitxtDefautlValueNumeric.Value = mDefaultValue.DefaultValue
                ElseIf FieldDescriptor.FieldDataType = Database.FieldDataType.Percent Then
                    uitxtDefautlValueNumeric.Value = mDefaultValue.DefaultValue
                Else
                    uicboDefautlValue.Text = mDefaultValue.DefaultValue
                End If
            Else
                uicboDefautlValue.Text = String.Empty
            End If

            If FieldDescriptor.Attributes.Contains(FieldProperty.DefaultValue) Then
            End If

            '
            ' Mask
            Dim mMask As MaskAttribute = FieldDescriptor.Attributes(FieldProperty.Mask)
            If Not mMask Is Nothing Then
                ' The field format box reflects the Mask attribute and is blank when there is
                ' none.
                uitxtFieldFormat.Text = mMask.Mask
            Else
                uitxtFieldFormat.Text = ""
            End If

            '
            ' Length
            Dim mLength As LengthAttribute = FieldDescriptor.Attributes(FieldProperty.Length)
            If Not mLength Is Nothing Then
                ' A field without a Length attribute shows 0 instead of the new-field default of
                ' 128.
                numFieldLength.Value = mLength.Length
            Else
                numFieldLength.Value = 0
            End If

            '
            ' new precision items
            Dim mPrecision As DecimalPrecisionAttribute = FieldDescriptor.Attributes(FieldProperty.Precision)
            ' Without a Precision attribute, the two precision boxes keep their current values.
            If Not mPrecision Is Nothing Then
                numLeftPrecision.Value = mPrecision.LeftPrecision
                numRightPrecision.Value = mPrecision.RightPrecision

            Else
            End If

            '
            ' Triggers
            Dim mTrigger As TriggerAttribute = FieldDescriptor.Attributes(FieldProperty.Trigger)
            Dim mFocus As FocusAttribute = FieldDescriptor.Attributes(FieldProperty.Focus)
            Dim mLostFocus As LostFocusAttribute = FieldDescriptor.Attributes(FieldProperty.LostFocus)

        Catch ex As Exception
            ' Rethrows so that the constructor reports the failure in a message box.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when the field was saved or there was nothing to save. It returns False to keep
    ''' the dialog open, either after the duplicate-name warning or after any exception.
    ''' </summary>
    Private Function SaveFieldChanges() As Boolean
        Try

            ' add/update the field
            '
            If FieldDescriptor Is Nothing Then
                ' field already exists?
                Dim mEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(EntityDescriptor)
                ' Duplicates are detected by looking up the stripped name as an alias. Returning
                ' False leaves the dialog open so the name can be changed.
                Dim cCheckField As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(Gallanex.Common.Utilities.Strings.StripInvalidCharacters(txtFieldName.Text, ""), mEntityManager)
                ' The duplicate check runs only for new fields. Renaming an existing field is not
                ' checked here.
                If Not cCheckField Is Nothing Then
                    MessageBox.Show("Field '" & txtFieldName.Text & "' already exists. Please use a different name.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return False
                End If

                ' Both the column name and the display name come from the stripped text. For a new
                ' field, the raw text typed in txtFieldName is therefore not used as the name.
                Dim fColumnName As String = Gallanex.Common.Utilities.Strings.StripInvalidCharacters(txtFieldName.Text, "")
                If uicboACTDataType.SelectedItem = FieldDataType.Email Then
                    FieldDescriptor = New FieldDescriptor(fColumnName, fColumnName, EntityDescriptor, FieldDataType.Email)
                Else
                    ' The boxed enum item is cast to Byte to match the constructor overload that
                    ' takes the data type as a byte.
                    FieldDescriptor = New FieldDescriptor(fColumnName, fColumnName, EntityDescriptor, CType(uicboACTDataType.SelectedItem, Byte))
                End If

            Else
                ' Only existing fields are renamed. The raw text is used here, without stripping
                ' invalid characters.
                If Not FieldDescriptor.Name = txtFieldName.Text Then
                    FieldDescriptor.Name = txtFieldName.Text
                End If
            End If

            ' These flags are copied without conditions, so they are saved whether or not they
            ' changed.
            FieldDescriptor.AllowEmpty = uiChkAllowBlank.Checked
            FieldDescriptor.IsTracked = uiChkGenerateHistory.Checked
            ' IsPrimary is left untouched for sub-entity fields, Number and Picture fields, and
            ' the FULLNAME column, whatever the checkbox shows.
            If Not (FieldDescriptor.RecordType = RecordType.SubEntity OrElse FieldDescriptor.FieldDataType = Database.FieldDataType.Number OrElse FieldDescriptor.FieldDataType = Database.FieldDataType.Picture _
                OrElse FieldDescriptor.ColumnName = "FULLNAME") Then
                FieldDescriptor.IsPrimary = uiChkPrimaryField.Checked
            End If

            ' Inverts the checkbox, because the UI asks whether editing is allowed while the
            ' descriptor stores read-only.
            FieldDescriptor.IsReadOnly = Not uichkAllowEditing.Checked

            ' currency fixes might have added one attribute for all decimal/float/dbl fields
            If FieldDescriptor.Attributes.Contains(FieldProperty.Precision) Then
                ' Precision is rewritten only when the attribute already exists and the type is
                ' Currency or Decimal. A new descriptor without that attribute gets no precision
                ' from this step.
                If FieldDescriptor.FieldDataType = FieldDataType.Currency _
                    Or FieldDescriptor.FieldDataType = FieldDataType.Decimal Then
                    ' The precision boxes hold Decimal values, and each one is converted to Int32
                    ' for the attribute.
                    FieldDescriptor.Attributes.Item(FieldProperty.Precision) = New DecimalPrecisionAttribute(Convert.ToInt32(numLeftPrecision.Value), Convert.ToInt32(numRightPrecision.Value))
                End If
            End If


            ' Like precision, the default value is rewritten only when the descriptor already
            ' carries that attribute. It is stored with a type that matches the data type.
            If FieldDescriptor.Attributes.Contains(FieldProperty.DefaultValue) Then

                If FieldDescriptor.FieldDataType = FieldDataType.YesNo Then

                    If cboLogicalDefaultValue.SelectedItem Is Nothing Then
                        ' With nothing selected, a Yes/No default saves as False.
                        FieldDescriptor.Attributes.Item(FieldProperty.DefaultValue) = New DefaultValueAttribute(False)
                    Else
                        ' Any selected text other than "true", in any letter case, saves as False.
                        Dim bLogicalDefaultValue As Boolean = IIf(cboLogicalDefaultValue.SelectedItem.ToString.ToUpper = "TRUE", True, False)
                        FieldDescriptor.Attributes.Item(FieldProperty.DefaultValue) = New DefaultValueAttribute(bLogicalDefaultValue)
                    End If

                ElseIf FieldDescriptor.FieldDataType = FieldDataType.Currency Then
                    ' Currency and Decimal store the numeric box's value as a Decimal.
                    FieldDescriptor.Attributes.Item(FieldProperty.DefaultValue) = New DefaultValueAttribute(DirectCast(uitxtDefautlValueNumeric.Value, Decimal))
                ElseIf FieldDescriptor.FieldDataType = FieldDataType.Decimal Then
                    FieldDescriptor.Attributes.Item(FieldProperty.DefaultValue) = New DefaultValueAttribute(DirectCast(uitxtDefautlValueNumeric.Value, Decimal))
                ElseIf FieldDescriptor.FieldDataType = FieldDataType.Percent Then
                    ' Percent stores an integer. Convert.ToInt32 rounds half to even, so 12.5 is
                    ' stored as 12 and 13.5 as 14.
                    FieldDescriptor.Attributes.Item(FieldProperty.DefaultValue) = New DefaultValueAttribute(Convert.ToInt32(uitxtDefautlValueNumeric.Value))
                Else
                    Try
                        ' All other types store the combo text as typed or picked, such as a
                        ' "<TBL_COMPANY.name>" token or an empty string.
                        FieldDescriptor.Attributes.Item(FieldProperty.DefaultValue) = New DefaultValueAttribute(uicboDefautlValue.Text)
                    Catch ex As Exception
                        Throw
                    End Try

                End If


            End If

            '
            ' Length
            If FieldDescriptor.Attributes.Contains(FieldProperty.Length) Then
                ' Replaces the Length attribute only when the value actually differs. This avoids
                ' marking the descriptor as changed for no reason.
                If CType(FieldDescriptor.Attributes(FieldProperty.Length), LengthAttribute).Length <> numFieldLength.Value Then
                    FieldDescriptor.Attributes.Item(FieldProperty.Length) = New LengthAttribute(CInt(numFieldLength.Value))
                End If
            End If

            '
            ' Mask
            If FieldDescriptor.Attributes.Contains(FieldProperty.Mask) Then
                ' When a Mask attribute already exists, it is always replaced with the current
                ' text, even if that text is empty.
                FieldDescriptor.Attributes.Item(FieldProperty.Mask) = New MaskAttribute(uitxtFieldFormat.Text)
            End If

            '
            ' Picklist
            If uiChkDropDown.Checked Then
                ' Clears any existing binding before the first save. The chosen list is then
                ' attached afterward, in a separate step.
                If Not FieldDescriptor.Attributes(FieldProperty.PickList) Is Nothing Then
                    FieldDescriptor.Attributes(FieldProperty.PickList) = PickListAttribute.None
                End If

                ' The schema lock taken here is released once this save ends. The field is saved
                ' first with its pick list cleared, and the chosen list is bound afterwards.
                HostFramework.Database.LockDatabase(DatabaseLockReason.Schema)
                Try
                    ' This first save happens whether or not HasChanges is set, so checking the
                    ' dropdown always writes the field once.
                    HostFramework.Fields.Save(FieldDescriptor)
                Finally
                    HostFramework.Database.UnlockDatabase()
                End Try

                ' The combo holds strings, so "(none)" is compared by its text. Any other entry is
                ' then resolved to a pick list by its name.
                If uicboPickList.SelectedItem = "(none)" Then
                    If Not FieldDescriptor.Attributes(FieldProperty.PickList) Is Nothing Then
                        FieldDescriptor.Attributes(FieldProperty.PickList) = PickListAttribute.None
                    End If
                Else
                    ' get the picklist object
                    Dim cPickList As PickList = HostFramework.PickLists.GetPickList(uicboPickList.SelectedItem)

                    ' update the attributes
                    FieldDescriptor.Attributes.Item(FieldProperty.PickList) = New PickListAttribute(cPickList, uiChkLimitToList.Checked, uiChkMultiSelect.Checked, uiChkTypeAhead.Checked, uiChkShowDescription.Checked)
                End If

            Else
                ' Unchecking the dropdown removes any pick-list binding the field had.
                If Not FieldDescriptor.Attributes(FieldProperty.PickList) Is Nothing Then
                    FieldDescriptor.Attributes(FieldProperty.PickList) = PickListAttribute.None
                End If
            End If

            '
            ' Trigger
            If FieldDescriptor.Attributes.Contains(FieldProperty.LostFocus) Then
            End If

            If FieldDescriptor.Attributes.Contains(FieldProperty.Focus) Then
            End If

            If FieldDescriptor.Attributes.Contains(FieldProperty.Trigger) Then
            End If

            ' Alias: the one typed in the alias box, else the name
            If FieldDescriptor.Alias = String.Empty Then

                ' Only an empty alias is filled. An alias that is already set is never
                ' overwritten, which matches LoadField locking txtAlias.
                FieldDescriptor.Alias = IIf(txtAlias.Text = String.Empty, FieldDescriptor.Name, txtAlias.Text)
            End If

            ' The second save and the type conversion run only when something on the descriptor
            ' changed. Otherwise the method still returns True.
            If FieldDescriptor.HasChanges Then
                Dim saveCursor As Cursor = Cursor.Current

                Cursor.Current = Cursors.WaitCursor

                ' Notifications are suspended while the schema is locked, and the Finally resumes
                ' them after the lock is released.
                DescriptorBaseManager.SuspendNotification()

                HostFramework.Database.LockDatabase(DatabaseLockReason.Schema)
                Try
                    HostFramework.Fields.Save(FieldDescriptor)

                    ' A new descriptor was built with the selected type, so this conversion
                    ' normally applies only to an existing field whose type was changed in the
                    ' combo.
                    If FieldDescriptor.FieldDataType <> uicboACTDataType.SelectedItem Then
                        HostFramework.Fields.Convert(FieldDescriptor, CByte(uicboACTDataType.SelectedItem))
                    End If
                Finally
                    ' Runs even when Save or Convert throws, so the schema lock and descriptor
                    ' notifications never stay held. The exception then reaches the outer Catch.
                    HostFramework.Database.UnlockDatabase()
                    DescriptorBaseManager.ResumeNotification()
                End Try

                ' Reloads the schema after the lock is released, so the rest of the host sees the
                ' saved field.
                HostFramework.Fields.RefreshSchema()

                Cursor.Current = saveCursor
            End If

            Return True

        Catch ex As NotImplementedException
            ' A NotImplementedException is shown to the user. Every other exception is only
            ' logged, so the dialog stays open without a message.
            MessageBox.Show(ex.Message, "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "SaveFieldChanges")
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Runs after the constructor has loaded the field, and sets the first page and the Back and
    ''' Next button states.
    ''' </summary>
    Private Sub frmFieldLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' set the scroll buttons state
        UpdatePanels()
    End Sub

    ''' <summary>
    ''' Steps back one page, skips page 2 when no pick list is used, and then subtracts one more
    ''' page for some data types. For example, from page 3 with Date selected and the dropdown
    ''' unchecked, the page goes 3, then 2, then 1, then 0, and UpdatePanels clamps it to 1.
    ''' </summary>
    Private Sub uiBtnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnBack.Click
        _iCurrentPanel = _iCurrentPanel - 1

        If _iCurrentPanel = 2 Then
            ' decide whether we can skip stuff on the next page
            If uiChkDropDown.Checked Then
                ' do not deal with this now
            Else
                _iCurrentPanel = _iCurrentPanel - 1
            End If
        End If


        ' Data types listed here with no statement leave the page number unchanged.
        Select Case uicboACTDataType.SelectedItem
            Case FieldDataType.AnnualEvent
                _iCurrentPanel = _iCurrentPanel - 1
            Case FieldDataType.Character
            Case FieldDataType.Currency
            Case FieldDataType.Date
                _iCurrentPanel = _iCurrentPanel - 1
            Case FieldDataType.DateTime
                _iCurrentPanel = _iCurrentPanel - 1
            Case FieldDataType.Decimal
            Case FieldDataType.Email
                _iCurrentPanel = _iCurrentPanel - 1
            Case FieldDataType.InitialCaps
            Case FieldDataType.Memo
            Case FieldDataType.Number
                _iCurrentPanel = _iCurrentPanel - 1
            Case FieldDataType.Percent
            Case FieldDataType.Phone
                _iCurrentPanel = _iCurrentPanel - 1
            Case FieldDataType.Picture
                _iCurrentPanel = _iCurrentPanel - 1
            Case FieldDataType.Time
                _iCurrentPanel = _iCurrentPanel - 1
            Case FieldDataType.URL
            Case FieldDataType.Uppercase
            Case FieldDataType.YesNo
        End Select

        ' update
        UpdatePanels()
    End Sub

    ''' <summary>
    ''' Mirrors uiBtnBack_Click. For example, from page 1 with the dropdown checked and Character
    ''' selected, it lands on page 2. With the dropdown unchecked it goes 2, then 3, and Date pushes
    ''' it to 4, which UpdatePanels clamps to 3.
    ''' </summary>
    Private Sub uiBtnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnNext.Click
        _iCurrentPanel = _iCurrentPanel + 1

        If _iCurrentPanel = 2 Then
            ' decide whether we can skip stuff on the next page
            If uiChkDropDown.Checked Then
                ' do not deal with this now
            Else
                _iCurrentPanel = _iCurrentPanel + 1
            End If
        End If


        Select Case uicboACTDataType.SelectedItem
            Case FieldDataType.AnnualEvent
                _iCurrentPanel = _iCurrentPanel + 1
            Case FieldDataType.Character
            Case FieldDataType.Currency
            Case FieldDataType.Date
                _iCurrentPanel = _iCurrentPanel + 1
            Case FieldDataType.DateTime
                _iCurrentPanel = _iCurrentPanel + 1
            Case FieldDataType.Decimal
            Case FieldDataType.Email
                _iCurrentPanel = _iCurrentPanel + 1
            Case FieldDataType.InitialCaps
            Case FieldDataType.Memo
            Case FieldDataType.Number
                _iCurrentPanel = _iCurrentPanel + 1
            Case FieldDataType.Percent
            Case FieldDataType.Phone
                _iCurrentPanel = _iCurrentPanel + 1
            Case FieldDataType.Picture
                _iCurrentPanel = _iCurrentPanel + 1
            Case FieldDataType.Time
                _iCurrentPanel = _iCurrentPanel + 1
            Case FieldDataType.URL
            Case FieldDataType.Uppercase
            Case FieldDataType.YesNo
        End Select

        ' update
        UpdatePanels()
    End Sub

    ''' <summary>
    ''' Clamps the page counter, enables Back and Next at the ends of the range, and brings the
    ''' current panel to the front. On page 3 it shows only the default, format, length and
    ''' precision controls that suit the selected data type.
    ''' </summary>
    Private Sub UpdatePanels()
        If _iCurrentPanel > _iPanelCount Then
            _iCurrentPanel = _iPanelCount
        End If

        If _iCurrentPanel < 1 Then
            _iCurrentPanel = 1
        End If

        uiBtnBack.Enabled = (_iCurrentPanel > 1)
        uiBtnNext.Enabled = (_iCurrentPanel < _iPanelCount)


        ' All panels fill the same area, so only the order from BringToFront decides which one is
        ' visible.
        Me.pnl1FieldName.Dock = DockStyle.Fill
        Me.pnl2Behavior.Dock = DockStyle.Fill
        Me.pnl3Customize.Dock = DockStyle.Fill
        Me.pnl4Triggers.Dock = DockStyle.Fill

        Select Case _iCurrentPanel
            Case 1
                Me.pnl1FieldName.BringToFront()
            Case 2
                Me.pnl2Behavior.BringToFront()
            Case 3
                Me.pnl3Customize.BringToFront()

        End Select

        ' special case
        If _iCurrentPanel = 3 Then

            ' initiate by making all false
            cboLogicalDefaultValue.Visible = False
            uilblDefautlValue.Visible = False
            uicboDefautlValue.Visible = False
            uilblFieldFormat.Visible = False
            uitxtFieldFormat.Visible = False

            ' Every type-specific control is hidden first, so a type change never leaves the
            ' previous type's controls showing.
            lblFieldLength.Visible = False
            numFieldLength.Visible = False
            uilblDefautlValueNumeric.Visible = False
            uitxtDefautlValueNumeric.Visible = False
            lblLeftPrecision.Visible = False
            numLeftPrecision.Visible = False
            lblRightPrecision.Visible = False
            numRightPrecision.Visible = False

            ' The choice here matches LoadField and SaveFieldChanges. Text-like types use the
            ' default combo, format and length. Currency, Decimal and Percent use the numeric box.
            ' Yes/No uses the logical combo.
            Select Case uicboACTDataType.SelectedItem
                Case FieldDataType.AnnualEvent

                Case FieldDataType.Character
                    uilblDefautlValue.Visible = True
                    uicboDefautlValue.Visible = True

                    uilblFieldFormat.Visible = True
                    uitxtFieldFormat.Visible = True
                    lblFieldLength.Visible = True

                    numFieldLength.Visible = True

                Case FieldDataType.Currency
                    uilblDefautlValueNumeric.Visible = True
                    uitxtDefautlValueNumeric.Visible = True
                    ' Currency always shows two decimal places, whatever the right-precision value
                    ' is.
                    uitxtDefautlValueNumeric.DecimalDigits = 2
                    lblLeftPrecision.Visible = True
                    numLeftPrecision.Visible = True
                    lblRightPrecision.Visible = True
                    numRightPrecision.Visible = True

                Case FieldDataType.Date

                Case FieldDataType.DateTime

                Case FieldDataType.Decimal
                    uilblDefautlValueNumeric.Visible = True
                    uitxtDefautlValueNumeric.Visible = True
                    ' Decimal shows as many digits as the right precision.
                    ' numRightPrecision_ValueChanged keeps the two values in step afterward.
                    uitxtDefautlValueNumeric.DecimalDigits = Convert.ToInt32(numRightPrecision.Value)

                    lblLeftPrecision.Visible = True
                    numLeftPrecision.Visible = True
                    lblRightPrecision.Visible = True
                    numRightPrecision.Visible = True

                Case FieldDataType.Email

                Case FieldDataType.InitialCaps
                    uilblDefautlValue.Visible = True
                    uicboDefautlValue.Visible = True

                    uilblFieldFormat.Visible = True
                    uitxtFieldFormat.Visible = True
                    lblFieldLength.Visible = True

                    numFieldLength.Visible = True

                Case FieldDataType.Memo
                    uilblDefautlValue.Visible = True
                    uicboDefautlValue.Visible = True

                    uilblFieldFormat.Visible = True
                    uitxtFieldFormat.Visible = True
                    lblFieldLength.Visible = True

                    numFieldLength.Visible = True

                Case FieldDataType.Number

                Case FieldDataType.Percent
                    uilblDefautlValueNumeric.Visible = True
                    uitxtDefautlValueNumeric.Visible = True
                    ' Percent shows no decimals, which matches the integer value that
                    ' SaveFieldChanges stores.
                    uitxtDefautlValueNumeric.DecimalDigits = 0

                Case FieldDataType.Phone

                Case FieldDataType.Picture

                Case FieldDataType.Time

                Case FieldDataType.URL
                    uilblDefautlValue.Visible = True
                    uicboDefautlValue.Visible = True

                    uilblFieldFormat.Visible = True
                    uitxtFieldFormat.Visible = True
                    lblFieldLength.Visible = True

                    numFieldLength.Visible = True

                Case FieldDataType.Uppercase
                    uilblDefautlValue.Visible = True
                    uicboDefautlValue.Visible = True

                    uilblFieldFormat.Visible = True
                    uitxtFieldFormat.Visible = True
                    lblFieldLength.Visible = True

                    numFieldLength.Visible = True

                Case FieldDataType.YesNo
                    uilblDefautlValue.Visible = True
                    cboLogicalDefaultValue.Visible = True
            End Select
        End If

        ' Picture fields show only the first trigger group. All other types show all three.
        If _iCurrentPanel = 3 Then
            gbTrigger1.Visible = True
            gbTrigger2.Visible = True
            gbTrigger3.Visible = True

            Select Case uicboACTDataType.SelectedItem
                Case FieldDataType.Picture
                    gbTrigger2.Visible = False
                    gbTrigger3.Visible = False
                Case Else
            End Select
        End If
    End Sub

    ''' <summary>
    ''' The sender is this checkbox, and its Checked value is read late-bound to enable or disable
    ''' the pick-list combo and its two buttons together.
    ''' </summary>
    Private Sub uiChkDropDown_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiChkDropDown.CheckedChanged
        uicboPickList.Enabled = sender.checked
        btnDropdownEdit.Enabled = sender.checked
        btnDropdownCreate.Enabled = sender.checked
    End Sub

    ''' <summary>
    ''' The dialog closes with OK only after a successful save. When the save fails, it stays open
    ''' for correction.
    ''' </summary>
    Private Sub uiBtnFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnFinish.Click
        If SaveFieldChanges() Then
            DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Keeps the numeric default box's decimal places equal to the right precision while the user
    ''' edits it.
    ''' </summary>
    Private Sub numRightPrecision_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numRightPrecision.ValueChanged
        uitxtDefautlValueNumeric.DecimalDigits = Convert.ToInt32(numRightPrecision.Value)
    End Sub

    ''' <summary>
    ''' Opens the pick-list editor for a new list. After OK, it rebuilds the combo with the two
    ''' fixed entries plus the bindable lists, so a newly created list can be chosen, and restores
    ''' the previous selection.
    ''' </summary>
    Private Sub btnDropdownCreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDropdownCreate.Click

        Try

            ' open the pick list editor
            Dim pe As New frmPickListEditor(CommonPlugin.ACTFM, Nothing, String.Empty, True)

            If pe.ShowDialog = System.Windows.Forms.DialogResult.OK Then

                Dim currentSelection As Object = uicboPickList.SelectedItem

                uicboPickList.Items.Clear()
                uicboPickList.Items.Add("(none)")
                uicboPickList.Items.Add("Employees/Users")

                For Each cPickList In HostFramework.PickLists.GetPickLists
                    If FieldDescriptor.CanBindTo(cPickList.Type) Then
                        uicboPickList.Items.Add(cPickList.Name)
                    End If
                Next

                ' If the previous selection is no longer in the rebuilt list, it cannot be
                ' restored.
                uicboPickList.SelectedItem = currentSelection
            End If
            ' Disposal happens only when no exception occurs before this point, because it is
            ' outside a Finally.
            pe.Dispose()
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "btnDropdownCreate_Click")
        End Try

    End Sub

    ''' <summary>
    ''' Edits the list named in the pick-list combo, and only for an existing field. With "(none)"
    ''' or an unknown name, no list is found and the user is warned.
    ''' </summary>
    Private Sub btnDropdownEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDropdownEdit.Click

        Try
            ' edit the list bound to the current column (if any)
            Dim cPickList As PickList = Nothing

            If Not FieldDescriptor Is Nothing Then
                '
                cPickList = HostFramework.PickLists.GetPickList(uicboPickList.Text)

                If Not cPickList Is Nothing Then
                    ' open the pick list editor
                    Dim pe As New frmPickListEditor(CommonPlugin.ACTFM, cPickList, String.Empty, False)

                    If pe.ShowDialog = System.Windows.Forms.DialogResult.OK Then

                        Dim currentSelection As Object = uicboPickList.SelectedItem

                        uicboPickList.Items.Clear()
                        uicboPickList.Items.Add("(none)")
                        uicboPickList.Items.Add("Employees/Users")

                        ' After editing, the combo is rebuilt in the same way as in
                        ' btnDropdownCreate_Click, so any renamed or changed lists appear, and the
                        ' earlier selection is restored.
                        For Each cItem In HostFramework.PickLists.GetPickLists
                            If FieldDescriptor.CanBindTo(cItem.Type) Then
                                uicboPickList.Items.Add(cItem.Name)
                            End If
                        Next

                        uicboPickList.SelectedItem = currentSelection

                    End If
                    pe.Dispose()
                Else
                    MessageBox.Show("There is no pick list attached to the field.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "btnDropdownEdit_Click")
        End Try


    End Sub

End Class
