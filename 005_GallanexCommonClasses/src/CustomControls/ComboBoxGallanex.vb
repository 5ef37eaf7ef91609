' A combo box, derived from ComboBoxMultiSelect, that shows and edits one field of either a custom
' sub-entity or the current contact, company, group or opportunity of a host ActApplication. For
' custom entities, assigning EntityManager runs RefreshUI, which resolves ACTFieldDescriptor by
' alias, attaches a numeric key filter to number and currency fields and applies picklist
' settings. Value, ValueNumber and ValueDecimal then convert between typed values and the
' displayed text. For host records, setting ACTField (after HostApplication, HostFramework and
' ACTTable) subscribes to the host's current-record events so DropdownGetValue reloads the text,
' and TextChanged drives DropdownSetValue to write it back. A value change or a closed drop-down
' can also switch the page of a named TabControlGallanex, and an ErrorProvider flags empty
' required fields.
Imports Gallanex.Common.Classes.CustomControls
Imports System.ComponentModel
Imports Act.Framework
Imports Act.UI
Imports System.Drawing.Design
Imports Act.Framework.CustomEntities
Imports System.Web.UI
Imports Act.Framework.PickLists
Imports System.Data.SqlClient
Imports Gallanex.Common.Utilities
Imports System.Text.RegularExpressions
Imports DevExpress.XtraSpellChecker
Imports Gallanex.Common.Classes.Buttons
Imports Gallanex.UI
Imports Gallanex.Common.Data
Imports DevComponents.DotNetBar
Imports System.ComponentModel.Design
Imports System.Net.Mail
Imports System.Drawing.Text
Imports Act.Framework.MutableEntities
Imports Act.Framework.Database
Imports System.Drawing.Printing

Namespace CustomControls
    ''' <summary>
    ''' The designer toolbox shows the standard WinForms ComboBox icon for this control.
    ''' </summary>
    <System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.ComboBox))>
    Public Class ComboBoxGallanex
        Inherits ComboBoxMultiSelect

#Region " Initialize "
        Private _value As String = String.Empty
        ''' <summary>
        ''' Names the property that bindings read and write. It stays "Value" unless the
        ''' ACTFieldDescriptor setter switches it to "ValueDecimal" for currency fields or
        ''' "ValueNumber" for number fields.
        ''' </summary>
        Private _ACTPropertyName As String = "Value"
        Private _FieldDescriptor As FieldDescriptor
        <System.ComponentModel.Browsable(False)>
        Public Property ACTPropertyName() As Object
            Get
                Return _ACTPropertyName
            End Get
            Set(ByVal value As Object)
                _ACTPropertyName = value
            End Set
        End Property
        Private _IsReadOnly As Boolean = False
        ''' <summary>
        ''' Read-only is applied by disabling the base class's inner dropdown, so the text is kept
        ''' but cannot be changed; setting False enables it again.
        ''' </summary>
        <Category("ACT!"), Browsable(True), Description("Is this control read-Only")>
        Public Property IsReadOnly As Boolean
            Get
                Return _IsReadOnly
            End Get
            Set(ByVal value As Boolean)
                _IsReadOnly = value
                dropdown.Enabled = Not value
            End Set
        End Property
        ''' <summary>
        ''' Filled by SetVisibleControls from the framework's picklists for FieldDescriptor; it is
        ''' Nothing when the field has no picklist.
        ''' </summary>
        Private Property PickList As PickList

