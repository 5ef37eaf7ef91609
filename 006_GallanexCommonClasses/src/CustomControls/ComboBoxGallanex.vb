' Provides a combo box that edits one record field in either of two modes. In custom-entity mode,
' setting EntityManager or a binding-source item change runs RefreshUI, which resolves
' ACTFieldDescriptor from the ACTField alias once. The Value, ValueNumber and ValueDecimal
' properties then convert between the displayed text and typed numbers. In table mode, ACTTable
' must be set before ACTField, and HostApplication and HostFramework before both. Setting ACTField
' subscribes to the host's current-record events, whose handler DropdownGetValue loads the text
' and re-attaches DropdownSetValue to TextChanged so that edits are written back. Value changes
' can also switch a named tab control's page and flag empty required fields through an
' ErrorProvider.
Imports Act.Framework
Imports Act.Framework.Database
Imports Act.Framework.MutableEntities
Imports Act.Framework.CustomEntities
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.Security
Imports System.ComponentModel

Namespace CustomControls
<System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.ComboBox))>
Public Class ComboBoxGallanex
    Inherits ComboBoxMultiSelect

#Region " Variables "
    Private _value As String = String.Empty
    ''' <summary>
    ''' Used for Data binding so field will appear on the Add/Edit dialogs
    ''' </summary>
    Private _ACTPropertyName As String = "Value"
    ''' <summary>
    ''' Mirrored onto the inner dropdown's Enabled flag by IsReadOnly; the combo box itself stays
    ''' enabled.
    ''' </summary>
    Private _IsReadOnly As Boolean = False
    Private _picklist As Act.Framework.PickLists.PickList
    Private _FieldDescriptor As Act.Framework.Database.FieldDescriptor
    ''' <summary>
    ''' Database-level descriptor used only by the required-field check; SetErrorProvider resolves
    ''' it on first use and then reuses it, so a later change of ACTFieldDescriptor does not refresh
    ''' it.
    ''' </summary>
    Private _CustomFieldDescriptor As Act.Framework.Database.FieldDescriptor
    ''' <summary>
    ''' Created in the constructor and owned by this control; SetErrorProvider is the only code that
    ''' sets or clears its message.
    ''' </summary>
    Private _ErrorProvider As System.Windows.Forms.ErrorProvider
    ''' <summary>
    ''' Precision appended to the "c" and "n" format strings; with the default 2, a Currency value
    ''' of 1234.5 becomes format "c2", shown as "$1,234.50" under an en-US culture.
    ''' </summary>
    Private _DecimalDigits As Integer = 2

    ''' <summary>
    ''' The name of the Custom Entity this control is 'attached' to.
    ''' </summary>
    Private _EntityName As String = String.Empty
    ''' <summary>
    ''' The Custom Entity this control is 'attached' to.
    ''' </summary>
    Private _EntityDescriptor As CustomEntityDescriptor
    ''' <summary>
    ''' A Custom subentity
    ''' </summary>
    Private _EntityBindingSource As BindingSource
    ''' <summary>
    ''' The custom entity manager holding the values to be edited on this form
    ''' </summary>
    Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    ''' <summary>
    ''' A list of CustomSubEntityGallanex objects.
    ''' </summary>
    Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
    ''' <summary>
    ''' Local variable to hold the Entity Icon property.
    ''' </summary>
    Private _EntityIcon As System.Drawing.Icon
    ''' <summary>
    ''' Local variable to hold the Entity Bitmap property.
    ''' </summary>
    Private _EntityBitMap As System.Drawing.Bitmap
    ''' <summary>
    ''' The DB field that this control is linked to
    ''' </summary>
    Private _DataBaseFieldDescriptor As FieldDescriptor
    ''' <summary>
    ''' An instance of the ACT! framework.
    ''' </summary>
    Private _HostFramework As Act.Framework.ActFramework
    ''' <summary>
    ''' A referance to the host application
    ''' </summary>
    Private _HostApplication As Act.UI.ActApplication
    ''' <summary>
    ''' Table-mode field name; in custom-entity mode RefreshUI also uses it as the alias to look up
    ''' ACTFieldDescriptor.
    ''' </summary>
    Private _ACTField As String = String.Empty
    ''' <summary>
    ''' Expected to be "CONTACT", "COMPANY", "GROUP" or "OPPORTUNITY"; any other value leaves the
    ''' table-mode descriptors unset, and no host events are hooked.
    ''' </summary>
    Private _ACTTable As String = String.Empty
    ''' <summary>
    ''' Non-null means custom-entity mode: the Value getters convert by its field type, and
    ''' RefreshUI exits early once it is set.
    ''' </summary>
    Private _ACTFieldDescriptor As CustomEntityFieldDescriptor
    ''' <summary>
    ''' Only one of these four is filled, by the ACTField setter for the table named in ACTTable;
    ''' DropdownGetValue and DropdownSetValue read and write through it.
    ''' </summary>
    Private ContactFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor
    Private CompanyFieldDescriptor As Act.Framework.Companies.CompanyFieldDescriptor
    Private GroupFieldDescriptor As Act.Framework.Groups.GroupFieldDescriptor
    Private OpportunityFieldDescriptor As Act.Framework.MutableEntities.MutableEntityFieldDescriptor
    ''' <summary>
    ''' Only stored through ACTFieldType; the conversions read the type from ACTFieldDescriptor
    ''' instead.
    ''' </summary>
    Private _ACTFieldType As FieldDataType = FieldDataType.Text
    ''' <summary>
    ''' Is this control bindable to an ACT! field or does it have its own logic.
    ''' </summary>
    Private _ACTBindable As Boolean = True
    Private _ACTisRemovable As Boolean = True
    Private _ACTSecurity As String = String.Empty

    Private _CascadeField As String = String.Empty

    ''' <summary>
    ''' Kept as fields so that AddHandler and RemoveHandler receive the same delegate instances,
    ''' letting Dispose and the ACTField setter detach exactly what was attached.
    ''' </summary>
    Private RefreshListDetailsEventHandler As EventHandler = AddressOf DropdownGetValue
    Private UpdateListDetailsEventHandler As EventHandler = AddressOf DropdownSetValue

#End Region

    Public Sub New()
        MyBase.New()
        ' Suggest-and-append completion drawn only from the items already in the list.
        AutoCompleteMode = Windows.Forms.AutoCompleteMode.SuggestAppend
        AutoCompleteSource = AutoCompleteSource.ListItems
        If Not Me.DesignMode Then
            If EntityBindingSource IsNot Nothing Then
                AddHandler EntityBindingSource.CurrentItemChanged, AddressOf Me.EntityChanged
            End If
        End If
        Me.Width = 200
        ' The icon sits to the right of the control and blinks every 1000 ms while a message is
        ' set.
        _ErrorProvider = New System.Windows.Forms.ErrorProvider
        _ErrorProvider.SetIconAlignment(Me, Windows.Forms.ErrorIconAlignment.MiddleRight)
        _ErrorProvider.BlinkRate = 1000
        _ErrorProvider.BlinkStyle = Windows.Forms.ErrorBlinkStyle.AlwaysBlink
    End Sub
    ''' <summary>
    ''' Detaches the four host-application events that the ACTField setter may have hooked, so the
    ''' host stops calling DropdownGetValue on a disposed control; removing an event that was never
    ''' hooked does nothing.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso HostApplication IsNot Nothing Then
            RemoveHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
            RemoveHandler HostApplication.CurrentCompanyChanged, RefreshListDetailsEventHandler
            RemoveHandler HostApplication.CurrentGroupChanged, RefreshListDetailsEventHandler
            RemoveHandler HostApplication.CurrentOpportunityChanged, RefreshListDetailsEventHandler
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region " Properties "
    ''' <summary>
    ''' Untyped, so it holds whatever is assigned; the ACTFieldDescriptor setter switches it to
    ''' "ValueDecimal" or "ValueNumber" for numeric field types.
    ''' </summary>
    <Browsable(False)>
    Public Property ACTPropertyName()
        Get
            Return _ACTPropertyName
        End Get
        Set(ByVal value)
            _ACTPropertyName = value
        End Set
    End Property
    <Category("ACT!"), Browsable(True), Description("Is this control read-Only")> _
    Public Property IsReadOnly() As Boolean
        Get
            Return _IsReadOnly
        End Get
        Set(ByVal Value As Boolean)
            _IsReadOnly = Value
            Me.dropdown.Enabled = Not Value
        End Set
    End Property
    Private Property PickList() As Act.Framework.PickLists.PickList
        Get
            Return _picklist
        End Get
        Set(ByVal Value As Act.Framework.PickLists.PickList)
            _picklist = Value
        End Set
    End Property
    ''' <summary>
    ''' Looks up the picklist for FieldDescriptor (the same object as ACTFieldDescriptor) in the
    ''' framework's picklist collection. When one exists, it copies the picklist's editability to
    ''' the inner dropdown and sets the base class's intListType to 1 for multi-select or 0 for
    ''' single-select. Single-select also returns DrawMode to Normal. RefreshUI calls it after the
    ''' descriptor has been resolved; errors are logged and not rethrown.
    ''' </summary>
    Private Sub SetVisibleControls()
        Try
            'Check to see if this is a pick list
            PickList = HostFramework.PickLists.GetPickLists.Item(FieldDescriptor)

            If PickList IsNot Nothing Then
                dropdown.IsEditable = PickList.IsEditable
                If DataBaseFieldDescriptor IsNot Nothing Then
                    ' DirectCast expects the drop-list attribute to be a PickListAttribute; a
                    ' missing attribute or one of another type throws, and the Catch below logs
                    ' it.
                    Dim dbAttr As PickListAttribute = DirectCast(DataBaseFieldDescriptor.Attributes(FieldProperty.DropListAttributes), PickListAttribute)
                    If dbAttr.IsMultiSelect Then
                        intListType = 1
                    Else
                        intListType = 0
                        DrawMode = Windows.Forms.DrawMode.Normal
                    End If
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "ComboBoxGallanex:SetVisibleControls")
        End Try
    End Sub
    Property DecimalDigits() As Integer
        Get
            Return _DecimalDigits
        End Get
        Set(ByVal Value As Integer)
            _DecimalDigits = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns String.Empty without a descriptor or with empty text. For Currency and ExtendedFloat
    ''' it returns a Decimal parsed from the text after Strings.StripNonNumeric, for Integer an
    ''' Int32, and otherwise the raw text. The result type therefore varies, and Convert throws on
    ''' text it cannot parse.
    ''' </summary>
    Public Property Value() As Object
        Get
            If ACTFieldDescriptor Is Nothing Then
                Return String.Empty
            Else
                If Text <> String.Empty Then
                    ' Read as a MutableEntityFieldDescriptor so that ACTFieldType can be reached.
                    Dim y As MutableEntityFieldDescriptor = ACTFieldDescriptor
                    Select Case y.ACTFieldType
                        Case FieldDataType.Currency
                            Return Convert.ToDecimal(Strings.StripNonNumeric(Text))
                        Case FieldDataType.ExtendedFloat
                            Return Convert.ToDecimal(Strings.StripNonNumeric(Text))
                        Case FieldDataType.Integer
                            Return Convert.ToInt32(Strings.StripNonNumeric(Text))
                        Case Else
                            Return Text
                    End Select
                Else
                    Return String.Empty
                End If
            End If
        End Get
        Set(ByVal value As Object)
            If ACTFieldDescriptor Is Nothing Then
                ' Without a descriptor, a value is kept only when the control sits on a
                ' frmSubEntityItemEditGallanexProducts form; on any other form the text is
                ' cleared.
                If TypeOf Me.FindForm Is frmSubEntityItemEditGallanexProducts Then
                    Text = value
                Else
                    Me.Text = String.Empty
                End If
            Else
                If value IsNot DBNull.Value Then
                    If Not value = Nothing Then
                        If TypeOf value Is String Then
                            Text = CStr(value)
                        Else
                            Select Case DirectCast(ACTFieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).ACTFieldType
                                Case FieldDataType.Currency
                                    ' For example, DecimalDigits 3 and value 2.5 use format "c3",
                                    ' giving "$2.500" under en-US.
                                    Me.Text = Convert.ToDecimal(value).ToString("c" + Me.DecimalDigits.ToString)
                                Case FieldDataType.ExtendedFloat
                                    ' "n" adds group separators; 1234.5 with DecimalDigits 2 shows
                                    ' as "1,234.50" under en-US.
                                    Me.Text = Convert.ToDecimal(value).ToString("n" + Me.DecimalDigits.ToString)
                                Case FieldDataType.Integer
                                    ' "n0" rounds to a whole number with group separators, so 1234
                                    ' shows as "1,234".
                                    Me.Text = Convert.ToSingle(value).ToString("n0")
                                Case FieldDataType.Character
                                    Text = value.ToString
                                Case Else
                                    'Catch the issue when the text is longer than the max length and u get an error
                                    'The changes made here are like change in the value length.
                                    If value.ToString.Length > MaxLength And MaxLength <> 0 Then
                                        Me.Text = value.ToString.Substring(0, MaxLength)
                                    Else
                                        Text = value
                                    End If
                            End Select
                        End If

                    Else
                        Me.SelectedIndex = -1
                        Me.Text = String.Empty
                    End If
                Else
                    Me.SelectedIndex = -1
                    Me.Text = String.Empty
                End If
            End If
            ' After every assignment it syncs the tab page and re-runs the required-field check;
            ' exceptions from either are swallowed here, so a value set always completes.
            Try
                If Me.TabControlName <> String.Empty Then
                    UpdateTabControlPage()
                    UpdateCascadingDropDowns()
                End If
                ' And evaluates all three operands; SetErrorProvider runs only when the framework,
                ' entity and field descriptors are all present, because it needs all three to
                ' resolve the database field.
                If HostFramework IsNot Nothing And EntityDescriptor IsNot Nothing And ACTFieldDescriptor IsNot Nothing Then
                    SetErrorProvider()
                End If
            Catch ex As Exception
                'Tab control name = crap e.g. when new
                Dim str As String = ""
            End Try
        End Set
    End Property
    ''' <summary>
    ''' The getter matches Value. The setter assigns strings, Integers and Decimals to Text without
    ''' number formatting. Any other type, such as Double or Long, clears the control. Unlike Value,
    ''' it does not touch the tab control.
    ''' </summary>
    Public Property ValueNumber() As Object
        'Supports an Integer unspecified
        Get
            If ACTFieldDescriptor Is Nothing Then
                Return String.Empty
            Else
                If Me.Text <> String.Empty Then
                    Dim y As MutableEntityFieldDescriptor = ACTFieldDescriptor
                    Select Case y.ACTFieldType
                        Case FieldDataType.Currency
                            Return Convert.ToDecimal(Strings.StripNonNumeric(Text))
                        Case FieldDataType.ExtendedFloat
                            Return Convert.ToDecimal(Strings.StripNonNumeric(Text))
                        Case FieldDataType.Integer
                            Return Convert.ToInt32(Strings.StripNonNumeric(Text))
                        Case Else
                            Return Text
                    End Select
                Else
                    Return String.Empty
                End If
            End If

        End Get
        Set(ByVal value As Object)
            If ACTFieldDescriptor Is Nothing Then
                Me.Text = String.Empty
            Else
                If value IsNot DBNull.Value Then
                    If TypeOf value Is String Then
                        ' An empty string equals Nothing under VB comparison, so "" clears the
                        ' selection as well as the text.
                        If Not value = Nothing Then
                            Me.Text = value
                        Else
                            Me.SelectedIndex = -1
                            Me.Text = String.Empty
                        End If
                    ElseIf TypeOf value Is Integer Or TypeOf value Is Decimal Then
                        ' Late-bound conversion to String uses the current culture without
                        ' grouping, so 1234.5D shows as "1234.5".
                        Me.Text = value
                    Else
                        Me.SelectedIndex = -1
                        Me.Text = String.Empty
                    End If
                Else
                    Me.SelectedIndex = -1
                    Me.Text = String.Empty
                End If
                Try
                    If HostFramework IsNot Nothing And EntityDescriptor IsNot Nothing And ACTFieldDescriptor IsNot Nothing Then
                        SetErrorProvider()
                    End If
                Catch ex As Exception
                    Dim str As String = ""

                End Try
            End If
        End Set
    End Property
    ''' <summary>
    ''' The getter matches Value. The setter mirrors Value but has no Character case and no
    ''' exception for the products form. It also skips both the tab-control sync and the
    ''' required-field check.
    ''' </summary>
    Public Property ValueDecimal() As Object
        'Populates the control value property
        Get
            If ACTFieldDescriptor Is Nothing Then
                Return String.Empty
            Else
                If Me.Text <> String.Empty Then
                    Dim y As MutableEntityFieldDescriptor = ACTFieldDescriptor
                    Select Case y.ACTFieldType
                        Case FieldDataType.Currency
                            Return Convert.ToDecimal(Strings.StripNonNumeric(Text))
                        Case FieldDataType.ExtendedFloat
                            Return Convert.ToDecimal(Strings.StripNonNumeric(Text))
                        Case FieldDataType.Integer
                            Return Convert.ToInt32(Strings.StripNonNumeric(Text))
                        Case Else
                            Return Text
                    End Select
                Else
                    Return String.Empty
                End If
            End If
        End Get
        Set(ByVal value As Object)
            If ACTFieldDescriptor Is Nothing Then
                Me.Text = String.Empty
            Else
                If value IsNot DBNull.Value Then
                    If Not value = Nothing Then
                        If TypeOf value Is String Then
                            Me.Text = value
                        Else
                            Select Case DirectCast(ACTFieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).ACTFieldType
                                Case FieldDataType.Currency
                                    Me.Text = Convert.ToDecimal(value).ToString("c" + Me.DecimalDigits.ToString)
                                Case FieldDataType.ExtendedFloat
                                    Me.Text = Convert.ToDecimal(value).ToString("n" + Me.DecimalDigits.ToString)
                                Case FieldDataType.Integer
                                    Me.Text = Convert.ToSingle(value).ToString("n0")
                                Case Else
                                    'Catch the issue when the text is longer than the max length and u get an error
                                    'The changes made here are like change in the value length.
                                    If value.ToString.Length > MaxLength And MaxLength <> 0 Then
                                        Me.Text = value.ToString.Substring(0, MaxLength)
                                    Else
                                        Me.Text = value
                                    End If

                            End Select
                        End If
                    Else
                        Me.SelectedIndex = -1
                        Me.Text = String.Empty
                    End If
                Else
                    Me.SelectedIndex = -1
                    Me.Text = String.Empty
                End If
            End If

        End Set
    End Property

    ''' <summary>
    ''' Must be assigned before ACTField in table mode, since the ACTField setter hooks this
    ''' object's current-record events; Dispose unhooks them.
    ''' </summary>
    <Browsable(False)>
    Public Property HostApplication() As Act.UI.ActApplication
        ' Description: The application instance
        Get
            Return _HostApplication
        End Get
        Set(ByVal Value As Act.UI.ActApplication)
            _HostApplication = Value
        End Set
    End Property

    ''' <summary>
    ''' Assigning Nothing also detaches EntityChanged from the binding source, so later current-item
    ''' changes no longer reach RefreshUI.
    ''' </summary>
    <Browsable(False)>
    Public Property HostFramework() As Act.Framework.ActFramework
        Get
            Return _HostFramework
        End Get
        Set(ByVal Value As Act.Framework.ActFramework)
            _HostFramework = Value
            If Value Is Nothing And _EntityBindingSource IsNot Nothing Then
                ' Remove handler for current _EntityBindingSource
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf Me.EntityChanged
            End If
        End Set
    End Property

    <Browsable(True)>
    <Category("ACT!"), TypeConverter(GetType(ACTTableTypeConverterWithEntity))>
    Public Property EntityName() As String
        Get
            Return _EntityName
        End Get
        Set(ByVal value As String)
            _EntityName = value
        End Set
    End Property

    <Browsable(False)>
    Public Property EntityDescriptor() As CustomEntityDescriptor
        Get
            Return _EntityDescriptor
        End Get
        Set(ByVal value As CustomEntityDescriptor)
            _EntityDescriptor = value
        End Set
    End Property
    ''' <summary>
    ''' Resolved lazily and cached. It stays Nothing until ACTFieldDescriptor is set; after that,
    ''' the first read resolves it once through the framework and entity descriptor, and later reads
    ''' return the cached value.
    ''' </summary>
    <Browsable(False)>
    Public Property DataBaseFieldDescriptor() As FieldDescriptor
        Get
            'Only do this when needed, as its resource intensive
            If _DataBaseFieldDescriptor Is Nothing Then
                If FieldDescriptor IsNot Nothing Then
                    _DataBaseFieldDescriptor = CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor(HostFramework, EntityDescriptor, FieldDescriptor)
                End If
            End If
            Return _DataBaseFieldDescriptor
        End Get
        Set(ByVal value As FieldDescriptor)
            _DataBaseFieldDescriptor = value
        End Set
    End Property
    ''' <summary>
    ''' Detaches EntityChanged from the old source and attaches it to the new one; the
    ''' remove-before-add keeps a single subscription, so each CurrentItemChanged runs RefreshUI
    ''' once.
    ''' </summary>
    <Browsable(False)>
    Public Property EntityBindingSource() As BindingSource
        Get
            Return _EntityBindingSource
        End Get
        Set(ByVal value As BindingSource)
            If _EntityBindingSource IsNot Nothing Then
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf Me.EntityChanged
            End If
            _EntityBindingSource = value
            If value IsNot Nothing Then
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf Me.EntityChanged
                AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf Me.EntityChanged
            Else
                If _EntityBindingSource IsNot Nothing Then
                    ' Remove handler for current _EntityBindingSource
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf Me.EntityChanged
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' A non-null assignment immediately runs RefreshUI, so HostFramework, EntityDescriptor and
    ''' ACTField should be assigned before the manager for the descriptor lookup to succeed.
    ''' </summary>
    <Browsable(False)>
    Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManager = value
            If value IsNot Nothing Then
                RefreshUI(Nothing)
            End If
        End Set
    End Property

    <Browsable(False)>
    Public Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)
        Get
            Return _EntityList
        End Get
        Set(ByVal value As CustomEntityList(Of CustomSubEntityGallanex))
            _EntityList = value
        End Set
    End Property

    ''' <summary>
    ''' Throws NullReferenceException when EntityDescriptor has not been assigned.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property EntityDisplayName() As String
        Get
            Return EntityDescriptor.DisplayName
        End Get
    End Property
    <Browsable(False)>
    Public Property EntityIcon() As System.Drawing.Icon
        Get
            Return _EntityIcon
        End Get
        Set(ByVal value As System.Drawing.Icon)
            _EntityIcon = value
        End Set
    End Property

    <Browsable(False)>
    Public Property EntityBitMap() As System.Drawing.Bitmap
        Get
            Return _EntityBitMap
        End Get
        Set(ByVal value As System.Drawing.Bitmap)
            _EntityBitMap = value
        End Set
    End Property
    ''' <summary>
    ''' To provide backwards compatability
    ''' </summary>
    ''' <remarks></remarks>
    <Category("Custom"), Browsable(True), Description("Set the ACT! field to bind to"), TypeConverter(GetType(ACTCustomTableFieldList))>
    Public Property ACTField() As String
        Get
            Return _ACTField
        End Get
        Set(ByVal value As String)
            _ACTField = value
            Try
                Select Case ACTTable
                    Case "CONTACT"
                        ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(value, HostFramework)
                        RemoveHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
                        AddHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
                        DropdownGetValue()
                    Case "COMPANY"
                        CompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY(value, HostFramework)
                        RemoveHandler HostApplication.CurrentCompanyChanged, RefreshListDetailsEventHandler
                        AddHandler HostApplication.CurrentCompanyChanged, RefreshListDetailsEventHandler
                        DropdownGetValue()
                    Case "GROUP"
                        GroupFieldDescriptor = Groups.GetGroupFieldDescriptorByANY(value, HostFramework)
                        RemoveHandler HostApplication.CurrentGroupChanged, RefreshListDetailsEventHandler
                        AddHandler HostApplication.CurrentGroupChanged, RefreshListDetailsEventHandler
                        DropdownGetValue()
                    Case "OPPORTUNITY"
                        OpportunityFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, value)
                        RemoveHandler HostApplication.CurrentOpportunityChanged, RefreshListDetailsEventHandler
                        AddHandler HostApplication.CurrentOpportunityChanged, RefreshListDetailsEventHandler
                        DropdownGetValue()
                End Select
            Catch ex As Exception
                LogError.Write(ex, "ComboBoxGallanex:SET_FieldName")
            End Try
        End Set
    End Property
    ''' <summary>
    ''' To provide backwards compatability
    ''' </summary>
    ''' <remarks></remarks>
    <Category("Custom"), Browsable(True), Description("Set the ACT! table to bind to"), TypeConverter(GetType(ACTCustomTableFieldList))>
    Public Property ACTTable() As String
        Get
            Return _ACTTable
        End Get
        Set(ByVal value As String)
            _ACTTable = value
        End Set
    End Property
    ''' <summary>
    ''' Only stored; nothing in this control reads it.
    ''' </summary>
    <Category("ACT!"), Browsable(True), Description("The users and/or teams which have privileges to this feild"), Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(Drawing.Design.UITypeEditor))>
    Public Property ACTSecurity() As String
        Get
            Return _ACTSecurity
        End Get
        Set(ByVal value As String)
            _ACTSecurity = value
        End Set
    End Property
    ''' <summary>
    ''' Currency and ExtendedFloat switch ValueMember and ACTPropertyName to "ValueDecimal", and
    ''' Integer switches them to "ValueNumber". Other types, and Nothing, leave whatever values were
    ''' there before, so reassigning from a numeric field to a text field keeps the numeric property
    ''' names.
    ''' </summary>
    <Browsable(False)>
    Public Property ACTFieldDescriptor() As CustomEntityFieldDescriptor
        Get
            Return _ACTFieldDescriptor
        End Get
        Set(ByVal value As CustomEntityFieldDescriptor)
            _ACTFieldDescriptor = value
            If value IsNot Nothing Then
                Dim x As MutableEntityFieldDescriptor = value
                Select Case x.ACTFieldType
                    Case FieldDataType.Currency
                        ValueMember = "ValueDecimal"
                        Me.ACTPropertyName = "ValueDecimal"
                    Case FieldDataType.ExtendedFloat
                        ValueMember = "ValueDecimal"
                        Me.ACTPropertyName = "ValueDecimal"
                    Case FieldDataType.Integer
                        ValueMember = "ValueNumber"
                        Me.ACTPropertyName = "ValueNumber"
                End Select
            End If
        End Set
    End Property
    <Browsable(False)>
    Public Property ACTFieldType() As FieldDataType
        Get
            Return _ACTFieldType
        End Get
        Set(ByVal value As FieldDataType)
            _ACTFieldType = value
        End Set
    End Property
    ''' <summary>
    ''' Reads return ACTFieldDescriptor; SetVisibleControls and DataBaseFieldDescriptor use it, and
    ''' assignments are ignored.
    ''' </summary>
    <Browsable(False)>
    Public Property FieldDescriptor() As CustomEntityFieldDescriptor
        Get
            Return _ACTFieldDescriptor
        End Get
        Set(ByVal value As CustomEntityFieldDescriptor)
            ' Do nothing
        End Set
    End Property
    <Category("Custom"), DefaultValue(1), Browsable(True)>
    Public Property SpellCheckMode As DevExpress.XtraSpellChecker.SpellCheckMode = DevExpress.XtraSpellChecker.SpellCheckMode.AsYouType
    <Browsable(False), Description("Is this control bindable to an ACT! field ")>
    Public Property ACTBindable() As Boolean
        Get
            Return _ACTBindable
        End Get
        Set(ByVal value As Boolean)
            _ACTBindable = value
        End Set
    End Property
    ''' <summary>
    ''' The name of the ComboBox control to be cascaded by this control, if any. 
    ''' </summary>
    ''' <remarks>
    ''' Cascade Control has been DEPRECATED.  Instead, please use the new CascadeField property.
    ''' </remarks>
    <Browsable(True), Description("Set the control to cascade down to"), TypeConverter(GetType(ACTCustomTableFieldList)), Obsolete("CascadeControl are deprecated.  Instead, please use the new CascadeField property.")>
    Public Property CascadeControl() As String
        Get
            Return String.Empty
        End Get
        Set(ByVal value As String)
            'do nothing
        End Set
    End Property

    ''' <summary>
    ''' The name of the ACT! field to be cascaded by this control, if any. 
    ''' </summary>
    <Category("Custom"), Browsable(True), Description("Set the field from the lookup table to cascade. Only applicableif the dropdown is in a cascading panel."), TypeConverter(GetType(ACTCustomTableFieldList))>
    Public Property CascadeField() As String
        Get
            Return _CascadeField
        End Get
        Set(ByVal value As String)
            _CascadeField = value
        End Set
    End Property


    Private imgNotEnabled As System.Drawing.Bitmap = Nothing
    Private imgNotVisible As System.Drawing.Bitmap = Nothing

    Private _isEnabled As Boolean = True
    <Browsable(False)>
    Public Property isEnabled() As Boolean
        Get
            Return _isEnabled
        End Get
        Set(value As Boolean)
            ' This changes only the background colour and never the Enabled property. Setting it
            ' to False copies the Parent's colour, or the inherited default when there is none yet.
            _isEnabled = value
            If value = False Then
                If Me.Parent Is Nothing Then Me.ResetBackColor() Else Me.BackColor = Me.Parent.BackColor
            Else
                Me.BackColor = Color.White
            End If
            Me.Invalidate()
        End Set
    End Property

    Private _isVisible As Boolean = True
    ''' <summary>
    ''' Only stores the flag and repaints; the control's Visible property is left alone.
    ''' </summary>
    <Browsable(False)>
    Public Property isVisible() As Boolean
        Get
            Return _isVisible
        End Get
        Set(value As Boolean)
            _isVisible = value
            Me.Invalidate()
        End Set
    End Property

    Private _tooltip As String = String.Empty
    <Browsable(True), Category("Custom")>
    Public Property Tooltip() As String
        Get
            Return _tooltip
        End Get
        Set(value As String)
            _tooltip = value
            Me.Invalidate()
        End Set
    End Property

    Private _tabcontrolname As String = String.Empty
    ''' <summary>
    ''' A non-empty name turns on page switching after each Value assignment and after each
    ''' DropDownClosed.
    ''' </summary>
    <Category("Custom"), TypeConverter(GetType(GetTabControlsTypeConverter)), Description("The name of the tab page to change from the value of the dropdown"), Browsable(True)>
    Public Property TabControlName() As String
        Get
            Return _tabcontrolname
        End Get
        Set(value As String)
            _tabcontrolname = value
            Me.Invalidate()
        End Set
    End Property

    Private _tabcontrolshowtabs As Boolean = False
    ''' <summary>
    ''' A String facade over a Boolean field. The getter yields "True" or "False", which
    ''' UpdateTabControlPage upper-cases and compares with "FALSE". The setter goes through CBool,
    ''' so text such as "true" or "0" converts, while other text throws InvalidCastException.
    ''' </summary>
    <Category("Custom"), DefaultValue(False), TypeConverter(GetType(DesignerTypeConverter)), Description("Are the tab at the top of the tab control visible"), Browsable(True)>
    Public Property TabControlShowTabs() As String
        Get
            Return _tabcontrolshowtabs
        End Get
        Set(value As String)
            _tabcontrolshowtabs = CBool(value)
            Me.Invalidate()
        End Set
    End Property
