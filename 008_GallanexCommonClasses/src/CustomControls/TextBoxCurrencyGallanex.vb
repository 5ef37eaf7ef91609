' A currency text box that binds to one field of a custom sub-entity and converts between the
' displayed currency string and a Double or DBNull through Value. Setting EntityManager, and each
' CurrentItemChanged event of the assigned EntityBindingSource, runs RefreshUI, which resolves
' ACTFieldDescriptor from the ACTField alias and applies its attributes, so ACTField must be set
' before EntityManager. Once a descriptor is resolved, later refreshes return at once. A
' required-field check puts an ErrorProvider message on the control when Value is set with all
' descriptors present, and on losing focus inside frmSubEntityItemEditGallanex. Key handlers
' restrict typed characters and handle clipboard shortcuts themselves.
Imports System.ComponentModel
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.Database
Imports Janus.Windows.GridEX.EditControls
Imports Gallanex.Common.Utilities

Namespace CustomControls

    ''' <summary>
    ''' The toolbox shows the Janus NumericEditBox bitmap for this control, while its behaviour
    ''' comes from MaskedTextBox plus the handlers below.
    ''' </summary>
    <ToolboxBitmap(GetType(NumericEditBox))> Public Class TextBoxCurrencyGallanex
        Inherits MaskedTextBox

        ' Fields
        Private _CustomFieldDescriptor As FieldDescriptor
        Private _ErrorProvider As ErrorProvider
        Private _EntityName As String = String.Empty

        Private _EntityDescriptor As CustomEntityDescriptor
        Private _EntityBindingSource As System.Windows.Forms.BindingSource
        Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
        Private _EntityIcon As Icon
        Private _EntityBitMap As Bitmap

        Private _HostFramework As ActFramework
        Private _ACTField As String = String.Empty
        Private _ACTFieldDescriptor As CustomEntityFieldDescriptor
        ''' <summary>
        ''' Defaults to Currency, matching the formatting and parsing done by Value.
        ''' </summary>
        Private _ACTFieldType As FieldDataType = FieldDataType.Currency
        Private _ACTBindable As Boolean = True
        Private _ACTisRemovable As Boolean = True
        Private _ACTSecurity As String = String.Empty

        Private imgNotEnabled As Bitmap = Nothing
        Private imgNotVisible As Bitmap = Nothing
        Private _isEnabled As Boolean = True
        Private _isVisible As Boolean = True
        Private _tooltip As String = String.Empty
        ''' <summary>
        ''' Number of decimals used only when Value is set: 2 gives the format string "c2".
        ''' </summary>
        Private _DecimalDigits As Integer = 2


        ''' <summary>
        ''' The error icon sits to the right of the text and blinks once per second for as long as
        ''' an error message is set.
        ''' </summary>
        Public Sub New()
            _ErrorProvider = New ErrorProvider()
            _ErrorProvider.SetIconAlignment(Me, ErrorIconAlignment.MiddleRight)
            _ErrorProvider.BlinkRate = 1000
            _ErrorProvider.BlinkStyle = ErrorBlinkStyle.AlwaysBlink
        End Sub
        ''' <summary>
        ''' The ErrorProvider is created by this control, so it is disposed together with it.
        ''' </summary>
        Private Sub Me_Disposed(sender As Object, e As EventArgs) Handles MyBase.Disposed
            _ErrorProvider.Dispose()
        End Sub

        ''' <summary>
        ''' Always reports "Value", the name of this control's data property.
        ''' </summary>
        <Browsable(False)> Public ReadOnly Property ACTPropertyName() As String
            Get
                Return "Value"
            End Get
        End Property

        <Browsable(False)> _
        Public Property Value() As Object
            Get
                ' An empty box reads as DBNull rather than zero.
                If Text = String.Empty Then
                    Return DBNull.Value
                Else
                    ' Removes the culture's currency symbol and turns accounting parentheses into
                    ' a minus sign, writing the result back to Text, so reading Value also changes
                    ' what the user sees. With a "$" symbol, "($1,234.50)" becomes "-1,234.50",
                    ' which parses to -1234.5.
                    Text = Text.Replace(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.CurrencySymbol, "").Replace("(", "-").Replace(")", "")
                    Try
                        ' After stripping, the text can be empty if it held only the symbol or
                        ' parentheses.
                        If String.IsNullOrEmpty(Text) Then
                            Return DBNull.Value
                        End If
                        Dim currentText As String = Text
                        Dim parsedValue As Double = 0
                        ' TryParse uses the current culture, so group separators such as
                        ' "1,234.50" parse. Text that does not parse yields DBNull but is left in
                        ' the box.
                        If Double.TryParse(currentText, parsedValue) Then
                            Return Convert.ToDouble(Text)
                        End If
                        Return DBNull.Value
                    Catch ex As Exception
                        Text = String.Empty
                        LogError.Write(ex, "")
                        Return DBNull.Value
                    End Try
                End If
            End Get
            Set(ByVal value As Object)
                ' DBNull clears the box. Other values are formatted as culture currency, for
                ' example 1234.5 with DecimalDigits 2 gives "$1,234.50" in a dollar culture, which
                ' the getter can parse back.
                If value Is DBNull.Value Then
                    Text = ""
                Else
                    Text = Format(value, "c" & DecimalDigits.ToString())
                End If
                ' Validation needs the framework and both descriptors, so values assigned before
                ' binding is complete are not checked.
                If Not HostFramework Is Nothing And Not EntityDescriptor Is Nothing And Not ACTFieldDescriptor Is Nothing Then
                    SetErrorProvider()
                End If
            End Set
        End Property

        ''' <summary>
        ''' Allows digits, minus and the culture's decimal and group separators, plus Backspace.
        ''' Every other character, including the currency symbol and parentheses, is swallowed, even
        ''' though the Value setter writes them.
        ''' </summary>
        Private Sub Me_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

            Dim ValidKeys As String = "-0123456789" & System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator _
                & System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator

            If ValidKeys.IndexOf(e.KeyChar) = -1 Then
                ' Key was not found, reject input
                If e.KeyChar <> ControlChars.Back Then
                    e.Handled = True
                End If
            End If
        End Sub

        Private Sub SetVisibleControls()
        End Sub

        <Browsable(False)> _
        Public Property HostFramework() As ActFramework
            Get
                Return _HostFramework
            End Get
            Set(ByVal value As ActFramework)
                _HostFramework = value
                ' Clearing the framework while a binding source is attached detaches
                ' EntityChanged, so later item changes no longer trigger RefreshUI.
                If value Is Nothing And _EntityBindingSource IsNot Nothing Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            End Set
        End Property

        ''' <summary>
        ''' Chosen at design time through the type converter. The value is only stored here and is
        ''' not read elsewhere in this class.
        ''' </summary>
        <Category("ACT!"), TypeConverter(GetType(ACTTableTypeConverterWithEntity)), Browsable(True)> _
        Public Property EntityName() As String
            Get
                Return _EntityName
            End Get
            Set(ByVal value As String)
                _EntityName = value
            End Set
        End Property

        <Browsable(True)> _
        Public Property EntityDescriptor() As CustomEntityDescriptor
            Get
                Return _EntityDescriptor
            End Get
            Set(ByVal value As CustomEntityDescriptor)
                _EntityDescriptor = value
            End Set
        End Property

        <Browsable(False)> _
        Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManager
            End Get
            Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
                _EntityManager = value
                ' Assigning a manager resolves the field immediately, so ACTField has to be set
                ' first, or RefreshUI finds no descriptor and may hide the control.
                If Not (value Is Nothing) Then
                    RefreshUI(Nothing)
                End If
            End Set
        End Property

        <Browsable(False)> _
        Public Property EntityBindingSource() As System.Windows.Forms.BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(ByVal value As System.Windows.Forms.BindingSource)
                ' Detaches from the previous source so it stops driving refreshes of this control.
                If _EntityBindingSource IsNot Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                _EntityBindingSource = value
                If Not value Is Nothing Then
                    ' Removing before adding keeps exactly one subscription, even if the same
                    ' source is handed in again.
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                    AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                ElseIf Not _EntityBindingSource Is Nothing Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            End Set
        End Property

        <Browsable(False)> _
        Public Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return _EntityList
            End Get
            Set(ByVal value As CustomEntityList(Of CustomSubEntityGallanex))
                _EntityList = value
            End Set
        End Property

        <Browsable(False)> _
        Public ReadOnly Property EntityDisplayName() As String
            Get
                ' Reads the descriptor directly, so it fails while EntityDescriptor is not yet
                ' set.
                Return EntityDescriptor.DisplayName
            End Get
        End Property

        <Browsable(False)> _
        Public Property EntityIcon() As Icon
            Get
                Return _EntityIcon
            End Get
            Set(ByVal value As Icon)
                _EntityIcon = value
            End Set
        End Property

        <Browsable(False)> _
        Public Property EntityBitMap() As Bitmap
            Get
                Return _EntityBitMap
            End Get
            Set(ByVal value As Bitmap)
                _EntityBitMap = value
            End Set
        End Property

        <Browsable(True), Category("ACT!"), TypeConverter(GetType(ACTCustomTableFieldList)), Description("Set the ACT! field to bind to")> _
        Public Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal value As String)
                _ACTField = value
            End Set
        End Property

        ''' <summary>
        ''' The user and team list is edited through a custom design-time editor and is only stored
        ''' by this control.
        ''' </summary>
        <Browsable(True), Category("ACT!"), Editor(GetType(_ComponentEditors.myFormPropertyEditor), _
        GetType(System.Drawing.Design.UITypeEditor)), Description("The users and/or teams which have privileges to this feild")> _
        Public Property ACTSecurity() As String
            Get
                Return _ACTSecurity
            End Get
            Set(ByVal value As String)
                _ACTSecurity = value
            End Set
        End Property

        <Browsable(False)> _
        Public Property ACTFieldDescriptor() As CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal value As CustomEntityFieldDescriptor)
                _ACTFieldDescriptor = value
            End Set
        End Property

        <Browsable(False)> _
        Public Property ACTFieldType() As FieldDataType
            Get
                Return _ACTFieldType
            End Get
            Set(ByVal value As FieldDataType)
                _ACTFieldType = value
            End Set
        End Property

        <Browsable(False), Description("Is this control bindable to an ACT! field ")> _
        Public Property ACTBindable() As Boolean
            Get
                Return _ACTBindable
            End Get
            Set(ByVal value As Boolean)
                _ACTBindable = value
            End Set
        End Property

        <TypeConverter(GetType(DesignerTypeConverter)), Description("Can the end-user remove this control from the form."), DefaultValue(True), Category("ACT!"), Browsable(False)> _
        Public Property ACTisRemovable() As String
            Get
                Return _ACTisRemovable
            End Get
            Set(ByVal value As String)
                _ACTisRemovable = value
            End Set
        End Property

        ''' <summary>
        ''' Read-only alias of ACTFieldDescriptor; assignments to it are discarded.
        ''' </summary>
        <Browsable(False)> _
        Public Property FieldDescriptor() As CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal aValue As CustomEntityFieldDescriptor)
            End Set
        End Property

        <Browsable(False)> _
        Public Property FormatMask() As String
            Get
                ' Always empty; the setter ignores its value.
                Return String.Empty
            End Get
            Set(ByVal aValue As String)
            End Set
        End Property

        ''' <summary>
        ''' These flags are only stored and do not change the control's Enabled or Visible state.
        ''' </summary>
        <Browsable(False)> _
        Public Property isEnabled() As Boolean
            Get
                Return _isEnabled
            End Get
            Set(ByVal aValue As Boolean)
                _isEnabled = aValue
            End Set
        End Property

        <Browsable(False)> _
        Public Property isVisible() As Boolean
            Get
                Return _isVisible
            End Get
            Set(ByVal aValue As Boolean)
                _isVisible = aValue
            End Set
        End Property

        <Browsable(True), Category("Custom")> _
        Public Property Tooltip() As String
            Get
                Return _tooltip
            End Get
            Set(ByVal aValue As String)
                _tooltip = aValue
            End Set
        End Property

        ''' <summary>
        ''' Affects only how Value formats text. Parsing and key filtering do not depend on it, so
        ''' more decimals can still be typed. For example, 3 gives "c3".
        ''' </summary>
        Public Property DecimalDigits() As Integer
            Get
                Return _DecimalDigits
            End Get
            Set(ByVal aValue As Integer)
                _DecimalDigits = aValue
            End Set
        End Property

        ''' <summary>
        ''' Selecting everything on entry lets the first keystroke replace the whole amount.
        ''' </summary>
        Protected Sub MyBase_Enter(sender As Object, e As EventArgs) Handles MyBase.Enter
            Me.SelectAll()
        End Sub

        Private Sub Me_Changed() Handles Me.TextChanged
            Try

            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        Private Sub RefreshUI(ByVal sender As Object)
            Try
                ' Once a descriptor is resolved, every later refresh returns here, so attributes
                ' are applied only once.
                If ACTFieldDescriptor IsNot Nothing Then
                    Exit Sub
                End If
                If EntityManager Is Nothing Then
                    ' Without a manager, a blank ACTField is accepted silently. A named field
                    ' raises an exception, which the handler below logs.
                    If ACTField = String.Empty Then
                    Else
                        Throw New Exception("Entity Manager name can not be blank: RefreshUI")
                    End If
                Else
                    ' Looks up the field by its alias within the entity manager.
                    ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(ACTField, EntityManager)
                    If Not ACTFieldDescriptor Is Nothing Then
                        SetAttributes.bp(HostFramework, Me, ACTFieldDescriptor, EntityManager, EntityDescriptor)
                        Call SetVisibleControls()
                    Else
                        ' A field that cannot be resolved disables and hides the control, except
                        ' for names starting with "ACTIVITY " or "TBL_ACTIVITY ", which are left
                        ' unchanged.
                        If Not ACTField.StartsWith("ACTIVITY ") And Not ACTField.StartsWith("TBL_ACTIVITY ") Then
                            Me.Enabled = False
                            Me.Visible = False
                        Else
                            'ignore activity object fields
                        End If
                    End If
                End If
            Catch ex As Exception
                ' Errors are logged with the field alias and not rethrown, so a failed binding
                ' leaves the control as it was.
                LogError.Write(ex, "RefreshUI: ACTFIELD:" & Me.ACTField)
            End Try
        End Sub

        ''' <summary>
        ''' Hooked to the binding source's CurrentItemChanged. The sender is passed on, but
        ''' RefreshUI does not use it.
        ''' </summary>
        Private Sub EntityChanged(ByVal sender As Object, ByVal e As EventArgs)
            RefreshUI(sender)
        End Sub

        Private Sub Text_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyUp
            Try
                ' Shortcuts are ignored while the form is being designed.
                If Me.DesignMode Then
                    e.Handled = True
                    Exit Sub
                End If
                If e.KeyCode = Keys.V And e.Modifiers = Keys.Control Then
                    'CTRL+V Handler
                    Me.Text = Strings.StripNonNumeric(Clipboard.GetText)
                    Me.SelectionStart = Me.Text.Length ' put the cursor at the end
                    e.Handled = True
                End If
                If e.KeyCode = Keys.C And e.Modifiers = Keys.Control Then
                    'CTRL+C Handler
                    If (Me.SelectedText <> String.Empty) Then
                        ' Only a non-empty selection is copied, so an empty selection leaves the
                        ' clipboard unchanged.
                        Clipboard.SetText(Me.SelectedText)
                    End If
                    e.Handled = True
                End If
                If e.KeyCode = Keys.X And e.Modifiers = Keys.Control Then
                    'CTRL+X Handler
                    If Me.SelectedText <> String.Empty Then
                        Clipboard.SetText(Me.SelectedText)
                    End If
                    ' The caret goes back to where the cut selection began. Cutting "34" from
                    ' "1234" leaves "12" with the caret at 2.
                    Dim CurrentIndex As Integer = Me.SelectionStart
                    If Me.SelectedText.Length <> 0 Then
                        Me.Text = Me.Text.Remove(Me.SelectionStart, Me.SelectionLength)
                    End If
                    Me.SelectionStart = CurrentIndex
                    e.Handled = True
                End If
            Catch ex As Exception
                LogError.Write(ex, "Text_KeyUp")
            End Try
        End Sub

        Private Sub TextBoxCurrencyGallanex_LostFocus(sender As Object, e As EventArgs) Handles MyBase.LostFocus
            Try
                ' Focus-loss validation runs only when the control sits on a
                ' frmSubEntityItemEditGallanex form.
                If TypeOf (Me.FindForm()) Is frmSubEntityItemEditGallanex Then
                    SetErrorProvider()
                End If
            Catch ex As Exception
                LogError.Write(ex, "TextBoxCurrencyGallanex_LostFocus")
            End Try
        End Sub

        Private Sub SetErrorProvider()
            Try
                ' Clearing first ensures that a message from an earlier check does not remain once
                ' the field is filled.
                _ErrorProvider.SetError(Me, String.Empty)
                If _CustomFieldDescriptor Is Nothing Then
                    _CustomFieldDescriptor = CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor(HostFramework, EntityDescriptor, ACTFieldDescriptor)
                End If
                If Not _CustomFieldDescriptor Is Nothing Then
                    If _CustomFieldDescriptor.AllowEmpty = False Then
                        ' Whitespace-only text counts as empty. A formatted zero such as "$0.00"
                        ' is not empty and passes.
                        If Text.Trim() = "" Then
                            _ErrorProvider.SetError(Me, "Field can not be empty.")
                        End If
                    End If
                End If
            Catch ex As Exception
                LogError.Write(ex, "TextBoxCurrencyGallanex_SetErrorProvider")
            End Try
        End Sub

    End Class
End Namespace
