' Provides numeric text boxes bound to one field of a custom sub-entity. Value turns the text into
' a Decimal or DBNull and formats incoming values by the field's data type, while key presses and
' clipboard shortcuts keep the text numeric. RefreshUI resolves the field descriptor from ACTField
' through the EntityManager, applies field attributes and sets zero decimal places for integer
' fields, or hides the box when the field is not found. An ErrorProvider flags a blank required
' field, checked when Value is set on a fully configured box and when focus leaves it on the item
' edit form. TextBoxDecimalGallanex reuses all of this with a Double default and its own key-up
' handling.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports Act.Framework.CustomEntities
Imports Act.Framework
Imports Act.Framework.Database
Namespace CustomControls
<ToolboxBitmap(GetType(Janus.Windows.GridEX.EditControls.NumericEditBox))>
Public Class TextBoxNumericGallanex
    Inherits System.Windows.Forms.TextBox
    ''' <summary>
    ''' Database-level descriptor that SetErrorProvider uses for the AllowEmpty rule; once found, it
    ''' is cached and reused.
    ''' </summary>
    Private _CustomFieldDescriptor As Act.Framework.Database.FieldDescriptor
    ''' <summary>
    ''' One provider per box, created in the constructor; only SetErrorProvider sets or clears its
    ''' error text.
    ''' </summary>
    Private _ErrorProvider As ErrorProvider
    'Custom Text Box Properties
    <Browsable(False)>
    Public ReadOnly Property ACTPropertyName() As String
        Get
            ' Names the Value property below.
            Return "Value"
        End Get

    End Property

    <Browsable(True)>
    Public Overloads Property Value() As Object
        Get
            ' An empty box reads as DBNull rather than zero, so blank text stays distinct from 0.
            If Me.Text = String.Empty Then
                Return DBNull.Value
            Else
                Dim diTest As decimal = 0
                Try
                    If String.IsNullOrEmpty(Me.Text) Then Return DBNull.Value

                    ' Parsing uses the current culture: in en-US, "1,234.50" gives 1234.50D, while
                    ' "12a" fails TryParse and reads as DBNull.
                    If (Decimal.TryParse(Me.Text, diTest)) Then

                        Return Convert.ToDecimal(Me.Text)
                    Else
                        Return DBNull.Value
                    End If

                Catch ex As Exception
                    Me.Text = String.Empty
                    Return DBNull.Value
                End Try
            End If
        End Get
        Set(ByVal Value As Object)
            ' DBNull clears the box; any other value is first shown with ToString, and that text
            ' remains if the formatting below throws.
            If Value Is DBNull.Value Then
                Me.Text = ""
            Else

                Me.Text = Value.ToString()
                Try

                    ' The cast yields Nothing or fails when no mutable descriptor is set; the
                    ' catch then keeps the plain ToString text.
                    Select Case CType(Me.ACTFieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).ACTFieldType
                        Case Act.Framework.Database.FieldDataType.Double
                            Me.Text = Value.ToString()
                        Case Else
                            ' Non-Double types are shown as rounded whole numbers with
                            ' DecimalDigits places: 1234.6 on an Integer field, where RefreshUI
                            ' set DecimalDigits to 0, becomes 1235 and shows as "1,235" in en-US,
                            ' while the default of 2 would show "1,235.00".
                            Me.Text = Convert.ToInt32(Value).ToString("n" + Me.DecimalDigits.ToString())
                    End Select

                Catch ex As Exception

                End Try

            End If
            ' The required-field check needs the framework, entity and field descriptors, and is
            ' skipped until all three are set; VB And evaluates every operand, which is harmless
            ' here because each only compares to Nothing.
            If Not Me.HostFramework Is Nothing And
               Not Me.EntityDescriptor Is Nothing And
               Not Me.ACTFieldDescriptor Is Nothing Then


                SetErrorProvider()
            End If
        End Set
    End Property
    Sub New()
        ' Numbers are right-aligned; the error icon sits at the right edge and blinks continuously
        ' at a 1000 ms rate while an error is set.
        Me.TextAlign = HorizontalAlignment.Right
        _ErrorProvider = New ErrorProvider()

        _ErrorProvider.SetIconAlignment(Me, ErrorIconAlignment.MiddleRight)
        _ErrorProvider.BlinkRate = 1000
        _ErrorProvider.BlinkStyle = ErrorBlinkStyle.AlwaysBlink
    End Sub
    ''' <summary>
    ''' Empty-field validation on leaving the box runs only when the box is hosted on
    ''' frmSubEntityItemEditGallanex.
    ''' </summary>
    Private Sub TextBoxNumericGallanex_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus
        Try
            If TypeOf (Me.FindForm) Is frmSubEntityItemEditGallanex Then
                SetErrorProvider()
            End If
        Catch ex As Exception
            Utilities.LogError.Write(ex, "TextBoxNumericGallanex_LostFocus")
        End Try
    End Sub
    Private Sub SetErrorProvider()
        Try
            ' Any earlier error is cleared first, so a box that has since been filled loses its
            ' icon on the next check.
            _ErrorProvider.SetError(Me, String.Empty)
            If _CustomFieldDescriptor Is Nothing Then
                ' Resolved once and cached; if the lookup returns Nothing, it is tried again on
                ' the next check.
                _CustomFieldDescriptor = CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor(Me.HostFramework, Me.EntityDescriptor, ACTFieldDescriptor)
            End If
            If Not _CustomFieldDescriptor Is Nothing Then
                ' Whitespace-only text counts as empty, so "  " on a field that disallows empty is
                ' flagged.
                If Not _CustomFieldDescriptor.AllowEmpty And Me.Text.Trim() = "" Then
                    _ErrorProvider.SetError(Me, "Field can not be empty.")
                End If
            End If
        Catch ex As Exception
            Utilities.LogError.Write(ex, "TextBoxNumericGallanex_SetErrorProvider")
        End Try
    End Sub

    Private Sub Me_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Builds the set of accepted characters from the field's type using current-culture
        ' separators, and Backspace always passes. In en-US an Integer field accepts "," but
        ' rejects ".", a Double field accepts both, and any other descriptor type allows only the
        ' minus sign and digits.
        Dim allCharacters As String = "-0123456789"
        ' default is to allow numbers only
        If CStr(e.KeyChar) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator And Me.Text.Contains(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator) Then
            e.Handled = True
        End If
        ' The type comes from the bound descriptor, not from this control's own ACTFieldType
        ' property.
        If Not ACTFieldDescriptor Is Nothing Then
            If (CType(ACTFieldDescriptor, MutableEntities.MutableEntityFieldDescriptor).ACTFieldType = FieldDataType.Double) Then
                allCharacters = "-0123456789" + System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator + System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator  ' allow a decimal point for double fields
            ElseIf (CType(ACTFieldDescriptor, MutableEntities.MutableEntityFieldDescriptor).ACTFieldType = FieldDataType.Integer) Then
                allCharacters = "-0123456789" + System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator
            End If
        Else
            ' With no descriptor yet, both separators are accepted.
            allCharacters = "-0123456789" + System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator + System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator
        End If
        If allCharacters.IndexOf(e.KeyChar) = -1 Then
            If e.KeyChar <> ChrW(Keys.Back) Then
                e.Handled = True
            End If
        End If
    End Sub
    Private Sub SetVisibleControls()

    End Sub
    Private _HostFramework As ActFramework
    <Browsable(False)>
    Public Property HostFramework() As ActFramework
        Get
            Return _HostFramework
        End Get
        Set(ByVal value As ActFramework)

            _HostFramework = value
            ' Clearing the host framework detaches the record-change handler, stopping further
            ' refreshes.
            If value Is Nothing And Not _EntityBindingSource Is Nothing Then
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            End If
        End Set
    End Property