#End Region

#Region " Control Events "
    ''' <summary>
    ''' Applies the user's pick to the linked tab control as soon as the list closes.
    ''' </summary>
    Private Sub Me_DropDownClosed() Handles Me.DropDownClosed
        If Me.TabControlName <> String.Empty Then
            UpdateTabControlPage()
            UpdateCascadingDropDowns()
        End If
    End Sub
    Private Sub ComboBoxGallanex_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus
        Try
            ' The required-field check on leaving the control runs only on
            ' frmSubEntityItemEditGallanex.
            If TypeOf Me.FindForm Is frmSubEntityItemEditGallanex Then
                SetErrorProvider()
            End If
        Catch ex As Exception
            LogError.Write(ex, "DropDownListGallanex_LostFocus")
        End Try
    End Sub
    ''' <summary>
    ''' Clears any previous message first, so a field that has been filled loses its icon. It then
    ''' flags the control when the database field disallows empty values and the trimmed text is
    ''' empty; for example, "   " counts as empty. The descriptor lookup runs only on the first
    ''' call.
    ''' </summary>
    Private Sub SetErrorProvider()
        Try
            _ErrorProvider.SetError(Me, String.Empty)
            If _CustomFieldDescriptor Is Nothing Then
                _CustomFieldDescriptor = CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor(HostFramework, EntityDescriptor, ACTFieldDescriptor)
            End If
            If _CustomFieldDescriptor IsNot Nothing Then
                If _CustomFieldDescriptor.AllowEmpty = False And Me.Text.Trim = "" Then
                    _ErrorProvider.SetError(Me, "Field can not be empty.")
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "ComboBoxGallanex_SetErrorProvider")
        End Try
    End Sub
#End Region

#Region " Control Functions "
    ''' <summary>
    ''' Writes the current Text into the host's current record and calls Update to persist it. This
    ''' happens only when the host shows the detail view that matches ACTTable and both the record
    ''' and the descriptor exist. It runs as the TextChanged handler attached by DropdownGetValue,
    ''' and its exceptions propagate to whatever raised the event.
    ''' </summary>
    Private Sub DropdownSetValue()
        Try
            If HostApplication.CurrentViewName = "Act.UI.IContactDetailView" And ACTTable = "CONTACT" Then
                If HostApplication.ApplicationState.CurrentContact IsNot Nothing And ContactFieldDescriptor IsNot Nothing Then
                    ContactFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentContact, Text)
                    HostApplication.ApplicationState.CurrentContact.Update()
                End If
            ElseIf HostApplication.CurrentViewName = "Act.UI.ICompanyDetailView" And ACTTable = "COMPANY" Then
                If HostApplication.ApplicationState.CurrentCompany IsNot Nothing And CompanyFieldDescriptor IsNot Nothing Then
                    CompanyFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentCompany, Text)
                    HostApplication.ApplicationState.CurrentCompany.Update()
                End If
            ElseIf HostApplication.CurrentViewName = "Act.UI.IGroupDetailView" And ACTTable = "GROUP" Then
                If HostApplication.ApplicationState.CurrentGroup IsNot Nothing And GroupFieldDescriptor IsNot Nothing Then
                    GroupFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentGroup, Text)
                    HostApplication.ApplicationState.CurrentGroup.Update()
                End If
            ElseIf HostApplication.CurrentViewName = "Act.UI.IOpportunityDetailView" And ACTTable = "OPPORTUNITY" Then
                If HostApplication.ApplicationState.CurrentOpportunity IsNot Nothing And OpportunityFieldDescriptor IsNot Nothing Then
                    OpportunityFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentOpportunity, Text)
                    HostApplication.ApplicationState.CurrentOpportunity.Update()
                End If
            End If
            ' Unlike the Value setter, this path syncs only the tab page and does not run the
            ' required-field check.
            If Me.TabControlName <> String.Empty Then
                UpdateTabControlPage()
            End If
        Catch ex As Exception
            Throw ex
        End Try
        Try
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Loads the field of the host's current record into Text for the matching detail view, or
    ''' clears Text when there is no record or descriptor. When the view does not match, Text is
    ''' left unchanged. It runs from the ACTField setter and the host's current-record events.
    ''' </summary>
    Private Sub DropdownGetValue()
        Try
            ' Detaching first stops the assignment below from firing DropdownSetValue and writing
            ' the loaded value straight back; if an exception skips the re-attach, writes stay off
            ' until the next successful load.
            RemoveHandler Me.TextChanged, UpdateListDetailsEventHandler
            If HostApplication.CurrentViewName = "Act.UI.IContactDetailView" And ACTTable = "CONTACT" Then
                If HostApplication.ApplicationState.CurrentContact IsNot Nothing And ContactFieldDescriptor IsNot Nothing Then
                    Text = ContactFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentContact)
                Else
                    Text = String.Empty
                End If
            ElseIf HostApplication.CurrentViewName = "Act.UI.ICompanyDetailView" And ACTTable = "COMPANY" Then
                If HostApplication.ApplicationState.CurrentCompany IsNot Nothing And CompanyFieldDescriptor IsNot Nothing Then
                    Text = CompanyFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentCompany)
                Else
                    Text = String.Empty
                End If
            ElseIf HostApplication.CurrentViewName = "Act.UI.IGroupDetailView" And ACTTable = "GROUP" Then
                If HostApplication.ApplicationState.CurrentGroup IsNot Nothing And GroupFieldDescriptor IsNot Nothing Then
                    Text = GroupFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentGroup)
                Else
                    Text = String.Empty
                End If
            ElseIf HostApplication.CurrentViewName = "Act.UI.IOpportunityDetailView" And ACTTable = "OPPORTUNITY" Then
                If HostApplication.ApplicationState.CurrentOpportunity IsNot Nothing And OpportunityFieldDescriptor IsNot Nothing Then
                    Text = OpportunityFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentOpportunity)
                Else
                    Text = String.Empty
                End If
            End If
            AddHandler Me.TextChanged, UpdateListDetailsEventHandler
        Catch ex As Exception
            LogError.Write(ex, "ComboBoxGallanex:RefreshUI")
        End Try
    End Sub
    Private Sub UpdateCascadingDropDowns()
        Try
            Dim str As String = ""

        Catch ex As Exception
            Throw ex
        End Try

    End Sub
    ''' <summary>
    ''' Finds the tab control by name on the form, falling back to the parent. It sets header
    ''' visibility, then selects the first page whose Name matches Value ignoring case; for example,
    ''' the value "Billing" selects a page named "BILLING". With no match, the selection stays as it
    ''' was.
    ''' </summary>
    Private Sub UpdateTabControlPage()
        Try
            Dim tabctrl As TabControlGallanex = ACTAPPFunctions.FindControlByName(Me.TabControlName, Me.FindForm)
            If tabctrl Is Nothing Then
                tabctrl = ACTAPPFunctions.FindControlByName(Me.TabControlName, Me.Parent)
            End If
            If tabctrl IsNot Nothing Then
                'Show the tab headers
                If TabControlShowTabs.ToUpper = "FALSE" Then
                    tabctrl.ShowTabHeader = False
                Else
                    tabctrl.ShowTabHeader = True
                End If
                'Hide all but the current tab
                If Me.Value.ToString <> String.Empty Then
                    ' Pages are held as Object, so Name is resolved by late binding.
                    For Each tpage As Object In tabctrl.TabPages
                        If tpage.Name.ToUpper = Me.Value.ToString.ToUpper Then
                            tabctrl.SelectedTab = tpage
                            Exit For
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Resolves ACTFieldDescriptor once from the ACTField alias through the entity manager, then
    ''' applies field attributes and picklist settings. Once the descriptor is set, later calls
    ''' return immediately, which keeps repeated binding-source changes cheap. With no manager and
    ''' no field name it does nothing; with a field name but no manager it throws, and the exception
    ''' is caught and logged below.
    ''' </summary>
    Private Sub RefreshUI(ByVal sender As Object)
        Try
            If ACTFieldDescriptor IsNot Nothing Then  'If assigned just exit
                Exit Sub
            End If
            If EntityManager Is Nothing Then
                If ACTField = String.Empty Then
                    Exit Sub
                Else
                    Throw New Exception("Custom View name can not be blank. AtachedToCustomTable:SetEntityManager")
                End If
            Else
                If ACTFieldDescriptor Is Nothing Then
                    If ACTField IsNot Nothing Then
                        ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(ACTField, EntityManager)
                        If ACTFieldDescriptor IsNot Nothing Then
                            Select Case DirectCast(ACTFieldDescriptor, MutableEntityFieldDescriptor).ACTFieldType
                                Case FieldDataType.Currency
                                    ' Each numeric-like type gets the key filter once, because
                                    ' RefreshUI exits early after the descriptor is set. PickList
                                    ' fields are filtered too, and Me_KeyPressNumbers lets them
                                    ' type only digits and minus.
                                    AddHandler Me.KeyPress, AddressOf Me_KeyPressNumbers
                                Case FieldDataType.ExtendedFloat
                                    AddHandler Me.KeyPress, AddressOf Me_KeyPressNumbers
                                Case FieldDataType.Integer
                                    AddHandler Me.KeyPress, AddressOf Me_KeyPressNumbers
                                Case FieldDataType.PickList
                                    AddHandler Me.KeyPress, AddressOf Me_KeyPressNumbers
                            End Select
                        End If
                    End If
                End If
                If ACTFieldDescriptor IsNot Nothing Then
                    SetAttributes.ei(HostFramework, Me, ACTFieldDescriptor, EntityManager, EntityDescriptor)
                    SetVisibleControls()
                Else
                    ' An alias that does not resolve disables and hides the control, except for
                    ' names beginning "ACTIVITY " or "TBL_ACTIVITY ", which stay visible and
                    ' enabled.
                    If Not (ACTField.StartsWith("ACTIVITY ") Or ACTField.StartsWith("TBL_ACTIVITY ")) Then
                        Me.Enabled = False
                        Me.Visible = False
                    End If
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "ComboBoxGallanex:RefreshUI")
        End Try
    End Sub
    ''' <summary>
    ''' CurrentItemChanged handler for the binding source; it forwards to RefreshUI.
    ''' </summary>
    Private Sub EntityChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        RefreshUI(sender)
    End Sub
    ''' <summary>
    ''' Accepts minus and digits, and backspace (Chr(8)) always passes. The culture's decimal
    ''' separator is also accepted for ExtendedFloat or when no descriptor is set, but Currency,
    ''' Integer and PickList get digits and minus only. With an en-US culture and text "12.5", a
    ''' second "." is rejected, while "7" is accepted. Minus is not restricted by position or count.
    ''' </summary>
    Private Sub Me_KeyPressNumbers(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim AllowedStr As String = "-" & "0123456789"
        If e.KeyChar = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator And Me.Text.Contains(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator) Then
            e.Handled = True
        End If
        If ACTFieldDescriptor IsNot Nothing Then
            Select Case DirectCast(ACTFieldDescriptor, MutableEntityFieldDescriptor).ACTFieldType
                Case FieldDataType.ExtendedFloat
                    AllowedStr = "-" & "0123456789" & System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
            End Select
        Else
            AllowedStr = "-" & "0123456789" & System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
        End If
        If AllowedStr.IndexOf(e.KeyChar) = -1 AndAlso e.KeyChar <> Chr(8) Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Performs the clipboard shortcuts itself, each requiring exactly the Control modifier, so
    ''' Ctrl+Shift+V does not match. Ctrl+V replaces the whole text with the clipboard text and puts
    ''' the caret at the end, bypassing the KeyPress filter. Ctrl+X removes the selection and leaves
    ''' the caret where it began; for example, "ABCDEF" with start 2 and length 2 becomes "ABEF"
    ''' with the caret at 2.
    ''' </summary>
    Private Sub Text_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        Try
            If Me.DesignMode Then
                e.Handled = True
                Exit Sub
            End If
            If (e.KeyCode = Keys.V) And (e.Modifiers = Keys.Control) Then
                Me.Text = System.Windows.Forms.Clipboard.GetText
                Me.SelectionStart = Me.Text.Length
                e.Handled = True
            End If
            If (e.KeyCode = Keys.C) And (e.Modifiers = Keys.Control) Then
                ' The copy is skipped when nothing is selected, so the clipboard is never set to
                ' an empty string.
                If Me.SelectedText <> String.Empty Then
                    System.Windows.Forms.Clipboard.SetText(Me.SelectedText)
                End If
                e.Handled = True
            End If
            If (e.KeyCode = Keys.X) And (e.Modifiers = Keys.Control) Then
                If Me.SelectedText <> String.Empty Then System.Windows.Forms.Clipboard.SetText(Me.SelectedText)
                Dim i As Int32 = Me.SelectionStart
                If Me.SelectedText.Length <> 0 Then
                    Me.Text = Me.Text.Remove(Me.SelectionStart, Me.SelectionLength)
                End If
                Me.SelectionStart = i
                e.Handled = True
            End If
        Catch ex As Exception
            LogError.Write(ex, "Text_KeyUp")
        End Try
    End Sub
#End Region
End Class
End Namespace
