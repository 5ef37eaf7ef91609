' Extends the multi-select combo box so it can be bound to an ACT! custom-entity field, formatting
' values by field type and flagging required fields that are left empty. Assigning EntityManager
' calls RefreshUI. RefreshUI resolves ACTFieldDescriptor from the ACTField alias, attaches a
' numeric keystroke filter for numeric types, and then configures the picklist through
' SetVisibleControls. The Value, ValueNumber and ValueDecimal setters turn incoming data into
' formatted Text, and their getters parse Text back into a number or string. An optional
' TabControlName lets the selected value choose a tab page by name, and one ErrorProvider created
' in the constructor carries the empty-field message.
#Region "   Imports   "

Imports System.Windows.Forms
Imports System.ComponentModel
Imports ACT.Framework.Database
Imports Gallanex.Common.Utilities
Imports System.Drawing
Imports System.Linq
Imports ACT.Framework.CustomEntities
Imports ACT.Framework.PickLists

Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Grid

Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns

#End Region

Namespace CustomControls
    ''' <summary>
    ''' Combo box for ACT! custom-entity fields; the dropdown, intListType and DrawMode members it
    ''' uses below are inherited from ComboBoxMultiSelect.
    ''' </summary>
    <System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.ComboBox))> _
    Public Class ComboBoxGallanex
        Inherits ComboBoxMultiSelect


