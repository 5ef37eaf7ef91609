' A three-step wizard dialog that creates a new field or edits an existing one on a custom entity,
' through the host framework. Each constructor stores the framework and the descriptors. It fills
' the data-type and default-value lists, then either copies the existing field into the controls
' or sets defaults for a new one. Back and Next move _iCurrentPanel, and UpdatePanels brings the
' matching panel forward and shows only the default-value controls that fit the chosen type.
' Finish calls SaveFieldChanges, which builds or updates the descriptor and saves it under a
' database lock. The dialog closes with OK only when that save reports success.
Imports Act.Framework
Imports Act.Framework.Database
Imports Act.Framework.PickLists

Public Class frmSubEntityFieldsGallanex

#Region "Private Members"

    ''' <summary>
    ''' One-based index of the wizard panel on show. Back and Next move it by one or two steps, and
    ''' UpdatePanels clamps it to the range 1 to _iPanelCount.
    ''' </summary>
    Private _iCurrentPanel As Integer = 1
    ''' <summary>
    ''' Upper bound used by the clamp and by the Next button's enabled state. With a value of 3,
    ''' UpdatePanels never brings pnl4Triggers forward.
    ''' </summary>
    Private _iPanelCount As Integer = 3

    ''' <summary>
    ''' The field being edited. Nothing means a new field, and SaveFieldChanges then assigns a
    ''' freshly built descriptor, so after a successful Finish this is never Nothing.
    ''' </summary>
    Private _FieldDescriptor As Act.Framework.Database.FieldDescriptor
    Private _CustomFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor

    ''' <summary>
    ''' Source of the field descriptor lists, pick lists, database lock and field saving. The
    ''' constructors set it before any other work, because PopulateDropDowns and the load methods
    ''' read from it at once.
    ''' </summary>
    Private _HostFramework As Act.Framework.ActFramework
    Private _HostApplication As Act.UI.ActApplication
    ''' <summary>
    ''' When this is set, new fields are built against this entity and checked for duplicate aliases
    ''' through its sub-entity manager. When it is Nothing, SaveFieldChanges builds the field with
    ''' RecordType.CustomEntityRecord and skips the duplicate check.
    ''' </summary>
    Private _EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor

#End Region