#End Region
        ''' <summary>
        ''' Turns on suggest-and-append autocomplete drawn from the list items, gives the control a
        ''' default width of 200 and creates the ErrorProvider that SetErrorProvider reuses for the
        ''' life of the control.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
            AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
            If Not Me.DesignMode Then
                If EntityBindingSource IsNot Nothing Then
                    AddHandler EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged  'Set the event for the change of the current controls entity
                End If
            End If
            Me.Width = 200
            'Set the error provider on the control
            _ErrorProvider = New System.Windows.Forms.ErrorProvider
            ' The error icon sits to the right of the control, vertically centred, and blinks
            ' every 1000 ms for as long as an error text is set.
            _ErrorProvider.SetIconAlignment(Me, ErrorIconAlignment.MiddleRight)
            _ErrorProvider.BlinkRate = 1000
            _ErrorProvider.BlinkStyle = ErrorBlinkStyle.AlwaysBlink
        End Sub
        ''' <summary>
        ''' Detaches the refresh handler from all four host current-record events, whichever one
        ''' ACTField attached it to, so a disposed control is no longer called when the host
        ''' switches records. Removing a handler that was never added has no effect.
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
        ''' <summary>
        ''' Runs from RefreshUI once a field descriptor is resolved. If the field has a picklist,
        ''' its IsEditable flag decides whether the dropdown accepts free text. The picklist
        ''' attribute of the database field descriptor then chooses between list type 1
        ''' (multi-select) and list type 0, and list type 0 also resets DrawMode to Normal. Failures
        ''' are logged, not thrown.
        ''' </summary>
        Private Sub SetVisibleControls()
            Try
                PickList = HostFramework.PickLists.GetPickLists.Item(FieldDescriptor)
                If PickList IsNot Nothing Then 'If this is some sort of picklist then set the dropdown to editable based on the picklist editable atttibute
                    dropdown.IsEditable = PickList.IsEditable
                    If DataBaseFieldDescriptor IsNot Nothing Then
                        Dim PickValuesString = CType(DataBaseFieldDescriptor.Attributes(FieldProperty.PickListValues), PickListAttribute)
                        If PickValuesString.IsMultiSelect = True Then
                            Me.intListType = 1
                        Else
                            Me.intListType = 0
                            Me.DrawMode = DrawMode.Normal
                        End If
                    End If
                End If
            Catch ex As Exception
                LogError.Write(ex, "ComboBoxGallanex:SetVisibleControls")
            End Try
        End Sub

        ''' <summary>
        ''' Number of decimals used when a currency value is formatted. With 2 the format strings
        ''' are "c2" and "n2"; with 3, 1234.5 formatted as "n3" becomes "1,234.500" in an en-US
        ''' culture.
        ''' </summary>
        Public Property DecimalDigits As Integer = 2
        Public Overloads Property Value() As Object
            Get
                ' The getter converts the text by field type: Number fields give an Int32 and both
                ' currency types give a Decimal, each parsed from the text after
                ' Strings.StripNonNumeric. Any other type returns the raw text. Empty text, or no
                ' descriptor, returns String.Empty rather than Nothing or zero.
                If ACTFieldDescriptor IsNot Nothing Then
                    If Me.Text <> String.Empty Then
                        Select Case CType(ACTFieldDescriptor, MutableEntityFieldDescriptor).ACTFieldType
                            Case ACTFieldType.Number
                                Return Convert.ToInt32(Strings.StripNonNumeric(Me.Text))
                            Case ACTFieldType.CurrencyMultiCurrency
                                Return Convert.ToDecimal(Strings.StripNonNumeric(Me.Text))
                            Case ACTFieldType.CurrencyMonoCurrency
                                Return Convert.ToDecimal(Strings.StripNonNumeric(Me.Text))
                            Case Else
                                Return Me.Text
                        End Select
                    Else
                        Return String.Empty
                    End If
                Else
                    Return String.Empty
                End If
            End Get
            Set(ByVal value As Object)
                ' The setter clears the text and the selection for DBNull or Nothing. Strings are
                ' shown unchanged, and other values are formatted by field type. Afterwards the
                ' tab page and the required-field marker are refreshed.
                If ACTFieldDescriptor IsNot Nothing Then
                    If value IsNot DBNull.Value Then
                        ' Late-bound comparison with Nothing: an empty string also counts as
                        ' Nothing here, so it takes the clearing branch.
                        If Not value = Nothing Then
                            If TypeOf value Is String Then
                                Me.Text = value
                            Else
                                Select Case CType(ACTFieldDescriptor, MutableEntityFieldDescriptor).ACTFieldType
                                    Case ACTFieldType.CurrencyMultiCurrency
                                        ' Multi-currency values use the culture's currency format.
                                        ' With DecimalDigits 2, 1234.5 becomes "$1,234.50" in an
                                        ' en-US culture, while the mono-currency branch below
                                        ' gives "1,234.50" with no symbol.
                                        Me.Text = Convert.ToDecimal(value).ToString("c" & DecimalDigits.ToString)
                                    Case ACTFieldType.CurrencyMonoCurrency
                                        Me.Text = Convert.ToDecimal(value).ToString("n" & DecimalDigits.ToString)
                                    Case ACTFieldType.Number
                                        ' Number fields are rounded to whole numbers with group
                                        ' separators, so 1234.6 is shown as "1,235" in an en-US
                                        ' culture.
                                        Me.Text = Convert.ToSingle(value).ToString("n0")
                                    Case ACTFieldType.Variant
                                        Me.Text = value.ToString
                                    Case Else
                                        ' A MaxLength of 0 means no limit, so truncation applies
                                        ' only when a limit is set. For example, MaxLength 5 turns
                                        ' "abcdefgh" into "abcde".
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
                Else
                    ' With no field descriptor, only a frmSubEntityItemEditGallanexProducts form
                    ' keeps the assigned value. On any other form the control is cleared.
                    If TypeOf Me.FindForm Is frmSubEntityItemEditGallanexProducts Then
                        Me.Text = value
                    Else
                        Me.Text = String.Empty
                    End If
                End If
                Try

                    ' With a TabControlName set, the new value selects the matching tab page, as
                    ' it does when the drop-down closes.
                    If Me.TabControlName <> String.Empty Then
                        UpdateTabControlPage()
                        UpdateCascadingDropDowns()
                    End If

                    ' The required-field check needs the framework, the entity descriptor and the
                    ' field descriptor to resolve the custom field descriptor, so it is skipped
                    ' until all three are set.
                    If Not HostFramework Is Nothing And Not EntityDescriptor Is Nothing And Not ACTFieldDescriptor Is Nothing Then
                        SetErrorProvider()
                    End If
                Catch ex As Exception
                    Dim msg As String = ""
                End Try
            End Set
        End Property
        ''' <summary>
        ''' The getter behaves the same as Value's. The setter formats nothing. A String is shown as
        ''' given, an Integer or Decimal is shown through its default string form (42 shows as
        ''' "42"), and any other type, such as a Double, clears the control.
        ''' </summary>
        Public Property ValueNumber() As Object
            Get
                If ACTFieldDescriptor IsNot Nothing Then
                    If Me.Text <> String.Empty Then
                        Select Case CType(ACTFieldDescriptor, MutableEntityFieldDescriptor).ACTFieldType
                            Case ACTFieldType.Number
                                Return Convert.ToInt32(Strings.StripNonNumeric(Me.Text))
                            Case ACTFieldType.CurrencyMultiCurrency
                                Return Convert.ToDecimal(Strings.StripNonNumeric(Me.Text))
                            Case ACTFieldType.CurrencyMonoCurrency
                                Return Convert.ToDecimal(Strings.StripNonNumeric(Me.Text))
                            Case Else
                                Return Me.Text
                        End Select
                    Else
                        Return String.Empty
                    End If
                Else
                    Return String.Empty
                End If
            End Get
            Set(ByVal value As Object)
                If ACTFieldDescriptor IsNot Nothing Then
                    If value IsNot DBNull.Value Then
                        If TypeOf value Is String Then 'if the contents is a string then just add it to the control value
                            If Not value = Nothing Then
                                Me.Text = value
                            Else
                                Me.SelectedIndex = -1
                                Me.Text = String.Empty
                            End If
                        Else
                            If TypeOf value Is Integer Or TypeOf value Is Decimal Then
                                Me.Text = value
                            Else
                                Me.SelectedIndex = -1
                                Me.Text = String.Empty
                            End If
                        End If
                    Else
                        Me.SelectedIndex = -1
                        Me.Text = String.Empty
                    End If
                Else
                    Me.Text = String.Empty
                End If
                Try
                    If Not HostFramework Is Nothing And Not EntityDescriptor Is Nothing And Not ACTFieldDescriptor Is Nothing Then
                        SetErrorProvider()
                    End If
                Catch ex As Exception
                    Dim msg As String = ""
                End Try
            End Set
        End Property
        ''' <summary>
        ''' The getter behaves the same as Value's. The setter formats by field type like Value, but
        ''' it has no Variant branch and does not refresh the tab page or the required-field marker
        ''' afterwards.
        ''' </summary>
        Public Property ValueDecimal() As Object
            Get
                If ACTFieldDescriptor IsNot Nothing Then
                    If Me.Text <> String.Empty Then
                        Select Case CType(ACTFieldDescriptor, MutableEntityFieldDescriptor).ACTFieldType
                            Case ACTFieldType.Number
                                Return Convert.ToInt32(Strings.StripNonNumeric(Me.Text))
                            Case ACTFieldType.CurrencyMultiCurrency
                                Return Convert.ToDecimal(Strings.StripNonNumeric(Me.Text))
                            Case ACTFieldType.CurrencyMonoCurrency
                                Return Convert.ToDecimal(Strings.StripNonNumeric(Me.Text))
                            Case Else
                                Return Me.Text
                        End Select
                    Else
                        Return String.Empty
                    End If
                Else
                    Return String.Empty
                End If
            End Get
            Set(ByVal value As Object)
                If ACTFieldDescriptor IsNot Nothing Then
                    If value IsNot DBNull.Value Then
                        If Not value = Nothing Then
                            If TypeOf value Is String Then 'if the contents is a string then just add it to the control value
                                Me.Text = value
                            Else
                                Select Case CType(ACTFieldDescriptor, MutableEntityFieldDescriptor).ACTFieldType
                                    Case ACTFieldType.CurrencyMultiCurrency
                                        Me.Text = Convert.ToDecimal(value).ToString("c" & DecimalDigits.ToString)
                                    Case ACTFieldType.CurrencyMonoCurrency
                                        Me.Text = Convert.ToDecimal(value).ToString("n" & DecimalDigits.ToString)
                                    Case ACTFieldType.Number
                                        Me.Text = Convert.ToSingle(value).ToString("n0")
                                    Case Else
                                        If value.Length > MaxLength And MaxLength <> 0 Then
                                            Me.Text = value.Substring(0, MaxLength)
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
                Else
                    Me.Text = String.Empty
                End If
            End Set
        End Property
        ''' <summary>
        ''' Must be set before ACTField. The ACTField setter subscribes to this object's
        ''' current-record events, and both DropdownGetValue and DropdownSetValue read its current
        ''' view and application state.
        ''' </summary>
        <Browsable(False)>
        Public Property HostApplication As ActApplication
        Private _HostFramework As ActFramework
        <Browsable(False)>
        Public Property HostFramework As ActFramework
            Get
                Return _HostFramework
            End Get
            Set(ByVal value As ActFramework)
                _HostFramework = value
                ' Clearing the framework also stops this control from reacting to entity changes
                ' on the current binding source.
                If value Is Nothing And _EntityBindingSource IsNot Nothing Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged  'Variable to remove the event for the change of the current controls entity    
                End If
            End Set
        End Property
#Region "Custom View Properties"
        <Category("ACT!"), Browsable(True)>
        <TypeConverter(GetType(ACTTableTypeConverterWithEntity))>
        Public Property EntityName() As String = String.Empty
        <Browsable(False)>
        Public Property EntityDescriptor As CustomEntityDescriptor
        Private _DataBaseFieldDescriptor As FieldDescriptor
        ''' <summary>
        ''' Resolved lazily on first read from FieldDescriptor, HostFramework and EntityDescriptor,
        ''' then cached. It stays Nothing until a field descriptor exists, and the lookup is retried
        ''' on each read until then.
        ''' </summary>
        <Browsable(False)>
        Public Property DataBaseFieldDescriptor As FieldDescriptor
            Get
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
        Private _EntityBindingSource As BindingSource
        <Browsable(False)>
        Public Property EntityBindingSource As BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(ByVal value As BindingSource)
                ' Detaches from the previous binding source first, so that only the current source
                ' can trigger RefreshUI through EntityChanged.
                If _EntityBindingSource IsNot Nothing Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
                _EntityBindingSource = value
                If Not value Is Nothing Then
                    ' Removing before adding means that assigning the same source twice still
                    ' leaves exactly one subscription.
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged  'Variable to remove the event for the change of the current controls entity  
                    AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged  'Set the event for the change of the current controls entity
                Else
                    If _EntityBindingSource IsNot Nothing Then
                        RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged  'Variable to remove the event for the change of the current controls entity     
                    End If
                End If
            End Set
        End Property
        Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
        <Browsable(False)>
        Public Property EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManager
            End Get
            Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
                ' Assigning a manager starts field resolution at once, so EntityDescriptor,
                ' HostFramework and ACTField should already be set when it is assigned.
                _EntityManager = value
                If value IsNot Nothing Then
                    RefreshUI(Nothing)
                End If
            End Set
        End Property
        <Browsable(False)>
        Public Property EntityList As CustomEntityList(Of CustomSubEntityGallanex)
        <Browsable(False)>
        Public ReadOnly Property EntityDisplayName As String
            Get
                ' Requires EntityDescriptor to be set; there is no fallback name.
                Return EntityDescriptor.DisplayName
            End Get
        End Property
        <Browsable(False)>
        Public Property EntityIcon As Drawing.Icon
        <Browsable(False)>
        Public Property EntityBitMap As Drawing.Bitmap