#Region "Entity Settings"
    Private _EntityName As String = String.Empty
    <TypeConverter(GetType(ACTTableTypeConverterWithEntity))>
    <Category("ACT!")>
    <Browsable(True)>
    Public Property EntityName() As String
        Get
            Return _EntityName
        End Get
        Set(ByVal Value As String)
            _EntityName = Value
        End Set
    End Property

    Private _EntityDescriptor As CustomEntityDescriptor
    <Browsable(True)>
    Public Property EntityDescriptor() As CustomEntityDescriptor
        Get
            Return _EntityDescriptor
        End Get
        Set(ByVal Value As CustomEntityDescriptor)
            _EntityDescriptor = Value
        End Set
    End Property
    Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    <Browsable(False)>
    Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManager = value
            ' Assigning a manager resolves the field at once; ACTField should already be set,
            ' otherwise the call does nothing and resolution waits for the next record change.
            If Not value Is Nothing Then
                RefreshUI(Nothing)
            End If
        End Set
    End Property
    Private _EntityBindingSource As BindingSource
    <Browsable(False)>
    Public Property EntityBindingSource() As BindingSource
        Get
            Return _EntityBindingSource
        End Get
        Set(value As BindingSource)
            ' The old source is unsubscribed, and removing before adding keeps one subscription
            ' when the same source is assigned twice.
            If _EntityBindingSource IsNot Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            _EntityBindingSource = value
            If Not value Is Nothing Then
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            ElseIf Not _EntityBindingSource Is Nothing Then
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            End If
        End Set
    End Property
    Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
    <Browsable(False)>
    Public Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)
        Get
            Return _EntityList
        End Get
        Set(ByVal Value As CustomEntityList(Of CustomSubEntityGallanex))
            _EntityList = Value
        End Set
    End Property
    <Browsable(False)>
    Public ReadOnly Property EntityDisplayName() As String
        Get
            ' Throws if EntityDescriptor has not been assigned.
            Return EntityDescriptor.DisplayName

        End Get
    End Property
    Private _EntityIcon As Icon
    <Browsable(False)>
    Public Property EntityIcon() As Icon
        Get
            Return _EntityIcon
        End Get
        Set(ByVal Value As Icon)
            _EntityIcon = Value
        End Set
    End Property
    Private _EntityBitMap As Bitmap
    <Browsable(False)>
    Public Property EntityBitMap() As Bitmap
        Get
            Return _EntityBitMap
        End Get
        Set(ByVal Value As Bitmap)
            _EntityBitMap = Value
        End Set
    End Property
