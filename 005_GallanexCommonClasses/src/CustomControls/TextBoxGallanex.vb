' A masked text box for Windows Forms that binds to one field of an ACT! custom sub-entity. It
' shapes its input mask from the field's data type, turns its text into a typed Value, and flags a
' required field that is left blank. Setting EntityManager, or a current-item change on
' EntityBindingSource, calls RefreshUI, which resolves ACTFieldDescriptor from the ACTField alias
' when it is not already set. The empty-field check in SetErrorProvider runs when Value or
' ValueType is set while HostFramework, EntityDescriptor and ACTFieldDescriptor are all present,
' and on LostFocus inside a frmSubEntityItemEditGallanex form. Focus, mouse and key handlers
' manage the selection and clipboard copy and cut.
Imports Gallanex
Imports Act.Framework
Imports Act.Framework.Entities
Imports Act.Framework.Database
Imports Act.Framework.Commands
Imports Act.Framework.MutableEntities
Imports Act.Framework.CustomEntities
Imports System.ComponentModel
Imports System.Drawing.Design
Imports Act.Framework.MutableEntities.MutableEntityDescriptor

Imports System.Linq
Imports System.Web.HttpContext

Imports Act.Shared
Imports Gallanex.Common.Data
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Utilities
Imports System.ComponentModel.Design
Imports System.Windows.Forms.Design

Imports DevExpress
Imports Gallanex.Common.UI
Imports Gallanex.Common.Classes._ComponentEditors

Namespace CustomControls


    ''' <summary>
    ''' The designer toolbox shows the standard TextBox image, but the control extends
    ''' MaskedTextBox, so each mask set below governs what Text can hold.
    ''' </summary>
    <ToolboxBitmap(GetType(TextBox))>
    Public Class TextBoxGallanex
        Inherits MaskedTextBox