#Region "Public Properties"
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
    ''' Browsable(False) keeps the framework object out of the designer's property grid.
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
#End Region

#Region "Public Method Overloads"

    ''' <summary>
    ''' InitializeComponent must run first so the controls exist, and the lists must be filled
    ''' before LoadField selects from them. Each stage has its own Try, so a failure is shown in a
    ''' message box and the next stage still runs. For a new field, the given type and name
    ''' overwrite the defaults that LoadFieldNew sets. A Nothing DefaultFieldName throws in
    ''' ToString, and that error is caught and shown.
    ''' </summary>
    Public Sub New(ByVal HostFramework As Act.Framework.ActFramework, ByVal EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor, ByVal FieldDescriptor As Act.Framework.Database.FieldDescriptor, ByVal DefaultFieldDataType As Database.FieldDataType, ByVal DefaultFieldName As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.HostFramework = HostFramework
        Me.FieldDescriptor = FieldDescriptor
        Me.EntityDescriptor = EntityDescriptor
        Try
            PopulateDropDowns()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Gallanex.Common.Classes", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Try
            If Not Me.FieldDescriptor Is Nothing Then
                LoadField()
            Else
                LoadFieldNew()
                uicboACTDataType.SelectedItem = DefaultFieldDataType
                txtFieldName.Text = DefaultFieldName.ToString
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Gallanex.Common.Classes", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Always opens for a new field. FieldDescriptor is forced to Nothing, so SaveFieldChanges will
    ''' build a descriptor rather than rename one.
    ''' </summary>
    Public Sub New(ByVal HostFramework As Act.Framework.ActFramework, ByVal cEntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor,
                   ByVal DefaultFieldDataType As Database.FieldDataType, ByVal strFieldName As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.HostFramework = HostFramework
        Me.FieldDescriptor = Nothing
        Me.EntityDescriptor = cEntityDescriptor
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
    ''' Unlike the other constructors, no default type or name is applied. A Nothing
    ''' cFieldDescriptor therefore leaves the type at LoadFieldNew's index 1 (Character) and the
    ''' name box as the designer left it.
    ''' </summary>
    Public Sub New(ByVal HostFramework As Act.Framework.ActFramework, ByVal cEntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor,
                   ByVal cFieldDescriptor As Act.Framework.Database.FieldDescriptor)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.HostFramework = HostFramework
        Me.FieldDescriptor = cFieldDescriptor
        Me.EntityDescriptor = cEntityDescriptor


        Try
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

#End Region

#Region "Private Methods"
    ''' <summary>
    ''' The data types are added in a fixed order, and LoadFieldNew relies on that order: index 0 is
    ''' AnnualEvent and index 1 is Character.
    ''' </summary>
    Public Sub PopulateDropDowns()
        uicboACTDataType.Items.Clear()
        uicboACTDataType.Items.Add(FieldDataType.AnnualEvent)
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


        ' Tokens are gathered into four lists and only added to the combo after all of them are
        ' read and sorted. An error while reading descriptors therefore leaves the default-value
        ' list empty, and the empty Catch hides that error from the constructor.
        Dim arrList1 As New ArrayList
        Dim arrList2 As New ArrayList
        Dim arrList3 As New ArrayList
        Dim arrList4 As New ArrayList
        uicboDefautlValue.Items.Clear()
        Try
            For Each RecordCon As Contacts.ContactFieldDescriptor In HostFramework.Contacts.GetContactFieldDescriptors
                ' VB's = treats a Nothing string as empty, so a Nothing or empty alias both fall
                ' back to DisplayName. For example, a contact field with no alias and display name
                ' City becomes <TBL_CONTACT.City>.
                arrList1.Add("<TBL_CONTACT." & IIf(RecordCon.Alias = Nothing, RecordCon.DisplayName, RecordCon.Alias) & ">")
            Next
            For Each RecordCom As Act.Framework.Companies.CompanyFieldDescriptor In HostFramework.Companies.GetCompanyFieldDescriptors
                arrList2.Add("<TBL_COMPANY." & IIf(RecordCom.Alias = Nothing, RecordCom.DisplayName, RecordCom.Alias) & ">")
            Next
            For Each RecordCom As Act.Framework.Groups.GroupFieldDescriptor In HostFramework.Groups.GetGroupFieldDescriptors
                arrList3.Add("<TBL_GROUP." & IIf(RecordCom.Alias = Nothing, RecordCom.DisplayName, RecordCom.Alias) & ">")
            Next
            For Each RecordOpt As Act.Framework.MutableEntities.MutableEntityFieldDescriptor In HostFramework.Opportunities.GetMutableEntityFieldDescriptors
                arrList4.Add("<TBL_OPPORTUNITY." & IIf(RecordOpt.Alias = Nothing, RecordOpt.DisplayName, RecordOpt.Alias) & ">")
            Next
            ' Sorting happens inside each table's list only. The combo therefore shows contact,
            ' company, group and opportunity tokens in that block order, each block alphabetical.
            arrList1.Sort()
            arrList2.Sort()
            arrList3.Sort()
            arrList4.Sort()
            ' The blank first entry lets the user choose no default value.
            uicboDefautlValue.Items.Add("")
            For Each obj As Object In arrList1
                uicboDefautlValue.Items.Add(obj.ToString)
            Next
            For Each obj As Object In arrList2
                uicboDefautlValue.Items.Add(obj.ToString)
            Next
            For Each obj As Object In arrList3
                uicboDefautlValue.Items.Add(obj.ToString)
            Next
            For Each obj As Object In arrList4
                uicboDefautlValue.Items.Add(obj.ToString)
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Sets controls to the defaults for a field that does not exist yet. SelectedIndex 1 picks
    ''' Character, given the order PopulateDropDowns uses.
    ''' </summary>
    Public Sub LoadFieldNew()
        Try
            uicboACTDataType.SelectedIndex = 1
            uiChkAllowBlank.Checked = True
            uiChkGenerateHistory.Checked = False
            uiChkPrimaryField.Enabled = False
            uiChkPrimaryField.Checked = False
            ' Changing this check can fire uiChkDropDown_CheckedChanged, which disables the
            ' pick-list controls. The block below then sets their enabled state again.
            uiChkDropDown.Checked = False
            uicboPickList.Enabled = False
            btnDropdownEdit.Enabled = False
            btnDropdownCreate.Enabled = False
            uiChkLimitToList.Checked = False
            uiChkMultiSelect.Checked = False
            uiChkShowDescription.Checked = False
            uiChkTypeAhead.Checked = False

            ' No descriptor exists yet to test CanBindTo against, so every pick list name is
            ' offered, after the (none) and Employees/Users entries. The list therefore holds at
            ' least two items at the check below.
            uicboPickList.Items.Clear()
            uicboPickList.Items.Add("(none)")
            uicboPickList.Items.Add("Employees/Users")
            For Each record As Object In HostFramework.PickLists.GetPickLists
                uicboPickList.Items.Add(record.Name)
            Next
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
            ' A new field starts at length 128. LoadField instead uses the field's stored length,
            ' or 0 when the field has none.
            numFieldLength.Value = 128

        Catch ex As Exception
            ' Throw without an argument keeps the original stack. The constructor's Catch shows
            ' the message.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Copies an existing descriptor into every wizard control. This needs a non-Nothing
    ''' FieldDescriptor and the lists already filled by PopulateDropDowns.
    ''' </summary>
    Public Sub LoadField()
        Try
            'Field Name: Name and Type
            txtFieldName.Text = FieldDescriptor.Name
            ' A field with no alias gets an editable alias box, and SaveFieldChanges later fills
            ' the alias from it. An existing alias is shown read-only.
            If FieldDescriptor.Alias = Nothing Then
                txtAlias.Text = String.Empty
                txtAlias.Enabled = True
            Else
                txtAlias.Text = FieldDescriptor.Alias
                txtAlias.Enabled = False
            End If
            uicboACTDataType.SelectedItem = FieldDescriptor.FieldDataType
            uiChkAllowBlank.Checked = FieldDescriptor.AllowEmpty
            uiChkGenerateHistory.Checked = FieldDescriptor.IsTracked


            ' Primary is offered only for types other than Memo and Picture, and not on the
            ' FULLNAME column. SaveFieldChanges applies the same test, plus a record-type test,
            ' before writing IsPrimary.
            If FieldDescriptor.FieldDataType <> FieldDataType.Memo AndAlso FieldDescriptor.FieldDataType <> FieldDataType.Picture AndAlso FieldDescriptor.ColumnName <> "FULLNAME" Then
                uiChkPrimaryField.Enabled = True
                uiChkPrimaryField.Checked = FieldDescriptor.IsPrimary
            Else
                uiChkPrimaryField.Enabled = False
                uiChkPrimaryField.Checked = False
            End If
            ' Whether the descriptor supports binding decides whether any pick-list control can be
            ' used.
            uiChkDropDown.Enabled = FieldDescriptor.IsBindingSupported

            uicboPickList.Enabled = FieldDescriptor.IsBindingSupported
            btnDropdownEdit.Enabled = FieldDescriptor.IsBindingSupported
            btnDropdownCreate.Enabled = FieldDescriptor.IsBindingSupported
            uicboPickList.Items.Clear()
            uicboPickList.Items.Add("(none)")
            ' Unlike LoadFieldNew and the editor buttons, only lists that pass CanBindTo are
            ' offered here, and no Employees/Users entry is added. The loop variable is Object, so
            ' Name and Type are resolved at run time.
            For Each picklist As Object In HostFramework.PickLists.GetPickLists
                If FieldDescriptor.CanBindTo(picklist.Type) Then
                    uicboPickList.Items.Add(picklist.Name)
                End If
            Next
            ' A count of one means only (none) is present, so no pick list can bind to this field.
            If uicboPickList.Items.Count <= 1 Then
                uicboPickList.SelectedItem = "(none)"
            Else
                ' The stored pick list is selected by its name, and the drop-down options are
                ' copied into the checks. A missing ID or a failed lookup falls back to (none).
                If FieldDescriptor.Attributes.Contains(FieldProperty.PickList) Then
                    Dim oPickListAtt As PickListAttribute = FieldDescriptor.Attributes.Item(FieldProperty.PickList)
                    Dim oPickList As Act.Framework.PickLists.PickList = Nothing
                    ' The lookup runs only when the stored ID differs from its type's default
                    ' value, which Nothing stands for here.
                    If oPickListAtt.PickListID <> Nothing Then
                        oPickList = HostFramework.PickLists.GetPickList(oPickListAtt.PickListID)
                    End If
                    If Not oPickList Is Nothing Then
                        uicboPickList.SelectedItem = HostFramework.PickLists.GetPickList(CType(FieldDescriptor.Attributes.Item(FieldProperty.PickList), Act.Framework.Database.PickListAttribute).PickListID).Name
                        uicboPickList.Enabled = True
                        btnDropdownEdit.Enabled = True
                        btnDropdownCreate.Enabled = True
                        ' Setting Checked can fire uiChkDropDown_CheckedChanged, which re-enables
                        ' the same pick-list controls.
                        uiChkDropDown.Checked = True
                        uiChkDropDown.Enabled = True
                        uiChkLimitToList.Checked = oPickListAtt.IsLimitToList
                        uiChkMultiSelect.Checked = oPickListAtt.IsMultiSelect

                        If True Then
                            uiChkShowDescription.Checked = False
                            uiChkShowDescription.Enabled = False
                        ElseIf uiChkLimitToList.Checked Then
                            uiChkShowDescription.Checked = False
                            uiChkShowDescription.Enabled = False
                        Else
                            uiChkShowDescription.Checked = oPickListAtt.ShowDescription
                        End If
                        uiChkTypeAhead.Checked = oPickListAtt.IsTypeAhead
                    Else
                        uicboPickList.SelectedItem = "(none)"
                    End If
                Else
                    uicboPickList.SelectedItem = "(none)"
                End If
            End If
            ' The form asks whether editing is allowed, so the read-only flag is shown inverted.
            uichkAllowEditing.Checked = Not FieldDescriptor.IsReadOnly

            ' A Nothing attribute is treated as having no default. Otherwise the default goes to
            ' the control that UpdatePanels shows for the field's type.
            Dim oDefValAtt As DefaultValueAttribute = FieldDescriptor.Attributes.Item(FieldProperty.DefaultValue)
            If Not oDefValAtt Is Nothing Then
                uicboDefautlValue.Text = oDefValAtt.DefaultValue
                If FieldDescriptor.FieldDataType = FieldDataType.YesNo Then

                    ' Matching ignores case. For example, true or TRUE selects index 0, while
                    ' False or 0 selects index 1.
                    If oDefValAtt.DefaultValue.ToString.ToUpper = "TRUE" Then
                        cboLogicalDefaultValue.SelectedIndex = 0
                    Else
                        cboLogicalDefaultValue.SelectedIndex = 1
                    End If
                ElseIf FieldDescriptor.FieldDataType = FieldDataType.Currency Then
                    ' Currency, Decimal and Number defaults go into the numeric box. The Object
                    ' value is converted on assignment.
                    uitxtDefautlValueNumeric.Value = oDefValAtt.DefaultValue
                ElseIf FieldDescriptor.FieldDataType = FieldDataType.Decimal Then
                    uitxtDefautlValueNumeric.Value = oDefValAtt.DefaultValue
                ElseIf FieldDescriptor.FieldDataType = FieldDataType.Number Then
                    uitxtDefautlValueNumeric.Value = oDefValAtt.DefaultValue
                Else
                    uicboDefautlValue.Text = oDefValAtt.DefaultValue
                End If
            Else
                uicboDefautlValue.Text = String.Empty
            End If

            If FieldDescriptor.Attributes.Contains(FieldProperty.DefaultValue) Then
            End If

            ' A field with no mask shows a blank format box. SaveFieldChanges writes the format
            ' back only if the mask attribute exists.
            Dim oMaskAtt As MaskAttribute = FieldDescriptor.Attributes(FieldProperty.Mask)

            If Not oMaskAtt Is Nothing Then
                uitxtFieldFormat.Text = oMaskAtt.Mask
            Else
                uitxtFieldFormat.Text = ""
            End If

            ' A missing length shows 0. Assigning a value outside the control's Minimum and
            ' Maximum throws, and the constructor shows that error.
            Dim oLengthAtt As LengthAttribute = FieldDescriptor.Attributes(FieldProperty.Length)
            If Not oLengthAtt Is Nothing Then
                numFieldLength.Value = oLengthAtt.Length
            Else
                numFieldLength.Value = 0
            End If

            ' Without a precision attribute, both precision controls keep their designer values.
            ' UpdatePanels then uses the right-hand value as the decimal digits for Decimal
            ' defaults.
            Dim oPrecisionAtt As DecimalPrecisionAttribute = FieldDescriptor.Attributes.Item(FieldProperty.DecimalPrecision)
            If Not oPrecisionAtt Is Nothing Then
                numLeftPrecision.Value = CDec(oPrecisionAtt.LeftPrecision)
                numRightPrecision.Value = CDec(oPrecisionAtt.RightPrecision)
            End If

            Dim oTriggerAtt As TriggerAttribute = FieldDescriptor.Attributes(FieldProperty.Trigger)
            Dim oFocusAtt As FocusAttribute = FieldDescriptor.Attributes(FieldProperty.Focus)
            Dim oLostFocusAtt As LostFocusAttribute = FieldDescriptor.Attributes(FieldProperty.LostFocus)

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when the field was saved or nothing changed. It returns False, keeping the
    ''' dialog open, after a duplicate alias or any exception, each reported in a message box. Most
    ''' attributes are rewritten only when the descriptor already holds them, so a new descriptor
    ''' keeps only those its constructor created.
    ''' </summary>
    Private Function SaveFieldChanges() As Boolean
        Try
            If FieldDescriptor Is Nothing Then
                ' The same stripped text becomes both the field name and its display name.
                Dim strFieldname As String = Gallanex.Common.Utilities.Strings.StripInvalidCharacters(Me.txtFieldName.Text, "")
                If EntityDescriptor Is Nothing Then
                    ' The selected item is converted through Byte to FieldDataType, so the type's
                    ' numeric value must fit in 0 to 255.
                    Me.FieldDescriptor = New Act.Framework.Database.FieldDescriptor(strFieldname, strFieldname, RecordType.CustomEntityRecord, CType(CType(uicboACTDataType.SelectedItem, Byte), Database.FieldDataType))
                Else
                    Dim mgr As CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = Me.HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(Me.EntityDescriptor)
                    Dim desc As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
                    ' Looks the stripped name up by alias on the sub-entity. A match stops the save
                    ' and keeps the dialog open.
                    desc = CustomSubEntity.GetFieldDescriptorByAlias(strFieldname, mgr)
                    If Not desc Is Nothing Then
                        MessageBox.Show("Field '" & Me.txtFieldName.Text & "' already exists. Please use a different name.", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return False
                    End If

                    If uicboACTDataType.SelectedItem = FieldDataType.Email Then
                        Me.FieldDescriptor = New Act.Framework.Database.FieldDescriptor(strFieldname, strFieldname, Me.EntityDescriptor, FieldDataType.Email)
                    Else
                        Me.FieldDescriptor = New Act.Framework.Database.FieldDescriptor(strFieldname, strFieldname, Me.EntityDescriptor, CType(CType(uicboACTDataType.SelectedItem, Byte), Database.FieldDataType))
                    End If

                End If
            Else
                ' The rename happens only when the stripped text differs, so an unchanged name is
                ' never reassigned.
                If Me.FieldDescriptor.Name <> Gallanex.Common.Utilities.Strings.StripInvalidCharacters(Me.txtFieldName.Text, "") Then
                    Me.FieldDescriptor.Name = Gallanex.Common.Utilities.Strings.StripInvalidCharacters(Me.txtFieldName.Text, "")
                End If
            End If

            Me.FieldDescriptor.AllowEmpty = uiChkAllowBlank.Checked
            Me.FieldDescriptor.IsTracked = uiChkGenerateHistory.Checked

            ' IsPrimary is written only when the record type is not Entity, the data type is not
            ' Memo or Picture, and the column is not FULLNAME. Otherwise the flag keeps its prior
            ' value.
            If FieldDescriptor.RecordType <> RecordType.Entity AndAlso FieldDescriptor.FieldDataType <> FieldDataType.Memo AndAlso FieldDescriptor.FieldDataType <> FieldDataType.Picture AndAlso FieldDescriptor.ColumnName <> "FULLNAME" Then Me.FieldDescriptor.IsPrimary = uiChkPrimaryField.Checked
            Me.FieldDescriptor.IsReadOnly = Not uichkAllowEditing.Checked

            ' Precision is replaced only for Currency and Decimal fields that already carry the
            ' attribute. For example, left 10 and right 2 give DecimalPrecisionAttribute(10, 2).
            If FieldDescriptor.Attributes.Contains(FieldProperty.DecimalPrecision) Then
                If FieldDescriptor.FieldDataType = FieldDataType.Currency Or FieldDescriptor.FieldDataType = FieldDataType.Decimal Then
                    FieldDescriptor.Attributes.Item(FieldProperty.DecimalPrecision) = New DecimalPrecisionAttribute(CInt(numLeftPrecision.Value), CInt(numRightPrecision.Value))
                End If
            End If

            ' Each type stores its default in its own value type. YesNo stores a Boolean, and no
            ' selection means False. Currency and Decimal store a Decimal. Number stores an Int32,
            ' where Convert.ToInt32 rounds half to even, so 2.5 becomes 2. Other types store the
            ' combo text, which may be a <TBL_...> token.
            If FieldDescriptor.Attributes.Contains(FieldProperty.DefaultValue) Then
                If FieldDescriptor.FieldDataType = FieldDataType.YesNo Then
                    If cboLogicalDefaultValue.SelectedItem Is Nothing Then
                        FieldDescriptor.Attributes.Item(FieldProperty.DefaultValue) = New DefaultValueAttribute(False)
                    Else
                        Dim cDefaultValue As Boolean = IIf(cboLogicalDefaultValue.SelectedItem.ToString.ToUpper = "TRUE", True, False)
                        FieldDescriptor.Attributes.Item(FieldProperty.DefaultValue) = New DefaultValueAttribute(cDefaultValue)
                    End If
                ElseIf FieldDescriptor.FieldDataType = FieldDataType.Currency Then
                    FieldDescriptor.Attributes.Item(FieldProperty.DefaultValue) = New DefaultValueAttribute(DirectCast(uitxtDefautlValueNumeric.Value, Decimal))
                ElseIf FieldDescriptor.FieldDataType = FieldDataType.Decimal Then
                    FieldDescriptor.Attributes.Item(FieldProperty.DefaultValue) = New DefaultValueAttribute(DirectCast(uitxtDefautlValueNumeric.Value, Decimal))
                ElseIf FieldDescriptor.FieldDataType = FieldDataType.Number Then
                    FieldDescriptor.Attributes.Item(FieldProperty.DefaultValue) = New DefaultValueAttribute(Convert.ToInt32(uitxtDefautlValueNumeric.Value))
                Else
                    Try
                        FieldDescriptor.Attributes.Item(FieldProperty.DefaultValue) = New DefaultValueAttribute(uicboDefautlValue.Text)
                    Catch ex As Exception
                        Dim strConvert As String = ""
                        Throw
                    End Try
                End If
            End If

            If FieldDescriptor.Attributes.Contains(FieldProperty.Length) Then
                ' The length attribute is replaced only when the number differs, so an unchanged
                ' length does not add a change.
                If CType(FieldDescriptor.Attributes.Item(FieldProperty.Length), Act.Framework.Database.LengthAttribute).Length <> numFieldLength.Value Then
                    FieldDescriptor.Attributes.Item(FieldProperty.Length) = New LengthAttribute(CInt(numFieldLength.Value))
                End If
            End If
            If FieldDescriptor.Attributes.Contains(FieldProperty.Mask) Then
                FieldDescriptor.Attributes.Item(FieldProperty.Mask) = New MaskAttribute(uitxtFieldFormat.Text)
            End If

            ' With the drop-down checked, any existing binding is first cleared to None and saved
            ' under the lock. The chosen list is then attached, and the HasChanges save below
            ' writes it. The Finally releases the lock even if the save throws.
            If uiChkDropDown.Checked = True Then
                If Not FieldDescriptor.Attributes.Item(FieldProperty.PickList) Is Nothing Then
                    FieldDescriptor.Attributes.Item(FieldProperty.PickList) = PickListAttribute.None
                End If
                Me.HostFramework.Database.LockDatabase(DatabaseLockReason.FieldChange)
                Try
                    Me.HostFramework.Fields.Save(FieldDescriptor)
                Finally
                    Me.HostFramework.Database.UnlockDatabase()
                End Try
                If uicboPickList.SelectedItem = "(none)" Then
                    If Not FieldDescriptor.Attributes.Item(FieldProperty.PickList) Is Nothing Then
                        FieldDescriptor.Attributes.Item(FieldProperty.PickList) = PickListAttribute.None
                    End If
                Else
                    ' The combo holds names, so the list is looked up by its name. The four checks
                    ' become the binding's options.
                    Dim cpicklist As Act.Framework.PickLists.PickList = Me.HostFramework.PickLists.GetPickList(uicboPickList.SelectedItem)
                    FieldDescriptor.Attributes.Item(FieldProperty.PickList) = New PickListAttribute(cpicklist, uiChkLimitToList.Checked, uiChkMultiSelect.Checked, uiChkTypeAhead.Checked, uiChkShowDescription.Checked)
                End If
            Else
                ' An unchecked drop-down removes any binding the field had.
                If Not FieldDescriptor.Attributes.Item(FieldProperty.PickList) Is Nothing Then
                    FieldDescriptor.Attributes.Item(FieldProperty.PickList) = PickListAttribute.None
                End If
            End If
            If FieldDescriptor.Attributes.Contains(FieldProperty.LostFocus) Then
            End If
            If FieldDescriptor.Attributes.Contains(FieldProperty.Focus) Then
            End If
            If FieldDescriptor.Attributes.Contains(FieldProperty.Trigger) Then
            End If
            ' An empty alias takes the one typed in the alias box, else the field name.
            If FieldDescriptor.Alias = String.Empty Then
                FieldDescriptor.Alias = IIf(txtAlias.Text = String.Empty, FieldDescriptor.Name, txtAlias.Text)
            End If
            ' The save, and any type conversion, runs only when the descriptor reports changes.
            ' Notifications stay suspended and the database stays locked for the whole step. The
            ' Finally unlocks and resumes them even on failure. The schema is refreshed
            ' afterwards.
            If FieldDescriptor.HasChanges Then
                Dim oCursor As Windows.Forms.Cursor = Windows.Forms.Cursor.Current
                Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
                DescriptorBaseManager.SuspendNotification()

                Me.HostFramework.Database.LockDatabase(DatabaseLockReason.FieldChange)
                Try
                    Me.HostFramework.Fields.Save(FieldDescriptor)
                    ' A new descriptor was built with the selected type, so Convert runs only when
                    ' an existing field's type was changed. For example, picking Decimal for a
                    ' Character field saves it first and then converts it to Decimal.
                    If FieldDescriptor.FieldDataType <> uicboACTDataType.SelectedItem Then
                        Me.HostFramework.Fields.Convert(FieldDescriptor, CType(CType(uicboACTDataType.SelectedItem, Byte), Database.FieldDataType))
                    End If
                Finally
                    Me.HostFramework.Database.UnlockDatabase()
                    DescriptorBaseManager.ResumeNotification()
                End Try

                Me.HostFramework.Fields.RefreshSchema()

                Windows.Forms.Cursor.Current = oCursor


            End If

        Catch ex As NotImplementedException
            MessageBox.Show(ex.Message, "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Shows panel 1 with Back disabled when the dialog first appears.
    ''' </summary>
    Private Sub frmFieldLoad(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        UpdatePanels()
    End Sub


    ''' <summary>
    ''' Mirrors uiBtnNext_Click. Panel 2 is skipped when the drop-down is unchecked, and the types
    ''' with an extra step move back once more. For example, from panel 3 with Date selected: 3
    ''' becomes 2, then Date makes it 1, so panel 1 is shown.
    ''' </summary>
    Private Sub uiBtnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnBack.Click
        _iCurrentPanel = _iCurrentPanel - 1

        If _iCurrentPanel = 2 Then
            If uiChkDropDown.Checked = True Then
            Else
                _iCurrentPanel = _iCurrentPanel - 1

            End If
        End If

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
            Case FieldDataType.Lowercase
            Case FieldDataType.Memo
                _iCurrentPanel = _iCurrentPanel - 1
            Case FieldDataType.Number
            Case FieldDataType.Phone
                _iCurrentPanel = _iCurrentPanel - 1
            Case FieldDataType.Picture
                _iCurrentPanel = _iCurrentPanel - 1
            Case FieldDataType.Time
                _iCurrentPanel = _iCurrentPanel - 1
            Case FieldDataType.Uppercase
            Case FieldDataType.URL
            Case FieldDataType.YesNo

        End Select

        UpdatePanels()
    End Sub

    ''' <summary>
    ''' Panel 2 is reached only when the drop-down is checked and the type adds no extra step. For
    ''' example, Character with the drop-down checked goes from 1 to 2. Unchecked, it goes from 1 to
    ''' 3. Date always goes from 1 to 3, and a value of 4 is clamped to 3 by UpdatePanels.
    ''' </summary>
    Private Sub uiBtnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnNext.Click
        _iCurrentPanel = _iCurrentPanel + 1

        If _iCurrentPanel = 2 Then
            If uiChkDropDown.Checked = True Then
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
    ''' Every panel fills the client area, and BringToFront decides which one is seen. Only indexes
    ''' 1 to 3 have a case, so the clamp above bounds the panels that can be shown.
    ''' </summary>
    Private Sub UpdatePanels()
        If _iCurrentPanel > _iPanelCount Then _iCurrentPanel = _iPanelCount
        If _iCurrentPanel < 1 Then _iCurrentPanel = 1

        uiBtnBack.Enabled = (_iCurrentPanel > 1)
        uiBtnNext.Enabled = (_iCurrentPanel < (_iPanelCount))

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

        ' On panel 3, all default-value controls are hidden first, and only the set for the chosen
        ' type is shown. Character, InitialCaps, Lowercase, Uppercase and URL get text default,
        ' format and length controls. Currency and Decimal get a numeric default with precision.
        ' Number gets a whole-number default. YesNo gets the logical list. Other types get none.
        If _iCurrentPanel = 3 Then
            Me.cboLogicalDefaultValue.Visible = False
            Me.uilblDefautlValue.Visible = False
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
                    ' Currency defaults always show 2 decimals. Decimal instead follows the right
                    ' precision control.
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
                    uitxtDefautlValueNumeric.DecimalDigits = CInt(numRightPrecision.Value)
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
                Case FieldDataType.Lowercase
                    uilblDefautlValue.Visible = True
                    uicboDefautlValue.Visible = True
                    uilblFieldFormat.Visible = True
                    uitxtFieldFormat.Visible = True
                    lblFieldLength.Visible = True
                    numFieldLength.Visible = True
                Case FieldDataType.Memo
                Case FieldDataType.Number
                    uilblDefautlValueNumeric.Visible = True
                    uitxtDefautlValueNumeric.Visible = True
                    uitxtDefautlValueNumeric.DecimalDigits = 0
                Case FieldDataType.Phone
                Case FieldDataType.Picture
                Case FieldDataType.Time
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
                Case FieldDataType.YesNo
                    uilblDefautlValue.Visible = True
                    cboLogicalDefaultValue.Visible = True


            End Select

            ' All three trigger group boxes are shown, except that Picture hides the second and
            ' third.
            If _iCurrentPanel = 3 Then
                gbTrigger1.Visible = True
                gbTrigger2.Visible = True
                gbTrigger3.Visible = True
                Select Case uicboACTDataType.SelectedItem
                    Case FieldDataType.Picture
                        gbTrigger2.Visible = False
                        gbTrigger3.Visible = False
                End Select
            End If
        End If

    End Sub

    ''' <summary>
    ''' The sender is late-bound, so its checked property is read at run time. The pick-list
    ''' controls are enabled exactly when the drop-down check is on.
    ''' </summary>
    Private Sub uiChkDropDown_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiChkDropDown.CheckedChanged
        uicboPickList.Enabled = sender.checked
        btnDropdownEdit.Enabled = sender.checked
        btnDropdownCreate.Enabled = sender.checked
    End Sub

    ''' <summary>
    ''' The dialog reports OK and closes only when SaveFieldChanges returns True. Otherwise it stays
    ''' open for correction.
    ''' </summary>
    Private Sub uiBtnFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnFinish.Click
        If SaveFieldChanges() Then
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Keeps the numeric default box's decimals in step with the right precision. On entering panel
    ''' 3, UpdatePanels overrides this with 2 for Currency and 0 for Number.
    ''' </summary>
    Private Sub numRightPrecision_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numRightPrecision.ValueChanged
        uitxtDefautlValueNumeric.DecimalDigits = CInt(numRightPrecision.Value)
    End Sub

    ''' <summary>
    ''' Opens the editor with no list, to create one. After OK, the pick-list combo is rebuilt,
    ''' filtered by CanBindTo when a descriptor exists, and the earlier selection is restored.
    ''' Errors are only logged, not shown to the user.
    ''' </summary>
    Private Sub btnDropdownCreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDropdownCreate.Click
        Try
            Dim frm As New frmPickListEditor(HostFramework, Nothing, String.Empty, True)
            If frm.ShowDialog = DialogResult.OK Then
                Dim selected As Object = uicboPickList.SelectedItem
                uicboPickList.Items.Clear()
                uicboPickList.Items.Add("(none)")
                uicboPickList.Items.Add("Employees/Users")
                For Each record As Object In HostFramework.PickLists.GetPickLists
                    If Not FieldDescriptor Is Nothing Then
                        If FieldDescriptor.CanBindTo(record.Type) Then
                            uicboPickList.Items.Add(record.Name)
                        End If
                    Else
                        uicboPickList.Items.Add(record.Name)
                    End If
                Next
                uicboPickList.SelectedItem = selected
            End If
            frm.Dispose()

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "btnDropdownCreate_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the pick list by the combo's current text. With no match, the user is told no list
    ''' is attached. After OK, the combo is rebuilt and reselected the same way as after creating a
    ''' list.
    ''' </summary>
    Private Sub btnDropdownEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDropdownEdit.Click
        Try
            Dim picklist As Act.Framework.PickLists.PickList = Nothing
            picklist = HostFramework.PickLists.GetPickList(uicboPickList.Text)
            If Not picklist Is Nothing Then
                Dim frm As New frmPickListEditor(HostFramework, picklist, String.Empty, False)
                If frm.ShowDialog = DialogResult.OK Then
                    Dim selected As Object = uicboPickList.SelectedItem
                    uicboPickList.Items.Clear()
                    uicboPickList.Items.Add("(none)")
                    uicboPickList.Items.Add("Employees/Users")
                    For Each record As Object In HostFramework.PickLists.GetPickLists
                        If Not FieldDescriptor Is Nothing Then
                            If FieldDescriptor.CanBindTo(record.Type) Then
                                uicboPickList.Items.Add(record.Name)
                            End If
                        Else
                            uicboPickList.Items.Add(record.Name)
                        End If
                    Next
                    uicboPickList.SelectedItem = selected
                End If
                frm.Dispose()
            Else
                MessageBox.Show("There is no pick list attached to the field.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "btnDropdownEdit_Click")
        End Try
    End Sub

#End Region

End Class
