' Runs a three-panel wizard dialog that creates a new field definition or edits an existing one,
' either on a custom sub-entity or on a built-in contact, company, group or opportunity table.
' Each constructor stores the framework and descriptors, fills the data-type and default-value
' combos, and then loads either the existing field's settings or defaults for a new one. Next and
' Back move _iCurrentPanel and skip panels depending on the dropdown checkbox and the chosen data
' type, and UpdatePanels clamps the index, shows the matching panel and sets which controls are
' visible for that type. Finish calls SaveFieldChanges, which builds or renames the descriptor,
' copies the control values into its attributes and saves it under a database lock, converting the
' data type when the selection differs. FieldDescriptor is the state shared by all of these:
' Nothing means a new field until the save assigns one.
Imports ACTData
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.PickLists
Imports Act.Framework.Database
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.MutableEntities
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Utilities

''' -----------------------------------------------------------------------------
''' <summary> Custom field code. </summary>
''' -----------------------------------------------------------------------------
Public Class frmSubEntityFieldsGallanex : Inherits FormGallanex

#Region " Data Members "

    ''' <summary>
    ''' One-based index of the wizard panel on show; the navigation handlers move it, and
    ''' UpdatePanels pulls it back into 1.._iPanelCount before using it.
    ''' </summary>
    Private _iCurrentPanel As Integer = 1
    ''' <summary>
    ''' Upper bound for _iCurrentPanel; UpdatePanels clamps to it and disables Next when the index
    ''' reaches it.
    ''' </summary>
    Private _iPanelCount As Integer = 3
    ''' <summary>
    ''' Backing store for FieldDescriptor; Nothing means the form is creating a field, and
    ''' SaveFieldChanges replaces it with the newly built descriptor.
    ''' </summary>
    Private _FieldDescriptor As FieldDescriptor
    Private _CustomFieldDescriptor As CustomEntityFieldDescriptor
    Private _HostFramework As ActFramework
    Private _HostApplication As Act.UI.ActApplication

#End Region

#Region " Methods and Functions "

    ''' <summary>
    ''' Takes the built-in table as well, which SaveFieldChanges uses to choose the record type when
    ''' EntityDescriptor is Nothing. A Nothing FieldDescriptor starts a new field preset to the
    ''' given data type and name; otherwise the existing field is loaded and both defaults are
    ''' ignored.
    ''' </summary>
    Public Sub New(ByVal HostFramework As ActFramework,
                   ByVal EntityDescriptor As CustomEntityDescriptor,
                   ByVal FieldDescriptor As FieldDescriptor,
                   ByVal DefaultFieldDataType As FieldDataType,
                   ByVal DefaultFieldName As String,
                   ByVal HostTableName As ACTTableName)
        ' The base form and designer controls must exist before any property or control below is
        ' touched.
        MyBase.New()

        InitializeComponent()

        ' The properties are set before the dropdowns are filled, because PopulateDropDowns reads
        ' field descriptors through HostFramework and the load steps read FieldDescriptor.
        Me.HostFramework = HostFramework
        Me.FieldDescriptor = FieldDescriptor
        Me.EntityDescriptor = EntityDescriptor
        Me.HostTableName = HostTableName

        ' Errors here are only shown to the user, so the form still opens, possibly with combos
        ' only partly filled.
        Try
            'populate dropdown list
            Call PopulateDropDowns()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Common.Classes", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Try
            ' Existing field: its settings overwrite the controls. New field: LoadFieldNew sets
            ' defaults first, then the caller's data type and name replace the defaults it set.
            If Me.FieldDescriptor Is Nothing = False Then
                Call LoadField()
            Else
                Call LoadFieldNew()
                ' Runs after LoadFieldNew on purpose, since LoadFieldNew selects index 1 of the
                ' data-type combo and would otherwise override this choice.
                uicboACTDataType.SelectedValue = DefaultFieldDataType
                txtFieldName.Text = DefaultFieldName.ToString
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Common.Classes", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the constructor above but without a table name, so HostTableName keeps its
    ''' default unless set through the property before Finish.
    ''' </summary>
    Public Sub New(ByVal HostFramework As ActFramework,
                   ByVal EntityDescriptor As CustomEntityDescriptor,
                   ByVal FieldDescriptor As FieldDescriptor,
                   ByVal DefaultFieldDataType As FieldDataType,
                   ByVal DefaultFieldName As String)
        MyBase.New()

        InitializeComponent()

        Me.HostFramework = HostFramework
        Me.FieldDescriptor = FieldDescriptor
        Me.EntityDescriptor = EntityDescriptor

        ' Dropdowns are filled first so the load step selects among entries already present.
        Try
            'populate dropdown list
            Call PopulateDropDowns()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Common.Classes", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Try
            ' Same branch as in the first constructor: existing descriptor loaded, or defaults
            ' plus the given type and name.
            If Me.FieldDescriptor Is Nothing = False Then
                Call LoadField()
            Else
                Call LoadFieldNew()
                uicboACTDataType.SelectedValue = DefaultFieldDataType
                txtFieldName.Text = DefaultFieldName.ToString
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Common.Classes", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Always starts a new field on the given entity; FieldDescriptor is forced to Nothing so
    ''' SaveFieldChanges takes its creation path.
    ''' </summary>
    Public Sub New(ByVal HostFramework As ActFramework,
                   ByVal cEntityDescriptor As CustomEntityDescriptor,
                   ByVal DefaultFieldDataType As FieldDataType,
                   ByVal strFieldName As String)
        MyBase.New()

        InitializeComponent()

        Me.HostFramework = HostFramework
        FieldDescriptor = Nothing
        EntityDescriptor = cEntityDescriptor
        ' Shown errors do not stop construction; the second block still runs.
        Try
            'populate dropdown list
            Call PopulateDropDowns()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Common.Classes", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' No descriptor branch here: LoadFieldNew always runs, then the given type and name
        ' replace its defaults.
        Try
            Call LoadFieldNew()
            uicboACTDataType.SelectedValue = DefaultFieldDataType
            txtFieldName.Text = strFieldName
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Common.Classes", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the given descriptor when there is one, otherwise only the LoadFieldNew defaults
    ''' apply, with no preset type or name.
    ''' </summary>
    Public Sub New(ByVal HostFramework As ActFramework,
                   ByVal cEntityDescriptor As CustomEntityDescriptor,
                   ByVal cFieldDescriptor As FieldDescriptor)
        MyBase.New()

        InitializeComponent()

        Me.HostFramework = HostFramework
        FieldDescriptor = cFieldDescriptor
        EntityDescriptor = cEntityDescriptor
        ' Same two guarded steps as the other constructors, in the same order.
        Try
            'populate dropdown list
            Call PopulateDropDowns()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Common.Classes", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Try
            ' The choice between editing and creating rests only on whether a descriptor was
            ' passed.
            If Me.FieldDescriptor Is Nothing = False Then
                Call LoadField()
            Else
                Call LoadFieldNew()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Common.Classes", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Populates the Drop down menus on this form
    ''' </summary>
    Public Sub PopulateDropDowns()

        'Field Types
        uicboACTDataType.Items.Clear()
        ' The data-type combo holds these seventeen FieldDataType values, in this order;
        ' LoadFieldNew picks index 1 of this list as the new-field default.
        uicboACTDataType.Items.Add(FieldDataType.Address)
        uicboACTDataType.Items.Add(FieldDataType.Character)
        uicboACTDataType.Items.Add(FieldDataType.Currency)
        uicboACTDataType.Items.Add(FieldDataType.Date)
        uicboACTDataType.Items.Add(FieldDataType.DateTime)
        uicboACTDataType.Items.Add(FieldDataType.Decimal)
        uicboACTDataType.Items.Add(FieldDataType.Email)
        uicboACTDataType.Items.Add(FieldDataType.InitialCaps)
        uicboACTDataType.Items.Add(FieldDataType.Lowercase)
        uicboACTDataType.Items.Add(FieldDataType.Memo)
        uicboACTDataType.Items.Add(FieldDataType.Number)
        uicboACTDataType.Items.Add(FieldDataType.Phone)
        uicboACTDataType.Items.Add(FieldDataType.Picture)
        uicboACTDataType.Items.Add(FieldDataType.Time)
        uicboACTDataType.Items.Add(FieldDataType.Uppercase)
        uicboACTDataType.Items.Add(FieldDataType.URL)
        uicboACTDataType.Items.Add(FieldDataType.YesNo)
        '

        'Fill Pick List
        Dim arrContacts As New ArrayList
        ' Sorted token lists, one per source table, appended to the default-value combo in this
        ' order.
        Dim arrCompanies As New ArrayList
        Dim arrgroups As New ArrayList
        Dim arrhumanresources As New ArrayList

        ' Set default value
        '
        uicboDefautlValue.Items.Clear()
        Try
            Dim fd As ContactFieldDescriptor
            For Each fd In HostFramework.Contacts.GetContactFieldDescriptors
                ' Each token has the form <TABLE.name>, using the alias when set and the display
                ' name otherwise. VB treats an empty string as equal to Nothing, so an empty alias
                ' also falls back; for example a contact field with no alias and display name City
                ' gives <TBL_CONTACT.City>.
                arrContacts.Add("<TBL_CONTACT." + IIf(fd.Alias = Nothing, fd.DisplayName, fd.Alias) + ">")
            Next
            Dim cfd As CompanyFieldDescriptor
            For Each cfd In HostFramework.Companies.GetCompanyFieldDescriptors
                ' Company fields get the same token form with the TBL_COMPANY prefix.
                arrCompanies.Add("<TBL_COMPANY." + IIf(cfd.Alias = Nothing, cfd.DisplayName, cfd.Alias) + ">")
            Next
            Dim gfd As GroupFieldDescriptor
            For Each gfd In HostFramework.Groups.GetGroupFieldDescriptors
                ' Group fields get the same token form with the TBL_GROUP prefix.
                arrgroups.Add("<TBL_GROUP." + IIf(gfd.Alias = Nothing, gfd.DisplayName, gfd.Alias) + ">")
            Next
            Dim HRfd As MutableEntityFieldDescriptor
            For Each HRfd In HostFramework.Opportunities.GetMutableEntityFieldDescriptors
                ' Opportunity tokens go into arrgroups, so they are sorted in among the group
                ' tokens and listed after the company tokens.
                arrgroups.Add("<TBL_OPPORTUNITY." + IIf(HRfd.Alias = Nothing, HRfd.DisplayName, HRfd.Alias) + ">")
            Next
            ' Each list is sorted on its own, so the combo is grouped by table and alphabetical
            ' within each group rather than alphabetical overall.
            arrContacts.Sort()
            arrCompanies.Sort()
            arrgroups.Sort()
            arrhumanresources.Sort()
            '

            'Fill Pick Lists
            '
            uicboDefautlValue.Items.Add("")
            ' The empty entry added just before this loop comes first, giving a blank default
            ' choice above the table tokens.
            For Each un As Object In arrContacts
                uicboDefautlValue.Items.Add(un.ToString)
            Next
            For Each un As Object In arrCompanies
                uicboDefautlValue.Items.Add(un.ToString)
            Next
            For Each un As Object In arrgroups
                uicboDefautlValue.Items.Add(un.ToString)
            Next
            For Each un As Object In arrhumanresources
                uicboDefautlValue.Items.Add(un.ToString)
            Next
            '
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Resets every control to the new-field state and fills the pick-list combo without filtering,
    ''' since there is no descriptor yet to test with CanBindTo. Errors are rethrown to the calling
    ''' constructor, which shows them.
    ''' </summary>
    Public Sub LoadFieldNew()

        Try
            ' The alias box and its label are hidden for new fields; SaveFieldChanges later copies
            ' the name into an empty alias.
            txtAlias.Visible = False
            LabelGallanex10.Visible = False
            ' Selects the second data type in the list filled by PopulateDropDowns; the
            ' constructors that take a default type overwrite this afterwards.
            uicboACTDataType.SelectedIndex = 1
            uiChkAllowBlank.Checked = True
            uiChkGenerateHistory.Checked = False
            ' A new field cannot be marked primary from this form, because the checkbox starts
            ' disabled and unchecked.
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

            'Fill Pick List
            '
            uicboPickList.Items.Clear()
            ' The two fixed entries always lead the list, ahead of every pick list defined in the
            ' database.
            uicboPickList.Items.Add("(none)")
            uicboPickList.Items.Add("Employees/Users")
            For Each pck As Object In HostFramework.PickLists.GetPickLists
                uicboPickList.Items.Add(pck.Name)
            Next
            If uicboPickList.Items.Count = 0 Then
                uicboPickList.SelectedValue = "(none)"
                uicboPickList.Enabled = False
                btnDropdownEdit.Enabled = False
                btnDropdownCreate.Enabled = False
                uiChkDropDown.Enabled = False
            Else
                ' Starts with no pick list selected while leaving the pick-list controls usable.
                uicboPickList.SelectedValue = "(none)"
                uicboPickList.Enabled = True
                btnDropdownEdit.Enabled = True
                btnDropdownCreate.Enabled = True
                uiChkDropDown.Enabled = True
            End If
            ' New fields start editable; SaveFieldChanges stores the inverse of this box in
            ' IsReadOnly.
            uichkAllowEditing.Checked = True


            'Set Defaults
            '
            numFieldLength.Value = 128
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Copies an existing descriptor and its attributes into the controls. Rethrown errors reach
    ''' the constructor's message box, so a failure leaves the rest of the controls at their
    ''' designer values.
    ''' </summary>
    Public Sub LoadField()

        Try
            txtFieldName.Text = FieldDescriptor.Name

            ' Without an alias, the box and its label are hidden and the alias is left blank until
            ' save; an existing alias is shown but cannot be edited.
            If FieldDescriptor.Alias = Nothing Then
                txtAlias.Text = String.Empty
                txtAlias.Enabled = True
                txtAlias.Visible = False
                LabelGallanex10.Visible = False
            Else
                txtAlias.Text = FieldDescriptor.Alias
                txtAlias.Enabled = False
            End If
            ' Selecting the stored type here also drives which panel-3 controls UpdatePanels shows
            ' later.
            uicboACTDataType.SelectedValue = FieldDescriptor.FieldDataType
            uiChkAllowBlank.Checked = FieldDescriptor.AllowEmpty
            uiChkGenerateHistory.Checked = FieldDescriptor.IsTracked


            ' Memo and Picture fields and the FULLNAME column never offer the primary option;
            ' SaveFieldChanges applies the same three tests before writing IsPrimary, so the
            ' disabled box is never saved for them.
            If FieldDescriptor.FieldDataType = FieldDataType.Memo OrElse FieldDescriptor.FieldDataType = FieldDataType.Picture OrElse Me.FieldDescriptor.ColumnName = "FULLNAME" Then
                uiChkPrimaryField.Enabled = False
                uiChkPrimaryField.Checked = False
            Else
                uiChkPrimaryField.Enabled = True
                uiChkPrimaryField.Checked = FieldDescriptor.IsPrimary
            End If
            ' All four pick-list controls follow the descriptor's binding support.
            uiChkDropDown.Enabled = FieldDescriptor.IsBindingSupported
            uicboPickList.Enabled = FieldDescriptor.IsBindingSupported
            btnDropdownEdit.Enabled = FieldDescriptor.IsBindingSupported
            btnDropdownCreate.Enabled = FieldDescriptor.IsBindingSupported

            'Fill Pick List
            '
            uicboPickList.Items.Clear()
            uicboPickList.Items.Add("(none)")
            ' Unlike LoadFieldNew, only pick lists whose type the field can bind to are listed,
            ' and there is no Employees/Users entry.
            For Each pck As Object In HostFramework.PickLists.GetPickLists
                If FieldDescriptor.CanBindTo(pck.Type) Then
                    uicboPickList.Items.Add(pck.Name)
                End If
            Next

            ' A count of one or less means only (none) is listed, so there is nothing to match.
            If uicboPickList.Items.Count <= 1 Then
                uicboPickList.SelectedValue = "(none)"
            Else
                If FieldDescriptor.Attributes.Contains(FieldProperty.PickList) Then
                    ' The attribute read here is reused below for the limit, multi-select,
                    ' description and type-ahead flags.
                    Dim pllPickListAttribute As PickListAttribute = CType(FieldDescriptor.Attributes(FieldProperty.PickList), PickListAttribute)
                    Dim pckPickList As PickList = Nothing
                    ' Only an attribute carrying a set list ID is looked up; otherwise pckPickList
                    ' stays Nothing and the combo falls back to (none).
                    If Not (pllPickListAttribute.PickListID = Guid.Empty) Then
                        pckPickList = HostFramework.PickLists.GetPickList(pllPickListAttribute.PickListID)
                    End If
                    If pckPickList Is Nothing = False Then

                        ' The list is selected by its name, the same text the combo entries hold.
                        uicboPickList.SelectedValue = HostFramework.PickLists.GetPickList(CType(FieldDescriptor.Attributes(FieldProperty.PickList), PickListAttribute).PickListID).Name
                        uicboPickList.Enabled = True
                        btnDropdownEdit.Enabled = True
                        btnDropdownCreate.Enabled = True
                        uiChkDropDown.Checked = True
                        uiChkDropDown.Enabled = True
                        uiChkLimitToList.Checked = CType(pllPickListAttribute, PickListAttribute).IsLimitToList
                        uiChkMultiSelect.Checked = CType(pllPickListAttribute, PickListAttribute).IsMultiSelect
                        Dim boolChanging_uiChkLimitToList As Boolean = False
                        ' Limit-to-list and show-description are kept exclusive on load: a limited
                        ' list forces description off and disables its box.
                        If uiChkLimitToList.Checked = True Then
                            uiChkShowDescription.Checked = False
                            uiChkShowDescription.Enabled = False
                        Else
                            uiChkShowDescription.Checked = CType(pllPickListAttribute, PickListAttribute).ShowDescription
                        End If
                        uiChkTypeAhead.Checked = CType(pllPickListAttribute, PickListAttribute).IsTypeAhead
                    Else
                        uicboPickList.SelectedValue = "(none)"
                    End If
                Else
                    uicboPickList.SelectedValue = "(none)"
                End If
            End If

            ' Allow editing is the inverse of IsReadOnly, matching how SaveFieldChanges writes it
            ' back.
            uichkAllowEditing.Checked = Not FieldDescriptor.IsReadOnly

            ' The default value lives in the TriggerDefaultValue attribute; when it is absent the
            ' combo text is cleared.
            Dim dvat As Act.Framework.MutableEntities.DefaultFieldValueAttribute = CType(FieldDescriptor.Attributes(FieldProperty.TriggerDefaultValue), Act.Framework.MutableEntities.DefaultFieldValueAttribute)

            If dvat IsNot Nothing Then
                uicboDefautlValue.Text = dvat.DefaultValue
                If FieldDescriptor.FieldDataType = FieldDataType.YesNo Then
                    ' The YesNo default maps case-insensitively, so True or true selects index 1
                    ' and any other value selects index 0 of the logical combo.
                    If dvat.DefaultValue.ToString.ToUpper = "TRUE" Then
                        cboLogicalDefaultValue.SelectedIndex = 1
                    Else
                        cboLogicalDefaultValue.SelectedIndex = 0
                    End If
                ElseIf FieldDescriptor.FieldDataType = FieldDataType.Currency Then
                    ' Currency, Decimal and Number defaults go to the numeric box, the one
                    ' UpdatePanels shows for those types.
                    uitxtDefautlValueNumeric.Value = dvat.DefaultValue
                ElseIf FieldDescriptor.FieldDataType = FieldDataType.Decimal Then
                    uitxtDefautlValueNumeric.Value = dvat.DefaultValue
                ElseIf FieldDescriptor.FieldDataType = FieldDataType.Number Then
                    uitxtDefautlValueNumeric.Value = dvat.DefaultValue
                Else
                    uicboDefautlValue.Text = dvat.DefaultValue
                End If

            Else
                uicboDefautlValue.Text = String.Empty
            End If
            If FieldDescriptor.Attributes.Contains(FieldProperty.TriggerDefaultValue) Then
            End If

            ' The mask is shown as the field format text, and an absent mask gives an empty box.
            Dim mat As MaskAttribute = CType(FieldDescriptor.Attributes(FieldProperty.Mask), MaskAttribute)
            If mat IsNot Nothing Then
                uitxtFieldFormat.Text = mat.Mask
            Else
                uitxtFieldFormat.Text = ""
            End If

            ' An absent length attribute shows 0 rather than keeping the 128 that LoadFieldNew
            ' would set.
            Dim lat As LengthAttribute = CType(FieldDescriptor.Attributes(FieldProperty.Length), LengthAttribute)
            If lat IsNot Nothing Then
                numFieldLength.Value = lat.Length
            Else
                numFieldLength.Value = 0
            End If

            ' Precision controls keep their current values when the field has no precision
            ' attribute.
            Dim dpa As DecimalPrecisionAttribute = CType(FieldDescriptor.Attributes(FieldProperty.Precision), DecimalPrecisionAttribute)
            If dpa IsNot Nothing Then
                numLeftPrecision.Value = dpa.LeftPrecision
                numRightPrecision.Value = dpa.RightPrecision
            Else

            End If

            Dim dtta As TriggerAttribute = CType(FieldDescriptor.Attributes(FieldProperty.ChangeTrigger), TriggerAttribute)
            Dim fata As FocusAttribute = CType(FieldDescriptor.Attributes(FieldProperty.Focus), FocusAttribute)
            Dim lsfta As LostFocusAttribute = CType(FieldDescriptor.Attributes(FieldProperty.LostFocus), LostFocusAttribute)

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Writes the wizard's choices into FieldDescriptor and saves it. Returns True on success and
    ''' False after showing a message, and uiBtnFinish_Click closes the form only on True. A new
    ''' descriptor is built first, either for a built-in table chosen by HostTableName or for the
    ''' custom EntityDescriptor, after a duplicate-name check.
    ''' </summary>
    Private Function SaveFieldChanges() As Boolean
        Try
            ' New field?

            If FieldDescriptor Is Nothing Then
                ' The typed name is passed through the shared strip routine before every check and
                ' before creating the field, so the checks see the same name the field receives.
                Dim fieldname As String = Gallanex.Common.Utilities.Strings.StripInvalidCharacters(txtFieldName.Text, "")

                ' No custom entity means the field goes on the built-in table named by
                ' HostTableName.
                If Me.EntityDescriptor Is Nothing Then

                    If fieldname = String.Empty Then
                        MessageBox.Show("Please enter a field name.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Return False
                    End If

                    ' Each table case rejects a name its lookup already finds, then builds a
                    ' descriptor with the matching record type and the selected data type cast to
                    ' Byte. Tables other than these four are refused.
                    Select Case Me.HostTableName
                        Case ACTTableName.TBL_CONTACT
                            Dim fd As MutableEntityFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(fieldname, Me.HostFramework)
                            If Not (fd Is Nothing) Then
                                MessageBox.Show("Field '" & txtFieldName.Text & "' already exists. Please use a different name.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                Return False
                            End If
                            FieldDescriptor = New FieldDescriptor(fieldname, fieldname, RecordType.Contact, CByte(uicboACTDataType.SelectedValue))
                        Case ACTTableName.TBL_COMPANY
                            Dim cfd As MutableEntityFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY(fieldname, Me.HostFramework)
                            If Not (cfd Is Nothing) Then
                                MessageBox.Show("Field '" & txtFieldName.Text & "' already exists. Please use a different name.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                Return False
                            End If
                            FieldDescriptor = New FieldDescriptor(fieldname, fieldname, RecordType.Company, CByte(uicboACTDataType.SelectedValue))
                        Case ACTTableName.TBL_GROUP
                            Dim gfd As MutableEntityFieldDescriptor = Groups.GetGroupFieldDescriptorByANY(fieldname, Me.HostFramework)
                            If Not (gfd Is Nothing) Then
                                MessageBox.Show("Field '" & txtFieldName.Text & "' already exists. Please use a different name.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                Return False
                            End If
                            FieldDescriptor = New FieldDescriptor(fieldname, fieldname, RecordType.Group, CByte(uicboACTDataType.SelectedValue))
                        Case ACTTableName.TBL_OPPORTUNITY
                            Dim hrfd As MutableEntityFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByANY(fieldname, Me.HostFramework)
                            If Not (hrfd Is Nothing) Then
                                MessageBox.Show("Field '" & txtFieldName.Text & "' already exists. Please use a different name.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                Return False
                            End If
                            FieldDescriptor = New FieldDescriptor(fieldname, fieldname, RecordType.Opportunity, CByte(uicboACTDataType.SelectedValue))
                        Case Else
                            MessageBox.Show("Not supported in this build.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Return False
                    End Select

                Else
                    ' The check is case-insensitive: with entity name Assets, the name AssetsTag
                    ' is refused because ASSETSTAG starts with ASSETS.
                    If fieldname.ToUpper.StartsWith(Me.EntityDescriptor.Name.ToUpper) Then
                        MessageBox.Show("Field '" & txtFieldName.Text & "' cannot begin with the table name. Please use a different name.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Return False
                    End If

                    ' The manager for this entity is needed to look up existing fields of the
                    ' sub-entity by alias.
                    Dim cm As CustomSubEntityManager(Of CustomSubEntityGallanex) = Me.HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(Me.EntityDescriptor)
                    ' The alias lookup uses the stripped name, the one the new field gets.
                    Dim fd As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(fieldname, cm)
                    If Not (fd Is Nothing) Then
                        MessageBox.Show("Field '" & txtFieldName.Text & "' already exists. Please use a different name.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Return False
                    End If

                    ' Email passes the enum value directly; every other type is passed as its Byte
                    ' value.
                    If uicboACTDataType.SelectedValue = FieldDataType.Email Then
                        FieldDescriptor = New FieldDescriptor(fieldname, fieldname, EntityDescriptor, FieldDataType.Email)
                    Else
                        FieldDescriptor = New FieldDescriptor(fieldname, fieldname, EntityDescriptor, CByte(uicboACTDataType.SelectedValue))
                    End If
                End If
            Else
                ' An existing field is renamed only when the stripped text differs from its
                ' current name.
                If FieldDescriptor.Name <> Gallanex.Common.Utilities.Strings.StripInvalidCharacters(txtFieldName.Text, "") Then FieldDescriptor.Name = Gallanex.Common.Utilities.Strings.StripInvalidCharacters(txtFieldName.Text, "")
            End If

            ' Assign the fiels desciptor properties

            FieldDescriptor.AllowEmpty = uiChkAllowBlank.Checked
            ' These flags are copied for new and existing fields alike.
            FieldDescriptor.IsTracked = uiChkGenerateHistory.Checked
            ' Opportunity fields never get IsPrimary from this form, and neither do Memo, Picture
            ' or the FULLNAME column, matching the tests in LoadField.
            If FieldDescriptor.RecordType <> RecordType.Opportunity Then
                If FieldDescriptor.FieldDataType <> FieldDataType.Memo AndAlso FieldDescriptor.FieldDataType <> FieldDataType.Picture AndAlso Me.FieldDescriptor.ColumnName <> "FULLNAME" Then
                    FieldDescriptor.IsPrimary = uiChkPrimaryField.Checked
                End If
            End If

            FieldDescriptor.IsReadOnly = Not uichkAllowEditing.Checked

            ' Precision is replaced only when the attribute already exists and the type is
            ' Currency or Decimal, using the two precision boxes as left and right precision.
            If FieldDescriptor.Attributes.Contains(FieldProperty.Precision) Then
                If FieldDescriptor.FieldDataType = FieldDataType.Currency Or FieldDescriptor.FieldDataType = FieldDataType.Decimal Then
                    FieldDescriptor.Attributes(FieldProperty.Precision) = New DecimalPrecisionAttribute(CInt(numLeftPrecision.Value), CInt(numRightPrecision.Value))
                End If
            End If

            ' The default value is replaced only when the descriptor already has the attribute,
            ' and the value type follows the data type.
            If FieldDescriptor.Attributes.Contains(FieldProperty.TriggerDefaultValue) Then
                If FieldDescriptor.FieldDataType = FieldDataType.YesNo Then
                    ' No logical selection saves False; otherwise the selected text compared
                    ' case-insensitively to TRUE gives the Boolean.
                    If cboLogicalDefaultValue.SelectedItem Is Nothing = True Then
                        FieldDescriptor.Attributes(FieldProperty.TriggerDefaultValue) = New Act.Framework.MutableEntities.DefaultFieldValueAttribute(False)
                    Else
                        Dim blnDefaultValue As Boolean = IIf(cboLogicalDefaultValue.SelectedItem.ToString.ToUpper = "TRUE", True, False)
                        FieldDescriptor.Attributes(FieldProperty.TriggerDefaultValue) = New Act.Framework.MutableEntities.DefaultFieldValueAttribute(blnDefaultValue)
                    End If
                ElseIf FieldDescriptor.FieldDataType = FieldDataType.Currency Then
                    ' Currency keeps its fraction by converting to Decimal.
                    FieldDescriptor.Attributes(FieldProperty.TriggerDefaultValue) = New Act.Framework.MutableEntities.DefaultFieldValueAttribute(CDec(uitxtDefautlValueNumeric.Value))
                ElseIf FieldDescriptor.FieldDataType = FieldDataType.Decimal Then
                    FieldDescriptor.Attributes(FieldProperty.TriggerDefaultValue) = New Act.Framework.MutableEntities.DefaultFieldValueAttribute(CInt(uitxtDefautlValueNumeric.Value))
                ElseIf FieldDescriptor.FieldDataType = FieldDataType.Number Then
                    ' Number converts with CInt, which rounds to the nearest integer, halves to
                    ' even.
                    FieldDescriptor.Attributes(FieldProperty.TriggerDefaultValue) = New Act.Framework.MutableEntities.DefaultFieldValueAttribute(CInt(uitxtDefautlValueNumeric.Value))
                Else
                    Try
                        ' Other types save the combo text as the default, which may be one of the
                        ' table tokens from PopulateDropDowns.
                        FieldDescriptor.Attributes(FieldProperty.TriggerDefaultValue) = New Act.Framework.MutableEntities.DefaultFieldValueAttribute(uicboDefautlValue.Text)
                    Catch ex As Exception
                        Throw
                    End Try

                End If
            End If

            ' Attach field length
            ' We want to make sure that we're not just setting the -same- type

            If FieldDescriptor.Attributes.Contains(FieldProperty.Length) Then
                ' For example, a stored length of 128 with 64 in the box is replaced; with 128 in
                ' the box the attribute is left alone.
                If CType(FieldDescriptor.Attributes(FieldProperty.Length), LengthAttribute).Length <> numFieldLength.Value Then
                    FieldDescriptor.Attributes(FieldProperty.Length) = New LengthAttribute(CInt(numFieldLength.Value))
                End If
            End If

            ' Set the mask

            If FieldDescriptor.Attributes.Contains(FieldProperty.Mask) Then
                ' The mask is replaced with the format text whenever the attribute exists, even
                ' when unchanged.
                FieldDescriptor.Attributes(FieldProperty.Mask) = New MaskAttribute(uitxtFieldFormat.Text)
            End If

            ' With the dropdown on, any existing binding is cleared and that state is saved under
            ' a database lock first; the new binding is then attached to the descriptor and saved
            ' by the HasChanges block below.
            If uiChkDropDown.Checked = True Then
                If Not (FieldDescriptor.Attributes(FieldProperty.PickList) Is Nothing) Then
                    FieldDescriptor.Attributes(FieldProperty.PickList) = PickListAttribute.None
                End If

                ' Unlock sits in Finally so the database is released even when the save throws.
                HostFramework.Database.LockDatabase(DatabaseLockReason.Update)
                Try
                    Cursor.Current = Cursors.WaitCursor
                    HostFramework.Fields.Save(FieldDescriptor)
                Finally
                    HostFramework.Database.UnlockDatabase()
                End Try

                ' Choosing (none) leaves the field unbound; any other entry is looked up by name
                ' and bound with the four option checkboxes.
                If uicboPickList.SelectedValue = "(none)" Then
                    If Not (FieldDescriptor.Attributes(FieldProperty.PickList) Is Nothing) Then
                        FieldDescriptor.Attributes(FieldProperty.PickList) = PickListAttribute.None
                    End If
                Else
                    Dim pck As PickList = HostFramework.PickLists.GetPickList(uicboPickList.SelectedValue)
                    FieldDescriptor.Attributes(FieldProperty.PickList) = New PickListAttribute(pck, uiChkLimitToList.Checked, uiChkMultiSelect.Checked, uiChkTypeAhead.Checked, uiChkShowDescription.Checked)
                End If
            Else
                ' With the dropdown off, any existing binding is cleared to None.
                If Not (FieldDescriptor.Attributes(FieldProperty.PickList) Is Nothing) Then
                    FieldDescriptor.Attributes(FieldProperty.PickList) = PickListAttribute.None
                End If
            End If

            If FieldDescriptor.Attributes.Contains(FieldProperty.LostFocus) Then

            End If
            If FieldDescriptor.Attributes.Contains(FieldProperty.Focus) Then

            End If
            If FieldDescriptor.Attributes.Contains(FieldProperty.ChangeTrigger) Then

            End If

            ' String.Empty also matches Nothing in VB, so a field with no alias gets its name; for
            ' example a new field Region ends up with alias Region.
            If FieldDescriptor.Alias = String.Empty Then
                FieldDescriptor.Alias = FieldDescriptor.Name
            End If
            ' Nothing is written when the descriptor reports no changes.
            If FieldDescriptor.HasChanges = True Then
                ' The caller's cursor is kept and restored after the save, while the wait cursor
                ' shows during the work.
                Dim saveCursor As Cursor = Cursor.Current
                Cursor.Current = Cursors.WaitCursor
                ' Notifications are suspended around the save and resumed in the Finally below.
                DescriptorBaseManager.SuspendNotification()
                Me.HostFramework.Database.LockDatabase(DatabaseLockReason.Update)
                Try
                    Application.DoEvents()
                    Cursor.Current = Cursors.WaitCursor
                    HostFramework.Fields.Save(FieldDescriptor)

                    ' The conversion runs after the save and compares the saved type with the
                    ' combo; for example an existing Character field with Memo selected is
                    ' converted to Memo's Byte value.
                    If FieldDescriptor.FieldDataType <> uicboACTDataType.SelectedValue Then
                        HostFramework.Fields.Convert(FieldDescriptor, CByte(uicboACTDataType.SelectedValue))
                    End If
                Finally
                    ' Also when the save or conversion fails: the lock is released and the
                    ' notifications resumed.
                    HostFramework.Database.UnlockDatabase()
                    Application.DoEvents()
                    ' The schema is refreshed before notifications resume.
                    HostFramework.Fields.RefreshSchema()
                    DescriptorBaseManager.ResumeNotification()
                End Try
                Application.DoEvents()
                Cursor.Current = saveCursor
            End If

            Return True

        Catch ex As NotImplementedException
            ' Both handlers show the message and report failure, so the form stays open for
            ' correction.
            MessageBox.Show(ex.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Runs once when the form loads so that panel 1 is shown and the Back and Next buttons match
    ''' it.
    ''' </summary>
    Private Sub frmFieldLoad(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        UpdatePanels()
    End Sub

    ''' <summary>
    ''' Mirrors uiBtnNext_Click: panel 2 is skipped when no dropdown is wanted, and the listed types
    ''' step back one more. For example, from panel 3 with the dropdown off and Character selected
    ''' the index goes 3, 2, 1; with the dropdown on and Date selected it goes 3, 2, 1.
    ''' </summary>
    Private Sub uiBtnBack_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnBack.Click
        _iCurrentPanel -= 1
        If _iCurrentPanel = 2 Then
            If uiChkDropDown.Checked = True Then
                'Do nothing since the user wants a dropdown list..
            Else
                _iCurrentPanel -= 1
            End If
        End If
        ' The type adjustment applies on every Back press, whatever panel was left; UpdatePanels
        ' then clamps a result below 1 back to 1.
        Select Case uicboACTDataType.SelectedValue
            Case FieldDataType.Address
                _iCurrentPanel -= 1
            Case FieldDataType.AnnualEvent
            Case FieldDataType.Character
            Case FieldDataType.Currency
            Case FieldDataType.Date
                _iCurrentPanel -= 1
            Case FieldDataType.DateTime
                _iCurrentPanel -= 1
            Case FieldDataType.Decimal
            Case FieldDataType.Email
                _iCurrentPanel -= 1
            Case FieldDataType.InitialCaps
            Case FieldDataType.Lowercase
            Case FieldDataType.Memo
                _iCurrentPanel -= 1
            Case FieldDataType.Number
            Case FieldDataType.Phone
                _iCurrentPanel -= 1
            Case FieldDataType.Picture
                _iCurrentPanel -= 1
            Case FieldDataType.Time
                _iCurrentPanel -= 1
            Case FieldDataType.Uppercase
            Case FieldDataType.URL
            Case FieldDataType.YesNo
        End Select
        UpdatePanels()
    End Sub

    ''' <summary>
    ''' Requires a name before leaving any panel. From panel 1 with the dropdown on and Character
    ''' selected the index becomes 2; with the dropdown off and Date selected it goes 2, 3, 4 and
    ''' UpdatePanels clamps it to 3.
    ''' </summary>
    Private Sub uiBtnNext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnNext.Click
        If txtFieldName.Text = "" Then
            MessageBox.Show("Field name cannot be blank!", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If
        ' Panel 2 holds the pick-list settings, so it is shown only when the dropdown box is
        ' checked.
        _iCurrentPanel = _iCurrentPanel + 1
        If _iCurrentPanel = 2 Then
            If uiChkDropDown.Checked = True Then
                'Do nothing since the user wants a dropdown list..
            Else
                _iCurrentPanel += 1
            End If
        End If

        ' The listed types add one more step on every Next press; the other types add none.
        Select Case uicboACTDataType.SelectedValue
            Case FieldDataType.Address
                _iCurrentPanel = _iCurrentPanel + 1
            Case FieldDataType.AnnualEvent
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
            Case FieldDataType.Lowercase
            Case FieldDataType.Memo
                _iCurrentPanel = _iCurrentPanel + 1
            Case FieldDataType.Number
            Case FieldDataType.Phone
                _iCurrentPanel = _iCurrentPanel + 1
            Case FieldDataType.Picture
                _iCurrentPanel = _iCurrentPanel + 1
            Case FieldDataType.Time
                _iCurrentPanel = _iCurrentPanel + 1
            Case FieldDataType.Uppercase
            Case FieldDataType.URL
            Case FieldDataType.YesNo
        End Select

        UpdatePanels()
    End Sub

    ''' <summary>
    ''' Clamps the panel index, sets the navigation buttons and brings the current panel to the
    ''' front. On panel 3 it hides all default, format, length and precision controls and then shows
    ''' only those that suit the selected data type.
    ''' </summary>
    Private Sub UpdatePanels()

        ' For example, an index of 4 left by Next becomes 3, and 0 left by Back becomes 1.
        If _iCurrentPanel > _iPanelCount Then
            _iCurrentPanel = _iPanelCount
        End If
        If _iCurrentPanel < 1 Then
            _iCurrentPanel = 1
        End If
        ' Back is disabled on panel 1 and Next on the last panel.
        uiBtnBack.Enabled = _iCurrentPanel > 1
        uiBtnNext.Enabled = _iCurrentPanel < _iPanelCount
        ' All panels fill the same area and overlap; BringToFront decides which one shows.
        pnl1FieldName.Dock = DockStyle.Fill
        pnl2Behavior.Dock = DockStyle.Fill
        pnl3Customize.Dock = DockStyle.Fill
        pnl4Triggers.Dock = DockStyle.Fill

        Select Case _iCurrentPanel
            Case 1
                pnl1FieldName.BringToFront()
            Case 2
                pnl2Behavior.BringToFront()
            Case 3
                pnl3Customize.BringToFront()
        End Select

        ' Everything is hidden first so that switching types never leaves controls from the
        ' previous type visible.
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

            Select Case uicboACTDataType.SelectedValue
                Case FieldDataType.Address
                    'Nothing to set.
                Case FieldDataType.AnnualEvent
                ' Text-like types show the text default combo, the format mask and the length.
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
                    ' Currency always shows two decimal places here, whatever the right precision
                    ' box holds.
                    uitxtDefautlValueNumeric.DecimalDigits = 2  ' precision
                    lblLeftPrecision.Visible = True
                    numLeftPrecision.Visible = True
                    lblRightPrecision.Visible = True
                    numRightPrecision.Visible = True
                Case FieldDataType.Date
                    'Nothing to set.
                Case FieldDataType.DateTime
                    'Nothing to set.
                Case FieldDataType.Decimal
                    uilblDefautlValueNumeric.Visible = True
                    uitxtDefautlValueNumeric.Visible = True
                    ' Decimal shows as many decimal places as the right precision box, which
                    ' numRightPrecision_ValueChanged keeps in step afterwards.
                    uitxtDefautlValueNumeric.DecimalDigits = CInt(numRightPrecision.Value)
                    lblLeftPrecision.Visible = True
                    numLeftPrecision.Visible = True
                    lblRightPrecision.Visible = True
                    numRightPrecision.Visible = True
                Case FieldDataType.Email
                    'Nothing to set.
                Case FieldDataType.InitialCaps
                    uilblDefautlValue.Visible = True
                    uicboDefautlValue.Visible = True
                    uilblFieldFormat.Visible = True
                    uitxtFieldFormat.Visible = True
                    lblFieldLength.Visible = True
                    numFieldLength.Visible = True
                Case FieldDataType.Lowercase
                    uilblDefautlValue.Visible = True
                    uicboDefautlValue.Visible = True
                    uilblFieldFormat.Visible = True
                    uitxtFieldFormat.Visible = True
                    lblFieldLength.Visible = True
                    numFieldLength.Visible = True
                Case FieldDataType.Memo
                    'Nothing to set.
                Case FieldDataType.Number
                    uilblDefautlValueNumeric.Visible = True
                    uitxtDefautlValueNumeric.Visible = True
                    ' Number allows whole values only, matching the CInt conversion in
                    ' SaveFieldChanges.
                    uitxtDefautlValueNumeric.DecimalDigits = 0 ' no precision
                Case FieldDataType.Phone
                    'Nothing to set.
                Case FieldDataType.Picture
                    'Nothing to set.
                Case FieldDataType.Time
                    'Nothing to set.
                Case FieldDataType.Uppercase
                    uilblDefautlValue.Visible = True
                    uicboDefautlValue.Visible = True
                    uilblFieldFormat.Visible = True
                    uitxtFieldFormat.Visible = True
                    lblFieldLength.Visible = True
                    numFieldLength.Visible = True
                Case FieldDataType.URL
                    uilblDefautlValue.Visible = True
                    uicboDefautlValue.Visible = True
                    uilblFieldFormat.Visible = True
                    uitxtFieldFormat.Visible = True
                    lblFieldLength.Visible = True
                    numFieldLength.Visible = True
                ' YesNo uses the logical combo in place of the text default; LoadField and
                ' SaveFieldChanges read index 1 or the text TRUE as true.
                Case FieldDataType.YesNo
                    uilblDefautlValue.Visible = True
                    cboLogicalDefaultValue.Visible = True
            End Select
        End If


        ' All three trigger groups show on panel 3 except for Picture, which keeps only the first.
        If _iCurrentPanel = 3 Then
            gbTrigger1.Visible = True
            gbTrigger2.Visible = True
            gbTrigger3.Visible = True
            Select Case uicboACTDataType.SelectedValue
                Case FieldDataType.Picture
                    gbTrigger2.Visible = False
                    gbTrigger3.Visible = False
                Case Else

            End Select
        End If
    End Sub

    ''' <summary>
    ''' The late-bound sender.checked reads the checkbox's own state, so the pick-list combo and
    ''' both buttons follow it. The same checkbox also decides whether Next and Back stop on panel
    ''' 2.
    ''' </summary>
    Private Sub uiChkDropDown_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles uiChkDropDown.CheckedChanged
        uicboPickList.Enabled = sender.checked
        btnDropdownEdit.Enabled = sender.checked
        btnDropdownCreate.Enabled = sender.checked
    End Sub

    ''' <summary>
    ''' The dialog result is set and the form closed only after a successful save; on failure the
    ''' user stays on the current panel.
    ''' </summary>
    Private Sub uiBtnFinish_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnFinish.Click
        If SaveFieldChanges() Then
            DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Keeps the numeric default box in step with the right precision, so a value of 4 shows four
    ''' decimal places.
    ''' </summary>
    Private Sub numRightPrecision_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles numRightPrecision.ValueChanged
        uitxtDefautlValueNumeric.DecimalDigits = CInt(numRightPrecision.Value)
    End Sub

#End Region

#Region "Prperties"

    ''' <summary>
    ''' Backing field for EntityDescriptor.
    ''' </summary>
    Dim _EntityDescriptor As CustomEntityDescriptor

    Private _HostTableName As ACTTableName
    ''' <summary>
    ''' Read only by SaveFieldChanges, and only when EntityDescriptor is Nothing, to pick the
    ''' built-in table for a new field.
    ''' </summary>
    Public Property HostTableName() As ACTTableName
        Get
            Return _HostTableName
        End Get
        Set(ByVal value As ACTTableName)
            _HostTableName = value
        End Set
    End Property

    ''' <summary>
    ''' Nothing selects the built-in table path in SaveFieldChanges; otherwise new fields are
    ''' created on this custom entity.
    ''' </summary>
    Public Property EntityDescriptor() As CustomEntityDescriptor
        Get
            Return _EntityDescriptor
        End Get
        Set(ByVal value As CustomEntityDescriptor)
            _EntityDescriptor = value
        End Set
    End Property

    ''' <summary>
    ''' After a successful Finish on a new field this holds the descriptor that was created and
    ''' saved, so the caller can read it.
    ''' </summary>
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
    ''' Hidden from the designer's property grid; the framework is supplied through the
    ''' constructors.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Property HostFramework() As ActFramework
        Get
            Return _HostFramework
        End Get
        Set(ByVal value As ActFramework)
            _HostFramework = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Opens the pick-list editor for a new list and, on OK, rebuilds the combo so the new list
    ''' appears, keeping the previous selection. Errors are written to the log instead of being
    ''' shown.
    ''' </summary>
    Private Sub btnDropdownCreate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDropdownCreate.Click
        Try
            ' The editor is opened with no pick list, so it starts a new one.
            Dim frm As New frmPickListEditor(Me.HostFramework, Nothing, String.Empty, True)
            If (frm.ShowDialog() = DialogResult.OK) Then
                Dim temp As Object = uicboPickList.SelectedItem
                uicboPickList.Items.Clear()
                uicboPickList.Items.Add("(none)")
                uicboPickList.Items.Add("Employees/Users")
                ' With a descriptor, only lists it can bind to are added; without one (a new
                ' field) every list is added.
                For Each pck As Object In HostFramework.PickLists.GetPickLists
                    If Not (FieldDescriptor Is Nothing) Then
                        If FieldDescriptor.CanBindTo(pck.Type) Then
                            uicboPickList.Items.Add(pck.Name)
                        End If
                    Else
                        uicboPickList.Items.Add(pck.Name)
                    End If
                Next
                ' Reselects the previous entry after the rebuild; the items are strings, so the
                ' match is by text.
                uicboPickList.SelectedItem = temp
            End If
            frm.Dispose()
        Catch ex As Exception
            LogError.Write(ex, "btnDropdownCreate_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the pick-list editor on the list named in the combo text and rebuilds the combo the
    ''' same way after OK. When no list has that name, a warning is shown instead.
    ''' </summary>
    Private Sub btnDropdownEdit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDropdownEdit.Click
        Try
            Dim pck As PickList = Nothing
            ' The lookup uses the visible combo text, so it works on whatever name is currently
            ' shown.
            pck = HostFramework.PickLists.GetPickList(uicboPickList.Text)
            If Not (pck Is Nothing) Then
                Dim frm As New frmPickListEditor(Me.HostFramework, pck, String.Empty, False)
                If (frm.ShowDialog() = DialogResult.OK) Then
                    Dim temp As Object = uicboPickList.SelectedItem
                    uicboPickList.Items.Clear()
                    uicboPickList.Items.Add("(none)")
                    uicboPickList.Items.Add("Employees/Users")
                    ' Same filtering rule as btnDropdownCreate_Click: bindable lists only when a
                    ' descriptor exists.
                    For Each pckTemp As Object In HostFramework.PickLists.GetPickLists
                        If Not (FieldDescriptor Is Nothing) Then
                            If FieldDescriptor.CanBindTo(pckTemp.Type) Then
                                uicboPickList.Items.Add(pckTemp.Name)
                            End If
                        Else
                            uicboPickList.Items.Add(pckTemp.Name)
                        End If
                    Next
                    uicboPickList.SelectedItem = temp
                End If
                frm.Dispose()
            Else
                MessageBox.Show("There is no pick list attached to the field.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnDropdownEdit_Click")
        End Try
    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles GroupBox1.Enter

    End Sub

End Class