#Region "Custom KRYPTON Folklore"

        ''' <summary>
        ''' Hidden from the property grid; it reports "Text" as the property name for any caller
        ''' that reads it.
        ''' </summary>
        <Browsable(False)>
        Public ReadOnly Property ACTPropertyName As String
            Get
                Return "Text"
            End Get
        End Property

        ''' <summary>
        ''' Despite its name, it sets no MaxLength: it builds a Mask of ilength placeholder
        ''' characters chosen by the descriptor's field type. With no ACTFieldDescriptor it does
        ''' nothing. For example, ilength 5 on a Number field gives "#####". A length of 0 gives an
        ''' empty mask, and a negative length makes PadLeft throw.
        ''' </summary>
        Public Sub SetMaxLength(ilength As Integer)
            If ACTFieldDescriptor IsNot Nothing Then
                Select Case ACTFieldDescriptor.ACTFieldType
                    ' Every date-type field gets the same ten-position mask whatever ilength is.
                    ' '0' requires a digit and '/' is the culture's date separator. ValidatingType
                    ' makes the box parse the input as a DateTime when it is validated.
                    Case FieldDataType.Date, FieldDataType.DateTime, FieldDataType.Time
                        Me.Mask = "00/00/0000"
                        Me.ValidatingType = GetType(DateTime)
                    Case FieldDataType.Number
                        Me.Mask = "".PadLeft(ilength, "#"c)
                    Case FieldDataType.Currency, FieldDataType.Boolean, FieldDataType.ListText, FieldDataType.Text
                        ' '&' requires a character in each position, so a Text field of length 3
                        ' gets "&&&".
                        Me.Mask = "".PadLeft(ilength, "&"c)
                    Case FieldDataType.Accrual, FieldDataType.Float, FieldDataType.Percentage
                        ' 'C' accepts any character and may be left blank, so a decimal separator
                        ' can be typed.
                        Me.Mask = "".PadLeft(ilength, "C"c)
                    ' Lookup and ListLongText get the same optional-digit mask as Number.
                    Case FieldDataType.Lookup, FieldDataType.ListLongText
                        Me.Mask = "".PadLeft(ilength, "#"c)
                    ' These four types, and any type not listed, leave the current Mask unchanged.
                    Case FieldDataType.LongText
                        'Do Nothing
                    Case FieldDataType.RichText
                        'Do Nothing
                    Case FieldDataType.Transparent
                        'Do Nothing
                    Case FieldDataType.JoinField
                        'Do Nothing

                End Select
            End If
        End Sub

        ''' <summary>
        ''' Selects the .NET type that the Value getter converts Text into. The members start at 1,
        ''' so a stored 0 or any other unlisted number falls to Case Else, and Value returns
        ''' Nothing.
        ''' </summary>
        Public Enum ValueTypes
            _Byte = 1
            _Decimal = 2
            _Double = 3
            _Int16 = 4
            _Int32 = 5
            _Int64 = 6
            _SByte = 7
            _Single = 8
            _UInt16 = 9
            _UInt32 = 10
            _UInt64 = 11
        End Enum

        ''' <summary>
        ''' The getter returns Nothing for empty text. For Byte through Int64 it returns
        ''' DBNull.Value when the text does not parse. For example, ValueType _Int32 with Text "12a"
        ''' fails TryParse and yields DBNull.Value. Both the parse check and Convert use the current
        ''' culture.
        ''' </summary>
        Public Property Value As Object
            Get
                If Me.Text <> String.Empty Then
                    Try
                        Select Case Me.ValueType
                            Case TextBoxGallanex.ValueTypes._Byte
                                If String.IsNullOrEmpty(Me.Text) Then Return DBNull.Value
                                If Byte.TryParse(Me.Text, Nothing) Then

                                    Return Convert.ToByte(Me.Text)
                                Else
                                    Return DBNull.Value
                                End If

                            Case TextBoxGallanex.ValueTypes._Decimal
                                If String.IsNullOrEmpty(Me.Text) Then Return DBNull.Value
                                If Decimal.TryParse(Me.Text, Nothing) Then

                                    Return Convert.ToDecimal(Me.Text)
                                Else
                                    Return DBNull.Value
                                End If

                            Case TextBoxGallanex.ValueTypes._Double
                                If String.IsNullOrEmpty(Me.Text) Then Return DBNull.Value
                                If Double.TryParse(Me.Text, Nothing) Then

                                    Return Convert.ToDouble(Me.Text)
                                Else
                                    Return DBNull.Value
                                End If

                            Case TextBoxGallanex.ValueTypes._Int16
                                If String.IsNullOrEmpty(Me.Text) Then Return DBNull.Value
                                If Int16.TryParse(Me.Text, Nothing) Then

                                    Return Convert.ToInt16(Me.Text)
                                Else
                                    Return DBNull.Value
                                End If

                            Case TextBoxGallanex.ValueTypes._Int32
                                If String.IsNullOrEmpty(Me.Text) Then Return DBNull.Value
                                If Integer.TryParse(Me.Text, Nothing) Then

                                    Return Convert.ToInt32(Me.Text)
                                Else
                                    Return DBNull.Value
                                End If

                            Case TextBoxGallanex.ValueTypes._Int64
                                If String.IsNullOrEmpty(Me.Text) Then Return DBNull.Value
                                If Int64.TryParse(Me.Text, Nothing) Then

                                    Return Convert.ToInt64(Me.Text)
                                Else
                                    Return DBNull.Value
                                End If

                            Case TextBoxGallanex.ValueTypes._SByte
                                ' These five types have no TryParse guard. Bad or out-of-range
                                ' text, such as "-1" for _UInt16, throws inside the Try, and the
                                ' Catch turns that into Nothing.
                                Return Convert.ToSByte(Me.Text)
                            Case TextBoxGallanex.ValueTypes._Single
                                Return Convert.ToSingle(Me.Text)
                            Case TextBoxGallanex.ValueTypes._UInt16
                                Return Convert.ToUInt16(Me.Text)
                            Case TextBoxGallanex.ValueTypes._UInt32
                                Return Convert.ToUInt32(Me.Text)
                            Case TextBoxGallanex.ValueTypes._UInt64
                                Return Convert.ToUInt64(Me.Text)
                            ' A ValueType outside the enum yields Nothing rather than an error.
                            Case Else
                                Return Nothing
                        End Select
                    Catch ex As Exception
                        Return Nothing
                    End Try

                Else
                    Return Nothing
                End If
            End Get
            Set(value As Object)
                ' Assigning Nothing leaves Text unchanged. DBNull.Value.ToString is an empty
                ' string, so assigning DBNull clears the box.
                If value IsNot Nothing Then
                    Me.Text = value.ToString
                End If
                ' Until all three are bound, setting Value only changes the text and no
                ' empty-field check runs.
                If Me.HostFramework IsNot Nothing And Me.EntityDescriptor IsNot Nothing And Me.ACTFieldDescriptor IsNot Nothing Then
                    SetErrorProvider()
                End If
            End Set
        End Property

        ''' <summary>
        ''' Unless ValueType is set, Value is read as a Decimal.
        ''' </summary>
        Dim _ValueType As TextBoxGallanex.ValueTypes = TextBoxGallanex.ValueTypes._Decimal

        Public Property ValueType As TextBoxGallanex.ValueTypes
            Get
                Return _ValueType
            End Get
            Set(value As TextBoxGallanex.ValueTypes)
                ' Changing the target type re-runs the empty check when the control is fully
                ' bound.
                _ValueType = value
                If Me.HostFramework IsNot Nothing And Me.EntityDescriptor IsNot Nothing And Me.ACTFieldDescriptor IsNot Nothing Then
                    SetErrorProvider()
                End If
            End Set
        End Property