#End Region
#Region "ACT Values"
        ''' <summary>
        ''' Closing the list applies the chosen value to the linked tab control, because a selection
        ''' made from the list may not go through the Value setter.
        ''' </summary>
        Private Sub Me_DropDownClosed() Handles Me.DropDownClosed
            If Me.TabControlName <> String.Empty Then
                UpdateTabControlPage()
                UpdateCascadingDropDowns()
            End If
        End Sub
        ''' <summary>
        ''' The empty-field warning is refreshed on leaving the control only on
        ''' frmSubEntityItemEditGallanex forms; on other forms it changes only through the Value and
        ''' ValueNumber setters.
        ''' </summary>
        Private Sub ComboBoxGallanex_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.LostFocus
            Try
                ' The required-field warning on leaving the control is shown only on
                ' frmSubEntityItemEditGallanex forms.
                If TypeOf Me.FindForm Is frmSubEntityItemEditGallanex Then
                    SetErrorProvider()
                End If
            Catch ex As Exception
                LogError.Write(ex, "DropDownListGallanex_LostFocus")
            End Try
        End Sub
        Private _ErrorProvider As System.Windows.Forms.ErrorProvider
        Private _CustomFieldDescriptor As FieldDescriptor
        ''' <summary>
        ''' Clears any previous message first, so a field that has been filled loses its icon. It
        ''' resolves the custom field descriptor once and caches it, then flags the control when
        ''' that field does not allow empty values and the trimmed text is empty. Errors are logged.
        ''' </summary>
        Private Sub SetErrorProvider()
            Try
                _ErrorProvider.SetError(Me, String.Empty)
                If _CustomFieldDescriptor Is Nothing Then
                    _CustomFieldDescriptor = CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor(HostFramework, EntityDescriptor, ACTFieldDescriptor)
                End If
                If _CustomFieldDescriptor IsNot Nothing Then
                    ' Whitespace counts as empty here: a text of "   " on a field with AllowEmpty
                    ' False shows "Field can not be empty.".
                    If Not _CustomFieldDescriptor.AllowEmpty And Me.Text.Trim = "" Then
                        _ErrorProvider.SetError(Me, "Field can not be empty.")
                    End If
                End If
            Catch ex As Exception
                LogError.Write(ex, "ComboBoxGallanex_SetErrorProvider")
            End Try
        End Sub
        ''' <summary>
        ''' Attached to TextChanged by DropdownGetValue, so each text change writes the text into
        ''' the bound field of the current host record. It does this only when the host's current
        ''' view matches ACTTable (for example, the contact detail view with "CONTACT"), and it
        ''' calls Update so the change is saved. It then refreshes the linked tab page and rethrows
        ''' any failure to the code that changed the text.
        ''' </summary>
        Private Sub DropdownSetValue()
            Try
                ' The view names are compared as exact strings, and each branch also requires the
                ' matching table name. In any other view nothing is written.
                If HostApplication.CurrentViewName = "Act.UI.IContactDetailView" And ACTTable = "CONTACT" Then
                    If HostApplication.ApplicationState.CurrentContact IsNot Nothing And ContactFieldDescriptor IsNot Nothing Then
                        ContactFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentContact, Me.Text)
                        HostApplication.ApplicationState.CurrentContact.Update()
                    End If
                ElseIf HostApplication.CurrentViewName = "Act.UI.ICompanyDetailView" And ACTTable = "COMPANY" Then
                    If HostApplication.ApplicationState.CurrentCompany IsNot Nothing And CompanyFieldDescriptor IsNot Nothing Then
                        CompanyFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentCompany, Me.Text)
                        HostApplication.ApplicationState.CurrentCompany.Update()
                    End If
                ElseIf HostApplication.CurrentViewName = "Act.UI.IGroupDetailView" And ACTTable = "GROUP" Then
                    If HostApplication.ApplicationState.CurrentGroup IsNot Nothing And GroupFieldDescriptor IsNot Nothing Then
                        GroupFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentGroup, Me.Text)
                        HostApplication.ApplicationState.CurrentGroup.Update()
                    End If
                ElseIf HostApplication.CurrentViewName = "Act.UI.IOpportunityDetailView" And ACTTable = "OPPORTUNITY" Then
                    If HostApplication.ApplicationState.CurrentOpportunity IsNot Nothing And OpportunityFieldDescriptor IsNot Nothing Then
                        OpportunityFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentOpportunity, Me.Text)
                        HostApplication.ApplicationState.CurrentOpportunity.Update()
                    End If
                End If
                If Not Me.TabControlName = String.Empty Then
                    UpdateTabControlPage()
                End If
            Catch ex As Exception
                Throw ex
            End Try
        End Sub
        Private _ACTField As String = String.Empty
        Private _ACTTable As String = String.Empty
        Private _ACTFieldDescriptor As CustomEntityFieldDescriptor
        Private ContactFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor
        Private CompanyFieldDescriptor As Act.Framework.Companies.CompanyFieldDescriptor
        Private GroupFieldDescriptor As Act.Framework.Groups.GroupFieldDescriptor
        Private OpportunityFieldDescriptor As MutableEntityFieldDescriptor
        Private _ACTSecurity As String = String.Empty
        ''' <summary>
        ''' Each delegate is created once and kept in a field, so the same instance is used for
        ''' every AddHandler and RemoveHandler. RefreshListDetailsEventHandler reloads the text from
        ''' the host, and UpdateListDetailsEventHandler writes it back.
        ''' </summary>
        Private RefreshListDetailsEventHandler As New EventHandler(AddressOf DropdownGetValue)
        Private UpdateListDetailsEventHandler As New EventHandler(AddressOf DropdownSetValue)
        Private imgNotEnabled As System.Drawing.Bitmap = Nothing
        Private imgNotVisible As System.Drawing.Bitmap = Nothing