#Region " ACTDesigner"

        Private _value As String = String.Empty

        ''' <summary>
        ''' Names the property that carries this control's data; the ACTFieldDescriptor setter
        ''' changes it to ValueDecimal or ValueNumber for numeric field types, and other types keep
        ''' "Value".
        ''' </summary>
        Private _ACTPropertyName As String = "Value"

        ''' <summary>
        ''' Declared without a type, so it is an Object property, and it is hidden from the property
        ''' grid.
        ''' </summary>
        <Browsable(False)> _
        Public Property ACTPropertyName()
            Get
                Return _ACTPropertyName
            End Get
            Set(ByVal value)
                _ACTPropertyName = value
            End Set
        End Property

        ''' <summary>
        ''' Stores the flag and disables the inner dropdown when read-only; the combo box's own
        ''' Enabled state is not touched.
        ''' </summary>
        <Description("Is this control read-Only"), Category("ACT!"), Browsable(True)> _
        Public Property IsReadOnly() As Boolean
            Get
                Return _IsReadOnly
            End Get
            Set(ByVal value As Boolean)
                _IsReadOnly = value
                dropdown.Enabled = Not value
            End Set
        End Property

        Private _IsReadOnly As Boolean = False

        ''' <summary>
        ''' Filled by SetVisibleControls from the host framework's picklist collection, keyed by
        ''' FieldDescriptor.
        ''' </summary>
        Private Property PickList() As PickList
            Get
                Return _picklist
            End Get
            Set(ByVal value As PickList)
                _picklist = value
            End Set
        End Property
        Private _picklist As PickList
        Private _FieldDescriptor As FieldDescriptor

        ''' <summary>
        ''' Sets autocomplete, default width and the error indicator; binding and field resolution
        ''' wait until EntityManager is assigned.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            ' While typing, autocomplete suggests and appends completions taken from the list
            ' items.
            Me.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            Me.AutoCompleteSource = AutoCompleteSource.ListItems
            If Not Me.DesignMode Then
                If (Me.EntityBindingSource IsNot Nothing) Then
                    AddHandler Me.EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            End If
            Me.Width = 200
            ' A single ErrorProvider per control, reused by SetErrorProvider; its icon sits to the
            ' right and blinks continuously, once per 1000 ms.
            _ErrorProvider = New ErrorProvider
            _ErrorProvider.SetIconAlignment(Me, ErrorIconAlignment.MiddleRight)
            _ErrorProvider.BlinkRate = 1000
            _ErrorProvider.BlinkStyle = ErrorBlinkStyle.AlwaysBlink
        End Sub

        ''' <summary>
        ''' Copies the picklist's editability to the dropdown, then picks the list type from the
        ''' picklist attribute: 1 for multi-select, otherwise 0 with normal drawing. Exceptions are
        ''' logged, not rethrown.
        ''' </summary>
        Private Sub SetVisibleControls()
            Try
                ' No picklist found for the field leaves PickList as Nothing, and the rest of the
                ' method is skipped.
                Me.PickList = Me.HostFramework.PickLists.GetPickLists.Item(Me.FieldDescriptor)
                If (Me.PickList IsNot Nothing) Then
                    Me.dropdown.IsEditable = Me.PickList.IsEditable
                    If (Not Me.DataBaseFieldDescriptor Is Nothing) Then
                        ' If the field carries no picklist attribute, the cast yields Nothing and
                        ' reading IsMultiSelect throws; the catch below logs it.
                        Dim attribute As PickListAttribute = DirectCast(Me.DataBaseFieldDescriptor.Attributes(FieldProperty.PickList), PickListAttribute)
                        If attribute.IsMultiSelect Then
                            Me.intListType = 1
                        Else
                            Me.intListType = 0
                            Me.DrawMode = DrawMode.Normal
                        End If
                    End If
                End If

            Catch ex As Exception
                Utilities.LogError.Write(ex, "ComboBoxGallanex:SetVisibleControls")
            End Try
        End Sub

        ''' <summary>
        ''' Number of decimals used in the "c" and "n" format strings of the value setters; for
        ''' example, 2 gives "c2", so 1234.5 becomes "$1,234.50" under an en-US culture.
        ''' </summary>
        Public Property DecimalDigits() As Integer
            Get
                Return _DecimalDigits
            End Get
            Set(ByVal Value As Integer)
                _DecimalDigits = Value
            End Set
        End Property

        Private _DecimalDigits As Integer = 2

        ''' <summary>
        ''' Getter: empty text, or no field descriptor, gives String.Empty; Currency and Float text
        ''' is stripped of non-numeric characters and converted to Decimal; Real text becomes Int32;
        ''' any other type returns the text unchanged. A non-numeric remainder makes the conversion
        ''' throw to the caller.
        ''' </summary>
        Public Property Value()
            Get
                If ACTFieldDescriptor Is Nothing Then Return String.Empty

                If Not Me.Text = String.Empty Then
                    Select Case ACTFieldDescriptor.ACTFieldType
                        Case FieldDataType.Currency
                            Return Convert.ToDecimal(Strings.StripNonNumeric(Me.Text))
                        Case FieldDataType.Float
                            Return Convert.ToDecimal(Strings.StripNonNumeric(Me.Text))
                        Case FieldDataType.Real
                            Return Convert.ToInt32(Strings.StripNonNumeric(Me.Text))
                        Case Else
                            Return Me.Text
                    End Select
                Else
                    Return String.Empty
                End If
            End Get
            Set(ByVal value)
                ' Without a field descriptor the text is cleared and no formatting is attempted.
                If Me.ACTFieldDescriptor Is Nothing Then
                    Me.Text = String.Empty
                ElseIf value Is DBNull.Value = False Then
                    ' The value is an Object, so a late-bound comparison with Nothing also treats
                    ' numeric 0 and an empty string as Nothing, and both clear the control.
                    If Not value = Nothing Then
                        ' Strings are shown exactly as given; only non-string values are formatted
                        ' by field type.
                        If TypeOf (value) Is String Then
                            Me.Text = value
                        Else
                            Select Case ACTFieldDescriptor.ACTFieldType
                                Case FieldDataType.Currency
                                    Me.Text = Convert.ToDecimal(value).ToString("c" & Me.DecimalDigits.ToString)
                                Case FieldDataType.Float
                                    Me.Text = Convert.ToDecimal(value).ToString("n" & Me.DecimalDigits.ToString)
                                Case FieldDataType.Real
                                    ' Real values go through Single and "n0", so under an en-US
                                    ' culture 1234.6 shows as "1,235".
                                    Me.Text = Convert.ToSingle(value).ToString("n0")
                                Case Else
                                    ' Other types are cut to MaxLength when a limit is set; with
                                    ' MaxLength 5, the value 1234567 shows as "12345". A MaxLength
                                    ' of 0 means no cut.
                                    If value.ToString.Length > Me.MaxLength And (Not Me.MaxLength = 0) Then
                                        Me.Text = value.ToString.Substring(0, Me.MaxLength)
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
                ' Refreshes the empty-field error only once host, entity and field descriptors all
                ' exist; any exception here is swallowed.
                Try
                    If (Not Me.HostFramework Is Nothing) And (Not Me.EntityDescriptor Is Nothing) And (Not Me.ACTFieldDescriptor Is Nothing) Then
                        SetErrorProvider()
                    End If
                Catch ex As Exception
                    Dim str As String = ""
                End Try
            End Set
        End Property

        ''' <summary>
        ''' Same parsing and formatting as Value; the ACTFieldDescriptor setter makes this the
        ''' ValueMember for Real fields.
        ''' </summary>
        Public Property ValueNumber()
            Get
                If ACTFieldDescriptor Is Nothing Then Return String.Empty

                If Not Me.Text = String.Empty Then
                    Select Case ACTFieldDescriptor.ACTFieldType
                        Case FieldDataType.Currency
                            Return Convert.ToDecimal(Strings.StripNonNumeric(Me.Text))
                        Case FieldDataType.Float
                            Return Convert.ToDecimal(Strings.StripNonNumeric(Me.Text))
                        Case FieldDataType.Real
                            Return Convert.ToInt32(Strings.StripNonNumeric(Me.Text))
                        Case Else
                            Return Me.Text
                    End Select
                Else
                    Return String.Empty
                End If
            End Get
            Set(ByVal value)
                ' Exits early when no field descriptor is set, so in that case the error indicator
                ' is not refreshed.
                If Me.ACTFieldDescriptor Is Nothing Then
                    Me.Text = String.Empty
                    Exit Property
                End If
                If value Is DBNull.Value = False Then
                    If Not value = Nothing Then
                        If TypeOf (value) Is String Then
                            Me.Text = value
                        Else
                            Select Case ACTFieldDescriptor.ACTFieldType
                                Case FieldDataType.Currency
                                    Me.Text = Convert.ToDecimal(value).ToString("c" & Me.DecimalDigits.ToString)
                                Case FieldDataType.Float
                                    Me.Text = Convert.ToDecimal(value).ToString("n" & Me.DecimalDigits.ToString)
                                Case FieldDataType.Real
                                    Me.Text = Convert.ToSingle(value).ToString("n0")
                                Case Else
                                    If value.ToString.Length > Me.MaxLength And (Not Me.MaxLength = 0) Then
                                        Me.Text = value.ToString.Substring(0, Me.MaxLength)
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


                Try
                    If (Not Me.HostFramework Is Nothing) And (Not Me.EntityDescriptor Is Nothing) And (Not Me.ACTFieldDescriptor Is Nothing) Then
                        SetErrorProvider()
                    End If
                Catch ex As Exception
                    Dim str As String = ""
                End Try
            End Set
        End Property

        ''' <summary>
        ''' Same parsing and formatting as Value, used as ValueMember for Currency and Float fields;
        ''' unlike the other two setters, it never refreshes the error indicator.
        ''' </summary>
        Public Property ValueDecimal()
            Get
                If ACTFieldDescriptor Is Nothing Then Return String.Empty

                If Not Me.Text = String.Empty Then
                    Select Case ACTFieldDescriptor.ACTFieldType
                        Case FieldDataType.Currency
                            Return Convert.ToDecimal(Strings.StripNonNumeric(Me.Text))
                        Case FieldDataType.Float
                            Return Convert.ToDecimal(Strings.StripNonNumeric(Me.Text))
                        Case FieldDataType.Real
                            Return Convert.ToInt32(Strings.StripNonNumeric(Me.Text))
                        Case Else
                            Return Me.Text
                    End Select
                Else
                    Return String.Empty
                End If
            End Get
            Set(ByVal value)
                If Me.ACTFieldDescriptor Is Nothing Then
                    Me.Text = String.Empty
                    Exit Property
                End If
                If value Is DBNull.Value = False Then
                    If Not value = Nothing Then
                        If TypeOf (value) Is String Then
                            Me.Text = value
                        Else
                            Select Case ACTFieldDescriptor.ACTFieldType
                                Case FieldDataType.Currency
                                    Me.Text = Convert.ToDecimal(value).ToString("c" & Me.DecimalDigits.ToString)
                                Case FieldDataType.Float
                                    Me.Text = Convert.ToDecimal(value).ToString("n" & Me.DecimalDigits.ToString)
                                Case FieldDataType.Real
                                    Me.Text = Convert.ToSingle(value).ToString("n0")
                                Case Else
                                    If value.ToString.Length > Me.MaxLength And (Not Me.MaxLength = 0) Then
                                        Me.Text = value.ToString.Substring(0, Me.MaxLength)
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
            End Set
        End Property


        ''' <summary>
        ''' Clearing the host framework also detaches EntityChanged from the current binding source,
        ''' so later item changes no longer call RefreshUI.
        ''' </summary>
        <Browsable(False)> _
        Public Property HostFramework() As ACT.Framework.ActFramework
            Get
                Return Me._HostFramework
            End Get
            Set(ByVal Value As ACT.Framework.ActFramework)
                _HostFramework = Value
                If (Value Is Nothing And Me._EntityBindingSource Is Nothing = False) Then
                    RemoveHandler Me._EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            End Set
        End Property
        Private _HostFramework As ACT.Framework.ActFramework

        <Browsable(True), TypeConverter(GetType(ACTTableTypeConverterWithEntity)), Category("ACT!")> _
        Public Property EntityName() As String
            Get
                Return _EntityName
            End Get
            Set(ByVal Value As String)
                _EntityName = Value
            End Set
        End Property
        Private _EntityName As String = String.Empty

        <Browsable(False)> _
        Public Property EntityDescriptor() As CustomEntityDescriptor
            Get
                Return Me._EntityDescriptor
            End Get
            Set(ByVal Value As CustomEntityDescriptor)
                _EntityDescriptor = Value
            End Set
        End Property
        Private _EntityDescriptor As CustomEntityDescriptor

        ''' <summary>
        ''' Resolved lazily from FieldDescriptor, using the host framework and entity descriptor,
        ''' then cached; after the first non-Nothing result, it changes only through the setter.
        ''' </summary>
        <Browsable(False)> _
        Public Property DataBaseFieldDescriptor() As FieldDescriptor
            Get
                If Me._DataBaseFieldDescriptor Is Nothing Then
                    If Not Me.FieldDescriptor Is Nothing Then
                        Me._DataBaseFieldDescriptor = CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor(HostFramework, EntityDescriptor, Me.FieldDescriptor)
                    End If
                End If
                Return Me._DataBaseFieldDescriptor
            End Get
            Set(ByVal Value As FieldDescriptor)
                Me._DataBaseFieldDescriptor = Value
            End Set
        End Property
        Private _DataBaseFieldDescriptor As FieldDescriptor

        ''' <summary>
        ''' Detaches from the old source before replacing it. The remove-then-add pair on the new
        ''' source keeps exactly one EntityChanged handler attached, even when the same source is
        ''' assigned twice.
        ''' </summary>
        <Browsable(False)> _
        Public Property EntityBindingSource() As BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(ByVal Value As BindingSource)
                If Not _EntityBindingSource Is Nothing Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
                _EntityBindingSource = Value
                If (Value Is Nothing = False) Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                    AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                Else
                    If Not _EntityBindingSource Is Nothing Then
                        RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                    End If
                End If
            End Set
        End Property
        Private _EntityBindingSource As BindingSource

        ''' <summary>
        ''' Assigning a manager is what starts field resolution, through RefreshUI; assigning
        ''' Nothing only stores it.
        ''' </summary>
        <Browsable(False)> _
        Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return Me._EntityManager
            End Get
            Set(ByVal Value As CustomSubEntityManager(Of CustomSubEntityGallanex))
                _EntityManager = Value
                If (Not Value Is Nothing) Then
                    Me.RefreshUI(Nothing)
                End If
            End Set
        End Property
        Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)

        <Browsable(False)> _
        Public Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return Me._EntityList
            End Get
            Set(ByVal Value As CustomEntityList(Of CustomSubEntityGallanex))
                _EntityList = Value
            End Set
        End Property
        Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)


        ''' <summary>
        ''' Reads straight through EntityDescriptor, so it throws when no entity descriptor is set.
        ''' </summary>
        <Browsable(False)> _
        Public ReadOnly Property EntityDisplayName() As String
            Get
                Return Me.EntityDescriptor.DisplayName
            End Get
        End Property

        <Browsable(False)> _
        Public Property EntityIcon() As Icon
            Get
                Return Me._EntityIcon
            End Get
            Set(ByVal Value As Icon)
                Me._EntityIcon = Value
            End Set
        End Property
        Private _EntityIcon As Icon

        <Browsable(False)> _
        Public Property EntityBitMap() As Bitmap
            Get
                Return Me._EntityBitMap
            End Get
            Set(ByVal Value As Bitmap)
                Me._EntityBitMap = Value
            End Set
        End Property
        Private _EntityBitMap As Bitmap

        ''' <summary>
        ''' Field alias that RefreshUI passes to GetFieldDescriptorByAlias to find the field
        ''' descriptor.
        ''' </summary>
        <Description("Set the ACT! field to bind to"), Browsable(True), TypeConverter(GetType(ACTCustomTableFieldList)), Category("Custom")> _
        Public Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal Value As String)
                _ACTField = Value
            End Set
        End Property
        Private _ACTField As String = String.Empty

        ''' <summary>
        ''' Only stored here; this class applies no check based on it.
        ''' </summary>
        <Browsable(True), Category("ACT!"), Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor)), Description("The users and/or teams which have privileges to this feild")> _
        Public Property ACTSecurity() As String
            Get
                Return _ACTSecurity
            End Get
            Set(ByVal Value As String)
                _ACTSecurity = Value
            End Set
        End Property
        Private _ACTSecurity As String = String.Empty

        ''' <summary>
        ''' The setter also maps the field type to the data property: Currency and Float use
        ''' ValueDecimal, Real uses ValueNumber. Other types leave ValueMember and ACTPropertyName
        ''' as they were.
        ''' </summary>
        <Browsable(False)> _
        Public Property ACTFieldDescriptor() As ACT.Framework.CustomEntities.CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal Value As CustomEntityFieldDescriptor)
                _ACTFieldDescriptor = Value
                If (Not Value Is Nothing) Then
                    Select Case Value.ACTFieldType
                        Case FieldDataType.Currency
                            Me.ValueMember = "ValueDecimal"
                            ACTPropertyName = "ValueDecimal"
                        Case FieldDataType.Float
                            Me.ValueMember = "ValueDecimal"
                            ACTPropertyName = "ValueDecimal"
                        Case FieldDataType.Real
                            Me.ValueMember = "ValueNumber"
                            ACTPropertyName = "ValueNumber"
                    End Select
                End If
            End Set
        End Property
        Private _ACTFieldDescriptor As CustomEntityFieldDescriptor

        ''' <summary>
        ''' Kept apart from ACTFieldDescriptor; formatting and key filtering read the descriptor's
        ''' own ACTFieldType, not this value.
        ''' </summary>
        <Browsable(False)> _
        Public Property ACTFieldType() As FieldDataType
            Get
                Return Me._ACTFieldType
            End Get
            Set(ByVal Value As FieldDataType)
                Me._ACTFieldType = Value
            End Set
        End Property
        Private _ACTFieldType As FieldDataType = FieldDataType.String

        ''' <summary>
        ''' Reads the same backing field as ACTFieldDescriptor; values assigned here are discarded.
        ''' </summary>
        <Browsable(False)> _
        Public Property FieldDescriptor() As ACT.Framework.CustomEntities.CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal Value As CustomEntityFieldDescriptor)
            End Set
        End Property

        ''' <summary>
        ''' Only stored by this class.
        ''' </summary>
        <DefaultValue(1), Browsable(True), Category("Custom")> _
        Public Property SpellCheckMode() As DevExpress.XtraSpellChecker.SpellCheckMode
            Get
                Return _SpellCheckMode
            End Get
            Set(ByVal Value As DevExpress.XtraSpellChecker.SpellCheckMode)
                _SpellCheckMode = Value
            End Set
        End Property

        Private _SpellCheckMode As DevExpress.XtraSpellChecker.SpellCheckMode = DevExpress.XtraSpellChecker.SpellCheckMode.OnDemand
        Private imgNotEnabled As Bitmap = Nothing
        Private imgNotVisible As Bitmap = Nothing
        Private _isEnabled As Boolean = True
        Private _isVisible As Boolean = True
        Private _tooltip As String = String.Empty
        <Browsable(False), Description("Is this control bindable to an ACT! field ")> _
        Public Property ACTBindable() As Boolean = True

        ''' <summary>
        ''' A String property over a Boolean field, so values convert implicitly; a string that is
        ''' not "True" or "False" throws on assignment.
        ''' </summary>
        <Browsable(False), TypeConverter(GetType(DesignerTypeConverter)), Description("Can the end-user remove this control from the form."), Category("ACT!"), DefaultValue(True)> _
        Public Property ACTisRemovable() As String
            Get
                Return _ACTisRemovable
            End Get
            Set(ByVal Value As String)
                _ACTisRemovable = Value
            End Set
        End Property
        Private _ACTisRemovable As Boolean = True

        ''' <summary>
        ''' Always returns an empty string, and assignments have no effect.
        ''' </summary>
        <Obsolete("CascadeControl are deprecated.  Instead, please use the new CascadeField property."), TypeConverter(GetType(ACTCustomTableFieldList)), Browsable(True), Description("Set the control to cascade down to")> _
        Public Property CascadeControl() As String
            Get
                Return String.Empty
            End Get
            Set(ByVal Value As String)
            End Set
        End Property
        <Browsable(True), TypeConverter(GetType(ACTCustomTableFieldList)), Category("Custom"), Description("Set the field from the lookup table to cascade. Only applicableif the dropdown is in a cascading panel.")> _
        Public Property CascadeField() As String
            Get
                Return Me._CascadeField
            End Get
            Set(ByVal Value As String)
                Me._CascadeField = Value
            End Set
        End Property
        Private _CascadeField As String = String.Empty

        ''' <summary>
        ''' Only changes colours: disabled takes the parent's BackColor, which requires a parent,
        ''' and enabled is white. The control's Enabled property is untouched.
        ''' </summary>
        <Browsable(False)> _
        Public Property isEnabled() As Boolean
            Get
                Return _isEnabled
            End Get
            Set(ByVal value As Boolean)
                _isEnabled = value
                If Not value Then
                    Me.BackColor = Me.Parent.BackColor
                Else
                    Me.BackColor = Color.White
                End If
                Me.Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Stores the flag and repaints; the control's Visible property is not changed.
        ''' </summary>
        <Browsable(False)> _
        Public Property isVisible() As Boolean
            Get
                Return _isVisible
            End Get
            Set(ByVal value As Boolean)
                _isVisible = value
                Me.Invalidate()
            End Set
        End Property
        <Category("Custom"), Browsable(True)> _
        Public Property Tooltip() As String
            Get
                Return _tooltip
            End Get
            Set(ByVal value As String)
                _tooltip = value
                Me.Invalidate()
            End Set
        End Property

        Private _tabcontrolname As String = String.Empty
        ''' <summary>
        ''' Boolean backing for the String property TabControlShowTabs; its getter yields "True" or
        ''' "False", which UpdateTabControlPage compares in upper case.
        ''' </summary>
        Private _tabcontrolshowtabs As Boolean = True
        <TypeConverter(GetType(GetTabControlsTypeConverter)), Description("The name of the tab page to change from the value of the dropdown"), Category("Custom"), Browsable(True)> _
        Public Property TabControlName() As String
            Get
                Return _tabcontrolname
            End Get
            Set(ByVal value As String)
                _tabcontrolname = value
                Me.Invalidate()
            End Set
        End Property

        <TypeConverter(GetType(DesignerTypeConverter)), Description("Are the tab at the top of the tab control visible"), Category("Custom"), Browsable(True)> _
        Public Property TabControlShowTabs() As String
            Get
                Return _tabcontrolshowtabs
            End Get
            Set(ByVal value As String)
                _tabcontrolshowtabs = value
                Me.Invalidate()
            End Set
        End Property


#End Region

#Region "Functional Code"
        ''' <summary>
        ''' After a selection from the list, the matching tab page is shown, but only when a tab
        ''' control name is configured.
        ''' </summary>
        Private Sub Me_DropDownClosed() Handles Me.DropDownClosed 'Update on combo box change.
            If Not Me.TabControlName = String.Empty Then
                UpdateTabControlPage()
                UpdateCascadingDropDowns()
            End If
        End Sub

        ''' <summary>
        ''' The empty-field check on leaving the control runs only on the sub-entity edit form;
        ''' failures are logged.
        ''' </summary>
        Private Sub ComboBoxGallanex_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus
            Try
                If TypeOf (Me.FindForm) Is frmSubEntityItemEditGallanex Then
                    SetErrorProvider()
                End If
            Catch ex As Exception
                Utilities.LogError.Write(ex, "DropDownListGallanex_LostFocus")
            End Try
        End Sub
        Private _CustomFieldDescriptor As FieldDescriptor
        Private _ErrorProvider As ErrorProvider
        ''' <summary>
        ''' Clears any earlier message first, so a field that is now filled loses its error. It then
        ''' flags the control when the field disallows empty values and the text is blank.
        ''' </summary>
        Private Sub SetErrorProvider()
            Try
                _ErrorProvider.SetError(Me, String.Empty)
                ' The database field descriptor is resolved once and cached for later checks.
                If (_CustomFieldDescriptor Is Nothing = True) Then
                    _CustomFieldDescriptor = CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor(Me.HostFramework, Me.EntityDescriptor, Me.ACTFieldDescriptor)
                End If
                If Not (_CustomFieldDescriptor Is Nothing) Then
                    ' Whitespace counts as empty: text of "   " trims to "", so the message is
                    ' set.
                    If (_CustomFieldDescriptor.AllowEmpty = False And Me.Text.Trim = "") Then
                        _ErrorProvider.SetError(Me, "Field can not be empty.")
                    End If
                End If
            Catch ex As Exception
                Utilities.LogError.Write(ex, "ComboBoxGallanex_SetErrorProvider")
            End Try
        End Sub

        ''' <summary>
        ''' Tracks the tab page on every text change, including typing and the value setters.
        ''' </summary>
        Private Sub Me_Changed() Handles Me.TextChanged
            Try
                If Not TabControlName = String.Empty Then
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

        Private Sub UpdateCascadingDropDowns()
            Try
                Dim reurnvalue = ""

            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Finds the named tab control on the form, falling back to the parent, and applies the
        ''' show-tabs setting. It then selects the first page whose Name matches the current value,
        ''' ignoring case. Exceptions, including value conversion failures, propagate to the caller.
        ''' </summary>
        Private Sub UpdateTabControlPage()
            Try
                Dim tabctl As TabControlGallanex = ACTAPPFunctions.FindControlByName(Me.TabControlName, Me.FindForm)
                If tabctl Is Nothing Then tabctl = ACTAPPFunctions.FindControlByName(Me.TabControlName, Me.Parent)
                If Not tabctl Is Nothing Then
                    ' Any setting other than "FALSE", in any case, shows the tabs.
                    If Me.TabControlShowTabs.ToUpper = "FALSE" Then
                        tabctl.ShowTabs = False
                    Else
                        tabctl.ShowTabs = True
                    End If
                    ' An empty value leaves the current page selected.
                    If Me.Value.ToString = String.Empty Then Exit Sub
                    For Each pg As TabPage In tabctl.TabPages
                        If pg.Name.ToUpper = Me.Value.ToString.ToUpper Then
                            tabctl.SelectedTab = pg
                            Exit For
                        End If
                    Next
                End If
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

#Region " ComponentBinding "



        ''' <summary>
        ''' Does work only while ACTFieldDescriptor is unresolved; once it is set, later calls
        ''' return at once. Without a manager it is silent if ACTField is empty; otherwise it raises
        ''' an exception that the catch logs.
        ''' </summary>
        Private Sub RefreshUI(ByVal sender As Object)
            Try
                If Not Me.ACTFieldDescriptor Is Nothing Then
                Else

                    If Me.EntityManager Is Nothing Then
                        If Me.ACTField = String.Empty Then
                            'Do Not Throw Exception
                        Else
                            Throw New Exception("Custom View name can not be blank. AtachedToCustomTable:SetEntityManager")
                        End If
                    Else
                        ' Resolves the descriptor from the ACTField alias through the entity
                        ' manager.
                        If Me.ACTFieldDescriptor Is Nothing Then

                            If Not Me.ACTField Is Nothing Then
                                Me.ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(Me.ACTField, Me.EntityManager)

                                If Not Me.ACTFieldDescriptor Is Nothing Then
                                ' Currency, Float, Real and ShortInteger fields get the numeric
                                ' keystroke filter; since resolution happens at most once, the
                                ' handler is added once.
                                Select Case Me.ACTFieldDescriptor.ACTFieldType
                                    Case FieldDataType.Currency
                                        AddHandler Me.KeyPress, AddressOf Me_KeyPressNumbers
                                    Case FieldDataType.Float
                                        AddHandler Me.KeyPress, AddressOf Me_KeyPressNumbers
                                    Case FieldDataType.Real
                                        AddHandler Me.KeyPress, AddressOf Me_KeyPressNumbers
                                    Case FieldDataType.ShortInteger
                                        AddHandler Me.KeyPress, AddressOf Me_KeyPressNumbers
                                End Select
                                End If

                            End If
                        End If
                        ' After resolution, field attributes are applied, and then the picklist
                        ' and list type are configured.
                        If Not Me.ACTFieldDescriptor Is Nothing Then

                            SetAttributes.bp(Me.HostFramework, Me, Me.ACTFieldDescriptor, Me.EntityManager, Me.EntityDescriptor)
                            Me.SetVisibleControls()

                        Else
                            ' If the alias does not resolve, the control is hidden and disabled,
                            ' unless the alias starts with "ACTIVITY " or "TBL_ACTIVITY ".
                            If Not Me.ACTField.StartsWith("ACTIVITY ") = True And Not Me.ACTField.StartsWith("TBL_ACTIVITY ") = True Then
                                Me.Enabled = False : Me.Visible = False
                            End If

                        End If

                    End If
                End If


            Catch ex As Exception
                Utilities.LogError.Write(ex, "ComboBoxGallanex:RefreshUI")
            End Try
        End Sub
        ''' <summary>
        ''' Binding source item changes re-enter RefreshUI; because of its guard, this matters only
        ''' while the field is unresolved.
        ''' </summary>
        Private Sub EntityChanged(ByVal sender As Object, ByVal e As System.EventArgs)
            Me.RefreshUI(sender)
        End Sub

        ''' <summary>
        ''' Accepts digits, minus and backspace. The current culture's decimal separator is accepted
        ''' only for Float fields, or when no descriptor is set, and never when the text already
        ''' contains one. Under en-US, "." is rejected in a Currency field, and a second "." after
        ''' "3.1" in a Float field is rejected.
        ''' </summary>
        Private Sub Me_KeyPressNumbers(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
            Dim allowedChars As String = "-0123456789"
            If e.KeyChar = Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator And Me.Text.Contains(Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator) Then
                e.Handled = True
            End If
            If Not Me.ACTFieldDescriptor Is Nothing Then
                If Me.ACTFieldDescriptor.ACTFieldType = FieldDataType.Float Then
                    allowedChars = "-0123456789" & Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
                End If
            Else
                allowedChars = "-0123456789" & Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
            End If
            If Not allowedChars.IndexOf(e.KeyChar) = -1 Then
                ' The character is in the allowedChars string
            ElseIf Not e.KeyChar = ControlChars.Back Then
                ' not an allowed key press 
                e.Handled = True
            End If
        End Sub

        ''' <summary>
        ''' Handles clipboard shortcuts on key release; in design mode, every key is marked handled.
        ''' </summary>
        Private Sub Text_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
            Try
                If Me.DesignMode Then
                    e.Handled = True
                ElseIf e.KeyCode = Keys.V And e.Modifiers = Keys.Control Then ' paste text
                    ' Paste replaces the whole text with the clipboard text instead of inserting
                    ' at the caret, then moves the caret to the end.
                    Me.Text = Clipboard.GetText
                    Me.SelectionStart = Me.Text.Length
                    e.Handled = True
                ElseIf e.KeyCode = Keys.C And e.Modifiers = Keys.Control Then '* Copy text
                    If Not Me.SelectedText = String.Empty Then
                        Clipboard.SetText(Me.SelectedText)
                    End If
                    e.Handled = True
                ElseIf e.KeyCode = Keys.X And e.Modifiers = Keys.Control Then ' Cut text
                    ' Cut copies the selection, removes that many characters from the caret
                    ' position, and puts the caret back where the selection began.
                    If Me.SelectedText <> String.Empty Then Clipboard.SetText(Me.SelectedText)
                    Dim CurPoint As Integer = Me.SelectionStart
                    If Not Me.SelectedText.Length = 0 Then
                        Me.Text = Me.Text.Remove(CurPoint, Me.SelectedText.Length)
                    End If
                    Me.SelectionStart = CurPoint
                    e.Handled = True
                End If
            Catch ex As Exception
                Utilities.LogError.Write(ex, "Text_KeyUp")
            End Try
        End Sub

#End Region

#End Region

    End Class

End Namespace