#End Region

#Region "Override Properties"

        ''' <summary>
        ''' PromptChar is a space, so unfilled mask positions look blank instead of showing the
        ''' default underscore. The control owns one ErrorProvider, which puts its icon to the right
        ''' of the box and blinks it every 1000 ms for as long as an error text is set.
        ''' </summary>
        Sub New()
            MyBase.New()
            Me.PromptChar = " "c
            _ErrorProvider = New ErrorProvider
            _ErrorProvider.SetIconAlignment(Me, ErrorIconAlignment.MiddleRight)
            _ErrorProvider.BlinkRate = 1000
            _ErrorProvider.BlinkStyle = ErrorBlinkStyle.AlwaysBlink
        End Sub

#End Region

#Region "Custom Properties"
        ''' <summary>
        ''' Has an empty body, so the call from RefreshUI currently changes nothing.
        ''' </summary>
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
                ' Clearing the framework detaches EntityChanged, so binding-source moves stop
                ' refreshing the box. The source itself is kept, and assigning EntityBindingSource
                ' again re-attaches the handler.
                If value Is Nothing And _EntityBindingSource IsNot Nothing Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            End Set
        End Property

        ''' <summary>
        ''' Read by the EntityManager setter, where "CONTACT" triggers RefreshUI even when the
        ''' manager is Nothing.
        ''' </summary>
        Private _EntityName As String = String.Empty
        <Browsable(True)>
        <Category("ACT!")>
        <TypeConverter(GetType(ACTTableTypeConverterWithEntity))>
        Public Property EntityName() As String
            Get
                EntityName = _EntityName
            End Get
            Set(ByVal value As String)
                _EntityName = value
            End Set
        End Property

        Private _EntityDescriptor As CustomEntityDescriptor
        <Browsable(True)>
        Public Property EntityDescriptor() As CustomEntityDescriptor
            Get
                Return _EntityDescriptor
            End Get
            Set(ByVal value As CustomEntityDescriptor)
                _EntityDescriptor = value
            End Set
        End Property

        Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
        <Browsable(False)>
        Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManager
            End Get
            Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
                ' For "CONTACT", RefreshUI runs even with a Nothing manager; it then exits quietly
                ' if ACTField is blank, or logs an exception otherwise. Other entities refresh
                ' only when a manager is given.
                _EntityManager = value
                Select Case EntityName
                    Case Is = "CONTACT"
                        RefreshUI(Nothing)
                    Case Else
                        If value IsNot Nothing Then
                            RefreshUI(Nothing)
                        End If
                End Select
            End Set
        End Property

        Private _EntityBindingSource As BindingSource
        <Browsable(False)>
        Public Property EntityBindingSource() As BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(ByVal value As BindingSource)
                ' The handler is detached from the old source before the field is replaced, so a
                ' source that is swapped out no longer calls back.
                If _EntityBindingSource IsNot Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                _EntityBindingSource = value

                If value IsNot Nothing Then
                    ' Removing before adding keeps exactly one subscription even when the same
                    ' source is assigned twice.
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                    AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                Else
                    If _EntityBindingSource IsNot Nothing Then
                        RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                    End If
                End If
            End Set
        End Property

        Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
        <Browsable(False)>
        Public Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return _EntityList
            End Get
            Set(ByVal value As CustomEntityList(Of CustomSubEntityGallanex))
                _EntityList = value

            End Set
        End Property

        <Browsable(False)>
        Public ReadOnly Property EntityDisplayName As String
            Get
                ' Reads through EntityDescriptor, so the getter throws when no descriptor has been
                ' set.
                Return Me.EntityDescriptor.DisplayName
            End Get
        End Property

        Private _EntityIcon As Icon
        <Browsable(False)>
        Public Property EntityIcon() As Icon
            Get
                Return _EntityIcon
            End Get
            Set(ByVal value As Icon)
                _EntityIcon = value

            End Set
        End Property
        Private _EntityBitMap As Bitmap
        <Browsable(False)>
        Public Property EntityBitMap() As Bitmap
            Get
                Return _EntityBitMap
            End Get
            Set(ByVal value As Bitmap)
                _EntityBitMap = value
            End Set
        End Property

        ''' <summary>
        ''' Created in the constructor; SetErrorProvider sets and clears its text for this control.
        ''' </summary>
        Private _ErrorProvider As ErrorProvider
        Private _ACTField As String = String.Empty
        Private _ACTFieldDescriptor As CustomEntityFieldDescriptor
        ''' <summary>
        ''' This is independent of ACTFieldDescriptor.ACTFieldType, which SetMaxLength, LostFocus
        ''' and KeyPress switch on.
        ''' </summary>
        Private _ACTFieldType As FieldDataType = FieldDataType.ListText
        Private _ACTBindable As Boolean = True
        Private _ACTisRemovable As Boolean = True
        Private _ACTSecurity As String = String.Empty
        ''' <summary>
        ''' Matches the DefaultValue attribute on SpellCheckMode, so the designer does not write it
        ''' out unless it is changed.
        ''' </summary>
        Dim _SpellCheckMode As XtraSpellChecker.SpellCheckMode = XtraSpellChecker.SpellCheckMode.AsYouType

        Dim imgNotEnabled As Bitmap = Nothing
        Dim imgNotVisible As Bitmap = Nothing
        Private _isEnabled As Boolean = True
        Private _isVisible As Boolean = True
        Private _tooltip As String = String.Empty
        ''' <summary>
        ''' Holds a Boolean in an Object; the SelectFieldOnEntry getter converts it back on each
        ''' read.
        ''' </summary>
        Private _SelectFieldOnEntry As Object = False

        ''' <summary>
        ''' The alias RefreshUI looks up in the entity manager. Setting it does not trigger a
        ''' refresh by itself.
        ''' </summary>
        <Category("ACT!")>
        <Browsable(True)>
        <Description("Set the ACT! field to bind to")>
        <TypeConverter(GetType(ACTCustomTableFieldList))>
        Public Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal value As String)
                _ACTField = value
            End Set
        End Property
        <Category("ACT!")>
        <Browsable(True)>
        <Description("The users and/or teams which have privileges to this feild")>
        <Editor(GetType(myFormPropertyEditor), GetType(UITypeEditor))>
        Public Property ACTSecurity() As String
            Get
                Return _ACTSecurity
            End Get
            Set(ByVal value As String)
                _ACTSecurity = value
            End Set
        End Property
        ''' <summary>
        ''' Once this is set, by the designer or by RefreshUI, RefreshUI returns early and never
        ''' re-resolves ACTField. The cached _FieldDescriptor and _CustomFieldDescriptor are built
        ''' once and are not rebuilt when it changes.
        ''' </summary>
        <Browsable(False)>
        Public Property ACTFieldDescriptor() As CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal value As CustomEntityFieldDescriptor)
                _ACTFieldDescriptor = value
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
        <Category("Custom")>
        <DefaultValue(XtraSpellChecker.SpellCheckMode.AsYouType)>
        <Browsable(True)>
        Public Property SpellCheckMode() As XtraSpellChecker.SpellCheckMode
            Get
                Return _SpellCheckMode
            End Get
            Set(ByVal value As XtraSpellChecker.SpellCheckMode)
                _SpellCheckMode = value
            End Set

        End Property
        <Browsable(False)>
        <Description("Is this control bindable to an ACT! field ")>
        Public Property ACTBindable As Boolean
            Get
                Return _ACTBindable
            End Get
            Set(value As Boolean)
                _ACTBindable = value
            End Set
        End Property
        ''' <summary>
        ''' A String property over a Boolean field: VB converts on each access, so the getter
        ''' returns "True" or "False", and setting text that is not a Boolean throws
        ''' InvalidCastException.
        ''' </summary>
        <Category("ACT!")>
        <DefaultValue(True)>
        <Browsable(False)>
        <Description("Can the end-user remove this control from the form.")>
        <TypeConverter(GetType(DesignerTypeConverter))>
        Public Property ACTisRemovable As String
            Get
                Return _ACTisRemovable
            End Get
            Set(value As String)
                _ACTisRemovable = value
            End Set
        End Property

        ''' <summary>
        ''' Reads the same field as ACTFieldDescriptor, and its setter discards the value.
        ''' </summary>
        <Browsable(False)>
        Public Property FieldDescriptor() As CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal value As CustomEntityFieldDescriptor)
            End Set

        End Property


        ''' <summary>
        ''' Only the look changes: the box takes its parent's background when false, which requires
        ''' a Parent, and white when true. The Enabled property is not touched.
        ''' </summary>
        <Browsable(False)>
        Public Property isEnabled() As Boolean
            Get
                Return _isEnabled
            End Get
            Set(ByVal value As Boolean)
                _isEnabled = value

                If value = False Then
                    Me.BackColor = Me.Parent.BackColor
                Else
                    Me.BackColor = Color.White
                End If
                Me.Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Stores the flag and repaints; the control's Visible property is left as it is.
        ''' </summary>
        <Browsable(False)>
        Public Property isVisible() As Boolean
            Get
                Return _isVisible
            End Get
            Set(ByVal value As Boolean)
                _isVisible = value
                Me.Invalidate()
            End Set
        End Property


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

        <Category("Custom")>
        <DefaultValue(False)>
        <Browsable(True)>
        Public Property SelectFieldOnEntry() As Boolean
            Get
                Return _SelectFieldOnEntry
            End Get
            Set(ByVal value As Boolean)
                _SelectFieldOnEntry = value
                Me.Invalidate()
            End Set
        End Property


        Private Sub Me_Validating() Handles Me.Validating
            Dim i As String = ""
        End Sub

        Private Sub Me_Validated() Handles Me.Validated
            Dim i As String = ""
        End Sub

        ''' <summary>
        ''' Built once in LostFocus from the bound field's display name and type, then kept for the
        ''' control's lifetime.
        ''' </summary>
        Private _FieldDescriptor As FieldDescriptor
        ''' <summary>
        ''' Resolved once in SetErrorProvider. While the lookup returns Nothing, it is retried on
        ''' each call and no error is shown.
        ''' </summary>
        Private _CustomFieldDescriptor As FieldDescriptor

        ''' <summary>
        ''' Errors here are logged and never reach the caller, so leaving the box cannot fail. The
        ''' same display name is passed as both name arguments of the FieldDescriptor.
        ''' </summary>
        Private Sub TextBoxGallanex_LostFocus(sender As Object, e As EventArgs) Handles Me.LostFocus
            Try
                If ACTFieldDescriptor IsNot Nothing Then
                    If _FieldDescriptor Is Nothing Then
                        If ACTFieldDescriptor.ACTFieldType = FieldDataType.Text _
                        Then
                            _FieldDescriptor = New FieldDescriptor(ACTFieldDescriptor.DisplayName, ACTFieldDescriptor.DisplayName, EntityDescriptor, FieldDataType.Text)
                        Else
                            _FieldDescriptor = New FieldDescriptor(ACTFieldDescriptor.DisplayName, ACTFieldDescriptor.DisplayName, EntityDescriptor, ACTFieldDescriptor.ACTFieldType)
                        End If
                    End If
                    ' On leaving the field, the empty check runs only when the box sits on a
                    ' frmSubEntityItemEditGallanex form.
                    If TypeOf Me.FindForm Is frmSubEntityItemEditGallanex Then
                        SetErrorProvider()
                    End If

                End If
            Catch ex As Exception
                LogError.Write(ex, "TextBoxGallanex_LostFocus")
            End Try

        End Sub

        ''' <summary>
        ''' The error is cleared first, so a field that has since been filled loses its icon. Only a
        ''' field whose descriptor has AllowEmpty False can be flagged. For example, a date mask
        ''' with nothing typed reads as an empty string and shows "Field can not be empty.".
        ''' Exceptions are logged, not rethrown.
        ''' </summary>
        Private Sub SetErrorProvider()
            Try
                _ErrorProvider.SetError(Me, String.Empty)
                If _CustomFieldDescriptor Is Nothing Then _
                    _CustomFieldDescriptor = CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor(Me.HostFramework, Me.EntityDescriptor, Me.ACTFieldDescriptor)

                If _CustomFieldDescriptor IsNot Nothing Then
                    ' Trim makes a value of only spaces count as empty, so such a field is flagged
                    ' like a blank one. The mask's literals (the "/" of a date) don't count.
                    If _CustomFieldDescriptor.AllowEmpty = False And If(Me.MaskedTextProvider Is Nothing, Me.Text, Me.MaskedTextProvider.ToString(False, False)).Trim = "" Then
                        Me._ErrorProvider.SetError(Me, "Field can not be empty.")
                    End If
                End If
            Catch ex As Exception
                LogError.Write(ex, "TextBoxGallanex_SetErrorProvider")
            End Try


        End Sub
        Private Sub Me_Changed() Handles Me.TextChanged
            Try

                Dim t As String = ""
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' The steps run in order. It exits if a descriptor is already set. With no manager, a
        ''' blank ACTField exits quietly, and any other ACTField raises an exception that is logged.
        ''' Otherwise it looks up the descriptor by alias. When one is found, it passes the
        ''' framework, the control, the descriptor, the manager and the entity descriptor to
        ''' SetAttributes.ck. The sender argument is not used.
        ''' </summary>
        Private Sub RefreshUI(sender As Object)
            Try
                'Cos control is set by designer, do not reset
                If Me.ACTFieldDescriptor IsNot Nothing Then Exit Sub

                If Me.EntityManager Is Nothing Then
                    If ACTField = String.Empty Then
                        Exit Sub
                    Else
                        Throw New Exception("Entity Manager name can not be blank: RefreshUI")
                    End If

                Else
                    Me.ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(ACTField, Me.EntityManager)
                End If

                If Me.ACTFieldDescriptor IsNot Nothing Then
                    SetAttributes.ck(Me.HostFramework, Me, Me.ACTFieldDescriptor, Me.EntityManager, Me.EntityDescriptor)
                    SetVisibleControls()
                Else
                    ' Fields that are not found are disabled and hidden, except those whose alias
                    ' starts with "ACTIVITY " or "TBL_ACTIVITY ". Both tests are case-sensitive
                    ' and include the trailing space, so an alias of just "ACTIVITY" is still
                    ' hidden.
                    If Me.ACTField.StartsWith("ACTIVITY ") = False And Me.ACTField.StartsWith("TBL_ACTIVITY ") = False Then
                        Me.Enabled = False
                        Me.Visible = False
                    End If
                End If
            Catch ex As Exception
                LogError.Write(ex, "RefreshUI: ACTFIELD:" & Me.ACTField)
            End Try
        End Sub
        ''' <summary>
        ''' Attached to the binding source's CurrentItemChanged, so moving to another record retries
        ''' resolution through RefreshUI.
        ''' </summary>
        Private Sub EntityChanged(sender As Object, e As EventArgs)
            RefreshUI(sender)
        End Sub