#End Region
#Region "ACT Properties"
        <Category("Custom"), Browsable(True), Description("Set the ACT! field to bind to"), TypeConverter(GetType(ACTCustomTableFieldList))>
        Public Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal value As String)
                ' The branch depends on ACTTable, so ACTTable must be set first. Each branch
                ' resolves the field descriptor for its record type, re-subscribes the refresh
                ' handler to that type's current-record event and loads the current value. A
                ' missing HostApplication raises an exception here, which is logged. A table
                ' outside the four names does nothing.
                _ACTField = value
                Try
                    Select Case ACTTable
                        Case "CONTACT"
                            ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(value, HostFramework)
                            ' Removing before adding keeps exactly one subscription when ACTField
                            ' is set more than once.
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
        <Category("Custom"), Browsable(True), Description("Set the ACT! table to bind to"), TypeConverter(GetType(ACTCustomTableFieldList))>
        Public Property ACTTable() As String
            Get
                Return _ACTTable
            End Get
            Set(ByVal value As String)
                _ACTTable = value
            End Set
        End Property
        <Category("ACT!"), Browsable(True), Description("The users and/or teams which have privileges to this feild"),
        Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(UITypeEditor))>
        Public Property ACTSecurity() As String
            Get
                Return _ACTSecurity
            End Get
            Set(ByVal value As String)
                _ACTSecurity = value
            End Set
        End Property
        <Browsable(False)>
        Public Property ACTFieldDescriptor() As CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal value As CustomEntityFieldDescriptor)
                ' Currency and number fields switch both ValueMember and ACTPropertyName, so
                ' bindings go through ValueDecimal or ValueNumber. Other field types leave the
                ' previous property name, which is "Value" by default.
                _ACTFieldDescriptor = value
                If value IsNot Nothing Then
                    Select Case CType(value, MutableEntityFieldDescriptor).ACTFieldType
                        Case ACTFieldType.CurrencyMultiCurrency
                            Me.ValueMember = "ValueDecimal"
                            ACTPropertyName = "ValueDecimal"
                        Case ACTFieldType.CurrencyMonoCurrency
                            Me.ValueMember = "ValueDecimal"
                            ACTPropertyName = "ValueDecimal"
                        Case ACTFieldType.Number
                            Me.ValueMember = "ValueNumber"
                            ACTPropertyName = "ValueNumber"
                    End Select
                End If
            End Set
        End Property
        <Browsable(False)>
        Public Property ACTFieldType As FieldDataType = FieldDataType.Character
        ''' <summary>
        ''' Returns the same descriptor as ACTFieldDescriptor. Assignments to it are discarded.
        ''' </summary>
        <Browsable(False)>
        Public Property FieldDescriptor() As CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal value As CustomEntityFieldDescriptor)
            End Set
        End Property
        <Category("Custom"), DefaultValue(1), Browsable(True)>
        Public Property SpellCheckMode As SpellCheckMode = SpellCheckMode.AsYouType
        ''' <summary>
        ''' Copies the bound field of the host's current record into Text when the current view
        ''' matches ACTTable. It clears the text when there is no current record or descriptor, and
        ''' leaves it unchanged in any other view. Runs when ACTField is set and on each matching
        ''' current-record change.
        ''' </summary>
        Private Sub DropdownGetValue()
            Try
                ' Detaching the write-back handler first stops the text loaded from the record
                ' from being written straight back to it through DropdownSetValue and Update.
                RemoveHandler Me.TextChanged, Me.UpdateListDetailsEventHandler
                If HostApplication.CurrentViewName = "Act.UI.IContactDetailView" And ACTTable = "CONTACT" Then
                    If HostApplication.ApplicationState.CurrentContact IsNot Nothing And ContactFieldDescriptor IsNot Nothing Then
                        Me.Text = ContactFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentContact)
                    Else
                        Me.Text = String.Empty
                    End If
                ElseIf HostApplication.CurrentViewName = "Act.UI.ICompanyDetailView" And ACTTable = "COMPANY" Then
                    If HostApplication.ApplicationState.CurrentCompany IsNot Nothing And CompanyFieldDescriptor IsNot Nothing Then
                        Me.Text = CompanyFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentCompany)
                    Else
                        Me.Text = String.Empty
                    End If
                ElseIf HostApplication.CurrentViewName = "Act.UI.IGroupDetailView" And ACTTable = "GROUP" Then
                    If HostApplication.ApplicationState.CurrentGroup IsNot Nothing And GroupFieldDescriptor IsNot Nothing Then
                        Me.Text = GroupFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentGroup)
                    Else
                        Me.Text = String.Empty
                    End If
                ElseIf HostApplication.CurrentViewName = "Act.UI.IOpportunityDetailView" And ACTTable = "OPPORTUNITY" Then
                    If HostApplication.ApplicationState.CurrentOpportunity IsNot Nothing And OpportunityFieldDescriptor IsNot Nothing Then
                        Me.Text = OpportunityFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentOpportunity)
                    Else
                        Me.Text = String.Empty
                    End If
                End If
                ' Re-attached after each load, which also makes this the place where the
                ' write-back handler is first added.
                AddHandler Me.TextChanged, Me.UpdateListDetailsEventHandler
            Catch ex As Exception
                LogError.Write(ex, "ComboBoxGallanex:RefreshUI")
            End Try
        End Sub
        Private Sub UpdateCascadingDropDowns()
            Try
                Dim test = ""
            Catch ex As Exception
                Throw ex
            End Try
        End Sub
        ''' <summary>
        ''' Finds the TabControlGallanex named in TabControlName, first on the form and then in the
        ''' parent. It sets tab visibility from TabControlShowTabs and selects the page whose name
        ''' or caption equals the current Value, ignoring case. If no control is found, nothing
        ''' changes; failures are rethrown.
        ''' </summary>
        Private Sub UpdateTabControlPage()
            Dim TabControlResolved As TabControlGallanex
            Try
                TabControlResolved = ACTAPPFunctions.FindControlByName(Me.TabControlName, Me.FindForm)
                If TabControlResolved Is Nothing Then
                    TabControlResolved = ACTAPPFunctions.FindControlByName(Me.TabControlName, Me.Parent)
                End If
                If TabControlResolved Is Nothing Then 'Control not found
                Else
                    ' TabControlShowTabs is stored as a Boolean and read back as the string "True"
                    ' or "False", so this comparison ignores case. A value of "false" hides the
                    ' tabs.
                    If TabControlShowTabs.ToUpper = "FALSE" Then
                        TabControlResolved.ShowTabs = False
                    Else
                        TabControlResolved.ShowTabs = True
                    End If
                    ' An empty value leaves the selected page as it is, so clearing the combo box
                    ' does not move the tab control.
                    If Me.Value.ToString = String.Empty Then 'Do nothing.  dont allow blank changes to tab pages
                    Else
                        For Each tab As TabPage In TabControlResolved.TabPages
                            If tab.Name.ToUpper = Me.Value.ToString.ToUpper Then
                                TabControlResolved.SelectedTab = tab
                                Exit For
                            End If
                        Next
                        ' The caption pass runs after the name pass, so it wins when both match.
                        ' With Value "Billing", a page named "tabBilling" whose caption is
                        ' "Billing" is selected here.
                        For Each tab As TabPage In TabControlResolved.TabPages
                            If tab.Text.ToUpper = Me.Value.ToString.ToUpper Then
                                TabControlResolved.SelectedTab = tab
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
        ''' Does nothing once ACTFieldDescriptor is set. Otherwise it needs EntityManager: without
        ''' one, a non-empty ACTField raises an error, which is logged. With a manager it resolves
        ''' the descriptor from the ACTField alias, attaches the numeric key filter to number,
        ''' currency and decimal fields, and applies attributes and picklist settings. If the alias
        ''' does not resolve, the control is hidden and disabled unless the field name starts with
        ''' "ACTIVITY " or "TBL_ACTIVITY ".
        ''' </summary>
        Private Sub RefreshUI(ByVal sender As Object)
            Try
                If ACTFieldDescriptor IsNot Nothing Then ' The FieldDescriptor has been set by the designer so the EntityManager must already be set
                    'Current EntityDescriptor is set
                Else
                    If EntityManager Is Nothing Then
                        If ACTField = String.Empty Then
                            'Do nothing becuase no screen name has yet been chosen
                        Else
                            Throw New Exception("Custom View name can not be blank. AtachedToCustomTable:SetEntityManager")
                        End If
                    Else
                        'Sets the validation for numbers and currency
                        If ACTFieldDescriptor Is Nothing Then
                            If ACTField IsNot Nothing Then
                                ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(ACTField, EntityManager)
                                If ACTFieldDescriptor IsNot Nothing Then
                                    Select Case CType(ACTFieldDescriptor, MutableEntityFieldDescriptor).ACTFieldType
                                        Case ACTFieldType.Number
                                            ' The filter is attached only when the descriptor is
                                            ' first resolved here, and later calls return early,
                                            ' so it is not attached twice through this path.
                                            AddHandler Me.KeyPress, AddressOf Me_KeyPressNumbers
                                        Case ACTFieldType.CurrencyMultiCurrency
                                            AddHandler Me.KeyPress, AddressOf Me_KeyPressNumbers
                                        Case ACTFieldType.Decimal
                                            AddHandler Me.KeyPress, AddressOf Me_KeyPressNumbers
                                        Case ACTFieldType.CurrencyMonoCurrency
                                            AddHandler Me.KeyPress, AddressOf Me_KeyPressNumbers
                                    End Select
                                End If
                            End If
                        End If
                        If ACTFieldDescriptor IsNot Nothing Then
                            SetAttributes.ck(HostFramework, Me, ACTFieldDescriptor, EntityManager, EntityDescriptor)
                            SetVisibleControls()
                        Else
                            If Not ACTField.StartsWith("ACTIVITY ") And Not ACTField.StartsWith("TBL_ACTIVITY ") Then
                                Me.Enabled = False
                                Me.Visible = False
                            End If
                        End If
                    End If
                End If
            Catch ex As Exception
                LogError.Write(ex, "ComboBoxGallanex:RefreshUI")
            End Try
        End Sub
        Private Sub EntityChanged(ByVal sender As Object, ByVal e As EventArgs)
            RefreshUI(sender)
        End Sub
        ''' <summary>
        ''' Blocks keys that cannot be part of a number: digits, "-" and backspace always pass, a
        ''' second decimal separator is refused, and the separator itself is allowed only for
        ''' mono-currency fields or when there is no descriptor. So "12.5" can be typed into a
        ''' mono-currency field, but for a Number field the "." is refused.
        ''' </summary>
        Private Sub Me_KeyPressNumbers(ByVal sender As Object,
                              ByVal e As System.Windows.Forms.KeyPressEventArgs)
            ' Validates a numeric value with one decimal and a minus sign
            Dim strAllowableChars As String = "-0123456789" 'Sets the range of allowable characters that are pressed
            'Only allow one decimal point
            If CType(e.KeyChar, String) = Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator And Me.Text.Contains(Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator) Then
                e.Handled = True
            End If
            If ACTFieldDescriptor IsNot Nothing Then
                'Set the field datatype values
                If CType(ACTFieldDescriptor, MutableEntityFieldDescriptor).ACTFieldType = ACTFieldType.CurrencyMonoCurrency Then
                    strAllowableChars = "-0123456789" & Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
                End If
            Else
                strAllowableChars = "-0123456789" & Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
            End If
            If strAllowableChars.IndexOf(e.KeyChar) = -1 Then
                ' Chr(8) is backspace, which is let through so characters can still be deleted.
                If e.KeyChar <> Chr(8) Then e.Handled = True 'If the pressed key is not allowable then handle the press
            End If
        End Sub
        ''' <summary>
        ''' Handles clipboard keys itself on key-up, except in the designer. Ctrl+V replaces the
        ''' whole text with the clipboard text and moves the caret to the end. Ctrl+C copies only a
        ''' non-empty selection. Ctrl+X copies the selection, removes it and puts the caret back
        ''' where the selection started.
        ''' </summary>
        Private Sub Text_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyUp
            Try
                If Me.DesignMode Then
                    'Dont Allow designer handling
                    e.Handled = True
                    Exit Sub
                End If
                If e.KeyCode = System.Windows.Forms.Keys.V And e.Modifiers = Keys.Control Then
                    'ctrl+v
                    Me.Text = Clipboard.GetText
                    Me.SelectionStart = Me.Text.Length
                    e.Handled = True
                End If

                If e.KeyCode = System.Windows.Forms.Keys.C And e.Modifiers = Keys.Control Then
                    'ctrl+c
                    If SelectedText <> String.Empty Then Clipboard.SetText(SelectedText)
                    e.Handled = True
                End If

                If e.KeyCode = System.Windows.Forms.Keys.X And e.Modifiers = Keys.Control Then
                    'ctrl+x
                    If SelectedText <> String.Empty Then Clipboard.SetText(SelectedText)
                    Dim StartBeforeDelete As Integer = SelectionStart
                    ' A non-zero selection length converts to True, so the text is changed only
                    ' when something is selected.
                    If SelectedText.Length Then Text = Text.Remove(SelectionStart, SelectionLength)
                    SelectionStart = StartBeforeDelete
                    e.Handled = True
                End If
            Catch ex As Exception
                LogError.Write(ex, "Text_KeyUp")
            End Try
        End Sub