#End Region
    Private _ACTField As String = String.Empty
    <TypeConverter(GetType(ACTCustomTableFieldList))>
    <Browsable(True)>
    <Category("ACT!")>
    <Description("Set the ACT! field to bind to")>
    Public Property ACTField() As String
        Get
            Return Me._ACTField
        End Get
        Set(ByVal Value As String)
            Me._ACTField = Value
        End Set
    End Property
    Private _ACTFieldDescriptor As CustomEntityFieldDescriptor
    ''' <summary>
    ''' TextBoxDecimalGallanex changes this default to Double.
    ''' </summary>
    Private _ACTFieldType As FieldDataType = FieldDataType.Integer
    ''' <summary>
    ''' Unlike the drop-down, this box reports itself as bindable by default and lets the flag be
    ''' changed.
    ''' </summary>
    Private _ACTBindable As Boolean = True
    Private _ACTisRemovable As Boolean = True


    Private _ACTSecurity As String = String.Empty
    <Category("ACT!")>
    <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))>
    <Browsable(True)>
    <Description("The users and/or teams which have privileges to this feild")>
    Public Property ACTSecurity() As String
        Get
            Return _ACTSecurity
        End Get
        Set(ByVal Value As String)
            _ACTSecurity = Value
        End Set
    End Property

    <Browsable(False)>
    Public Property ACTFieldDescriptor() As CustomEntityFieldDescriptor
        Get
            Return _ACTFieldDescriptor
        End Get
        Set(ByVal Value As CustomEntityFieldDescriptor)
            _ACTFieldDescriptor = Value
        End Set
    End Property
    <Browsable(False)>
    Public Property ACTFieldType() As FieldDataType
        Get
            Return _ACTFieldType
        End Get
        Set(ByVal Value As FieldDataType)
            _ACTFieldType = Value
        End Set
    End Property
    <Browsable(False)>
    <Description("Is this control bindable to an ACT! field ")>
    Public Property ACTBindable() As Boolean
        Get
            Return _ACTBindable
        End Get
        Set(ByVal Value As Boolean)
            _ACTBindable = Value
        End Set
    End Property
    <Description("Can the end-user remove this control from the form.")>
    <Category("ACT!")>
    <TypeConverter(GetType(Gallanex.Common.Classes.CustomControls.DesignerTypeConverter))>
    <Browsable(False)>
    <DefaultValue(True)>
    Public Property ACTisRemovable() As String
        Get
            Return _ACTisRemovable
        End Get
        Set(ByVal value As String)
            _ACTisRemovable = value
        End Set
    End Property
    ''' <summary>
    ''' Reads the same descriptor as ACTFieldDescriptor; assignments through this property are
    ''' discarded.
    ''' </summary>
    <Browsable(False)>
    Public Property FieldDescriptor() As CustomEntityFieldDescriptor
        Get
            Return _ACTFieldDescriptor
        End Get
        Set(ByVal value As CustomEntityFieldDescriptor)
        End Set
    End Property

    Private imgNotEnabled As Bitmap = Nothing
    Private imgNotVisible As Bitmap = Nothing
#Region "icon properties"
    Private _isEnabled As Boolean = True
    <Browsable(False)>
    Public Property isEnabled() As Boolean
        Get
            Return _isEnabled
        End Get
        Set(ByVal value As Boolean)
            _isEnabled = value
            If value = False Then
                ' Disabling copies the parent's background colour, so a parent must exist; only
                ' the colour and a repaint change, not Enabled.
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
            ' Only the flag is stored and a repaint requested; the base Visible property is not
            ' changed.
            _isVisible = value

            Me.Invalidate()
        End Set
    End Property

    Private _tooltip As String = String.Empty
    <Browsable(True)>
    <Category("Custom")>
    Public Property Tooltip() As String
        Get
            Return _tooltip
        End Get
        Set(ByVal value As String)
            _tooltip = value
            Me.Invalidate()
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Number of decimal places used by the Value setter's "n" format; RefreshUI sets it to 0 for
    ''' Integer fields.
    ''' </summary>
    Private _DecimalDigits As Integer = 2
    Public Property DecimalDigits() As Integer
        Get
            Return _DecimalDigits
        End Get
        Set(ByVal value As Integer)
            _DecimalDigits = value
        End Set
    End Property

    Protected Sub MyBase_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Enter
        ' Selecting all on entry lets typing replace the current number instead of appending to
        ' it.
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
            ' Once ACTFieldDescriptor is set, whether resolved here or assigned from outside,
            ' every later refresh returns at once, so the lookup and attribute setup below run
            ' only while it is Nothing.
            If Not Me.ACTFieldDescriptor Is Nothing Then
                Exit Sub
            End If
            If EntityManager Is Nothing Then
                ' An empty ACTField with no manager is left alone; a named field with no manager
                ' throws, and the catch below logs it together with the field name.
                If Me.ACTField = String.Empty Then 'probably in design mode          
                Else
                    Throw New Exception("Entity Manager name can not be blank: RefreshUI")
                End If

            Else


                ' Looks the descriptor up by the ACTField alias in the manager's entity; the
                ' result also drives key filtering and value formatting.
                ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(Me.ACTField, EntityManager)
                If Not ACTFieldDescriptor Is Nothing Then
                    SetAttributes.bp(Me.HostFramework, Me, ACTFieldDescriptor, Me.EntityManager, Me.EntityDescriptor)

                    ' Integer fields get zero decimal places, so the Value setter shows whole
                    ' numbers with no fractional part.
                    If CType(ACTFieldDescriptor, MutableEntities.MutableEntityFieldDescriptor).ACTFieldType = Database.FieldDataType.Integer Then
                        Me.DecimalDigits = 0
                    End If
                    SetVisibleControls()


                Else
                    ' An unresolved field is hidden and disabled unless its name starts with
                    ' "ACTIVITY " or "TBL_ACTIVITY ", trailing space included: "ACTIVITY Duration"
                    ' stays visible, while "Amount" is hidden.
                    If (Not Me.ACTField.StartsWith("ACTIVITY ") And Not Me.ACTField.StartsWith("TBL_ACTIVITY ")) Then
                        Me.Enabled = False
                        Me.Visible = False
                    End If
                End If
            End If
        Catch ex As Exception
            Utilities.LogError.Write(ex, "RefreshUI: ACTFIELD:" + ACTField)
        End Try
    End Sub

    Private Sub EntityChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.RefreshUI(sender)
    End Sub
    Private Sub Text_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            ' In the designer the shortcuts are ignored entirely.
            If Me.DesignMode Then
                e.Handled = True
                Exit Sub
            End If

            ' Ctrl+V replaces the whole text, not just the selection, with the clipboard text
            ' passed through Utilities.Strings.StripNonNumeric, then puts the caret at the end.
            ' Modifiers must equal Control exactly, so Ctrl+Shift+V is not handled here.
            If e.KeyCode = System.Windows.Forms.Keys.V And e.Modifiers = Keys.Control Then
                Me.Text = Utilities.Strings.StripNonNumeric(System.Windows.Forms.Clipboard.GetText)
                Me.SelectionStart = Me.Text.Length
                e.Handled = True

            End If
            If e.KeyCode = System.Windows.Forms.Keys.C And e.Modifiers = Keys.Control Then

                If Me.SelectedText <> String.Empty Then
                    System.Windows.Forms.Clipboard.SetText(Me.SelectedText)
                End If
                e.Handled = True

            End If
            ' Ctrl+X copies the selection, removes it from the text and puts the caret back where
            ' the selection began; with nothing selected the text is left unchanged.
            If e.KeyCode = System.Windows.Forms.Keys.X And e.Modifiers = Keys.Control Then
                If Not Me.SelectedText = String.Empty Then
                    System.Windows.Forms.Clipboard.SetText(Me.SelectedText)
                End If
                Dim selStart As Integer = Me.SelectionStart
                If (Me.SelectedText.Length() <> 0) Then
                    Me.Text = Me.Text.Remove(Me.SelectionStart, Me.SelectionLength)
                End If
                Me.SelectionStart = selStart
                e.Handled = True

            End If

        Catch ex As Exception
            Utilities.LogError.Write(ex, "Text_KeyUp")

        End Try

    End Sub

End Class
''' <summary>
''' Decimal variant that behaves like TextBoxNumericGallanex except for its ACTFieldType default and
''' its paste handling.
''' </summary>
<ToolboxBitmap(GetType(Janus.Windows.GridEX.EditControls.NumericEditBox))>
Public Class TextBoxDecimalGallanex
    Inherits TextBoxNumericGallanex
    Sub New()
        ' Runs after the base constructor, replacing the Integer default with Double.
        ACTFieldType = FieldDataType.Double
    End Sub
    ''' <summary>
    ''' Both this handler and the base class's Text_KeyUp are wired to KeyUp; the base one is
    ''' attached first, in the base constructor, and runs first, so on Ctrl+V the text this handler
    ''' sets is what remains.
    ''' </summary>
    Private Sub Text_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            If Me.DesignMode Then
                e.Handled = True
                Exit Sub
            End If

            If e.KeyCode = System.Windows.Forms.Keys.V And e.Modifiers = Keys.Control Then
                ' The clipboard text replaces the whole box unchanged, so pasted letters are kept,
                ' and Value then reads such text as DBNull.
                Me.Text = System.Windows.Forms.Clipboard.GetText()
                Me.SelectionStart = Me.Text.Length
                e.Handled = True

            End If
            If e.KeyCode = System.Windows.Forms.Keys.C And e.Modifiers = Keys.Control Then

                If Me.SelectedText <> String.Empty Then
                    System.Windows.Forms.Clipboard.SetText(Me.SelectedText)
                End If
                e.Handled = True

            End If
            If e.KeyCode = System.Windows.Forms.Keys.X And e.Modifiers = Keys.Control Then
                If Not Me.SelectedText = String.Empty Then
                    System.Windows.Forms.Clipboard.SetText(Me.SelectedText)
                End If
                Dim selStart As Integer = Me.SelectionStart
                If (Me.SelectedText.Length() <> 0) Then
                    Me.Text = Me.Text.Remove(Me.SelectionStart, Me.SelectionLength)
                End If
                Me.SelectionStart = selStart
                e.Handled = True

            End If

        Catch ex As Exception
            Utilities.LogError.Write(ex, "Text_KeyUp")

        End Try

    End Sub
End Class
End Namespace