#End Region

#Region "Custom Events"
        ''' <summary>
        ''' Skipped in the designer. With SelectFieldOnEntry it selects all the text; otherwise it
        ''' puts the caret after the last character.
        ''' </summary>
        Private Sub maskedTextBox1_Enter(sender As Object, e As EventArgs) Handles Me.Enter
            If Me.DesignMode Then Exit Sub
            Me.Focus()
            If Me.SelectFieldOnEntry Then
                Me.SelectionStart = 0
                Me.SelectionLength = Me.Text.Length
            Else
                Me.SelectionStart = Me.Text.Length
            End If
        End Sub
        ''' <summary>
        ''' A click places the caret where the pointer lands, so MouseUp applies the same selection
        ''' rule again after the click.
        ''' </summary>
        Private Sub maskedTextBox1_MouseUp(sender As Object, e As MouseEventArgs) Handles Me.MouseUp
            If Me.DesignMode Then Exit Sub
            Me.Focus()
            If Me.SelectFieldOnEntry Then
                Me.SelectionStart = 0
                Me.SelectionLength = Me.Text.Length
            Else
                ' Clicking past the typed text, into blank mask positions, pulls the caret back.
                ' For example, Text "12" with a click at position 6 leaves SelectionStart at 2.
                If Me.SelectionStart > Me.Text.Length Then Me.SelectionStart = Me.Text.Length

            End If
        End Sub

        ''' <summary>
        ''' A double-click always selects the whole text, whatever SelectFieldOnEntry says.
        ''' </summary>
        Private Sub maskedTextBox1_DoubleClick(sender As Object, e As EventArgs) Handles Me.DoubleClick
            If Me.DesignMode Then Exit Sub
            Me.Focus()
            Me.SelectionStart = 0
            Me.SelectionLength = Me.Text.Length
        End Sub

        ''' <summary>
        ''' Only two types alter keys: LongText turns typed capitals to lower case, and RichText
        ''' turns lower-case letters to capitals. Other types leave the key to the mask. With no
        ''' ACTFieldDescriptor, the lookup throws, the empty Catch swallows it, and the key goes
        ''' through unchanged.
        ''' </summary>
        Private Sub text_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
            Try
                Select Case Me.ACTFieldDescriptor.ACTFieldType
                    Case FieldDataType.Date, FieldDataType.DateTime, FieldDataType.Time
                        'default action
                    Case FieldDataType.Number

                    Case FieldDataType.Currency, FieldDataType.Boolean, FieldDataType.ListText, FieldDataType.Text

                    Case FieldDataType.Accrual, FieldDataType.Float, FieldDataType.Lookup, FieldDataType.Percentage, FieldDataType.ListLongText

                    Case FieldDataType.LongText
                        If Char.IsUpper(e.KeyChar) = True Then
                            e.KeyChar = e.KeyChar.ToString.ToLower
                        End If

                    Case FieldDataType.RichText
                        If Char.IsLower(e.KeyChar) = True Then
                            e.KeyChar = e.KeyChar.ToString.ToUpper
                        End If

                    Case FieldDataType.Transparent

                    Case FieldDataType.JoinField
                End Select
            Catch ex As Exception


            End Try

        End Sub


        ''' <summary>
        ''' Each shortcut matches only when Ctrl is the sole modifier, so Ctrl+Shift+C does not
        ''' count as copy. In the designer, every key is marked handled and nothing else runs.
        ''' </summary>
        Private Sub Text_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
            Try
                If Me.DesignMode = True Then
                    e.Handled = True
                    Exit Sub
                End If
                'Paste
                If e.KeyCode = Keys.V And e.Modifiers = Keys.Control Then
                    ' KeyUp runs after the keystroke: the box has already pasted the clipboard text
                    ' at the caret, replacing any selection, so the text is left as it is.
                    e.Handled = True
                End If

                'copy
                If e.KeyCode = Keys.C And e.Modifiers = Keys.Control Then
                    ' Only a non-empty selection is copied, so pressing Ctrl+C with nothing
                    ' selected leaves the clipboard as it was.
                    If Me.SelectedText <> String.Empty Then
                        Clipboard.SetText(Me.SelectedText)
                    End If
                    e.Handled = True
                End If

                'cut
                If e.KeyCode = Keys.X And e.Modifiers = Keys.Control Then
                    ' Clipboard.SetText throws on an empty string, so nothing selected puts
                    ' nothing on the clipboard.
                    If Me.SelectedText <> String.Empty Then
                        Clipboard.SetText(Me.SelectedText)
                    End If
                    ' The start is saved before Text is replaced, because assigning Text resets
                    ' the caret. For example, with Text "abcdef" and "cd" selected, the text
                    ' becomes "abef" and the caret returns to 2.
                    Dim i As Integer = Me.SelectionStart

                    If Me.SelectedText.Length <> 0 Then
                        ' The caret then goes back to where the selection began.
                        Me.Text = Me.Text.Remove(Me.SelectionStart, Me.SelectionLength)
                    End If

                    Me.SelectionStart = i
                    e.Handled = True
                End If
            Catch ex As Exception
                ' Key-handling failures are logged, not rethrown, so a clipboard error cannot
                ' break typing.
                LogError.Write(ex, "Text_KeyUp")
            End Try

        End Sub

#End Region
    End Class
End Namespace