#End Region
#Region "Properties"
        <Browsable(False), Description("Is this control bindable to an ACT! field ")>
        Public Property ACTBindable As Boolean = True
        Private _ACTisRemovable As Boolean = True
        ''' <summary>
        ''' Backed by a Boolean but exposed as a String, so any assigned value must convert to a
        ''' Boolean ("True"/"False"), and reads return "True" or "False".
        ''' </summary>
        <Category("ACT!"), DefaultValue(True), Browsable(False), Description("Can the end-user remove this control from the form."), TypeConverter(GetType(DesignerTypeConverter))>
        Public Property ACTisRemovable As String
            Get
                Return _ACTisRemovable
            End Get
            Set(ByVal value As String)
                _ACTisRemovable = value
            End Set
        End Property
        ''' <summary>
        ''' Kept only for compatibility: reads always return an empty string and writes are
        ''' discarded. The Obsolete flag is False, so callers get a warning, not an error.
        ''' </summary>
        <Obsolete("CascadeControl are deprecated.  Instead, please use the new CascadeField property.", False),
        Browsable(True),
        Description("Set the control to cascade down to"),
        TypeConverter(GetType(ACTCustomTableFieldList))>
        Public Property CascadeControl As String
            Get
                Return String.Empty
            End Get
            Set(value As String)
                'set nothing
            End Set
        End Property
        <Category("Custom"), Browsable(True), Description("Set the field from the lookup table to cascade. Only applicableif the dropdown is in a cascading panel."),
        TypeConverter(GetType(ACTCustomTableFieldList))>
        Public Property CascadeField As String = String.Empty
        Private _isEnabled As Boolean = True
        <Browsable(False)>
        Public Property isEnabled() As Boolean
            Get
                Return _isEnabled
            End Get
            Set(ByVal value As Boolean)
                _isEnabled = value
                ' Disabling takes the parent's background colour, so the control must already have
                ' a parent when this is set to False; enabling resets the colour to white.
                If value = False Then
                    Me.BackColor = Me.Parent.BackColor
                Else
                    Me.BackColor = System.Drawing.Color.White
                End If
                Me.Invalidate()
            End Set
        End Property
        Private _isVisible As Boolean = True
        <Browsable(False)>
        Public Property isVisible() As Boolean
            Get
                Return _isVisible
            End Get
            Set(ByVal value As Boolean)
                ' Only records the flag and repaints; it does not change the Visible property.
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
            Set(ByVal value As String)
                _tooltip = value
                Me.Invalidate()
            End Set
        End Property
        Private _tabcontrolname As String = String.Empty
        <Category("Custom"), Browsable(True), Description("The name of the tab page to change from the value of the dropdown"), TypeConverter(GetType(GetTabControlsTypeConverter))>
        Public Property TabControlName() As String
            Get
                Return _tabcontrolname
            End Get
            Set(ByVal value As String)
                _tabcontrolname = value
                Me.Invalidate()
            End Set
        End Property
        Private _tabcontrolshowtabs As Boolean = False
        ''' <summary>
        ''' Backed by a Boolean but exposed as a String, which UpdateTabControlPage compares against
        ''' "FALSE" ignoring case; values that do not convert to a Boolean raise an exception.
        ''' </summary>
        <Category("Custom"), Browsable(True), DefaultValue(False), Description("Are the tab at the top of the tab control visible"), TypeConverter(GetType(DesignerTypeConverter))>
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
    End Class
End Namespace
