' Provides WinForms input controls that bind to fields of ACT! custom sub-entities: a link text
' box set up for e-mail addresses, a masked numeric box, a money variant of it, and two small
' tooltip and tree-node subclasses. Both text controls work the same way: assigning EntityManager,
' or a CurrentItemChanged on the attached BindingSource, runs RefreshUI, which resolves
' ACTFieldDescriptor from the ACTField alias once and then applies the field's attributes. If no
' descriptor is found, the control is disabled and hidden unless the alias names an activity
' field. Validation shares one path, SetErrorProvider, which is reached from the Value setter and
' from losing focus on frmSubEntityItemEditGallanex. ACTField should therefore be set before
' EntityManager.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports Act.Framework
Imports Act.Framework.Database
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Utilities

Namespace CustomControls

    ''' <summary>
    ''' Text box derived from usrTextBoxLinked whose constructor makes it an e-mail link; the
    ''' ToolboxBitmap attribute gives it the standard TextBox icon in the designer toolbox.
    ''' </summary>
    <Global.System.Drawing.ToolboxBitmap(GetType(Windows.Forms.TextBox))>
    Public Class TextBoxLinkedGallanex
        Inherits usrTextBoxLinked

        ''' <summary>
        ''' Database-level descriptor, fetched lazily by SetErrorProvider and reused on later calls;
        ''' its AllowEmpty flag drives the empty-field error.
        ''' </summary>
        Private _CustomFieldDescriptor As Act.Framework.Database.FieldDescriptor
        ''' <summary>
        ''' One ErrorProvider per control, created in the constructor; its icon sits to the right of
        ''' this box.
        ''' </summary>
        Private _ErrorProvider As ErrorProvider
        ''' <summary>
        ''' Source whose CurrentItemChanged event is wired to EntityChanged, so that moving to
        ''' another record reruns RefreshUI.
        ''' </summary>
        Private _EntityBindingSource As BindingSource
        Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Private _HostFramework As ActFramework
        Private _ACTisRemovable As Boolean = True

#Region "IACTLinkable"

        Private Sub Me_Changed() Handles Me.TextChanged
            Try

            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Reports which property carries the bound value; for this box it is Text, while the
        ''' numeric box reports Value.
        ''' </summary>
        <Browsable(False)> ReadOnly Property ACTPropertyName As String
            Get
                Return "Text"
            End Get
        End Property

        ''' <summary>
        ''' Non-empty text, such as the e-mail address, is given as it is. Empty text gives Nothing.
        ''' </summary>
        Property Value As Object
            Get
                If Text <> String.Empty Then
                    Return Text
                End If

                Return Nothing
            End Get

            Set(value As Object)
                ' Nothing (what an empty box reads back as) clears the box.
                Text = If(value Is Nothing, String.Empty, value.ToString)
                ' Validation waits until the host framework, entity descriptor and field
                ' descriptor are all present, because SetErrorProvider passes all three to the
                ' descriptor lookup. Plain And is used, but every operand is only an IsNot test,
                ' so evaluating all of them cannot throw.
                If Me.HostFramework IsNot Nothing And Me.EntityDescriptor IsNot Nothing And Me.ACTFieldDescriptor IsNot Nothing Then
                    SetErrorProvider()
                End If
            End Set

        End Property


        ''' <summary>
        ''' The empty-field check on leaving the box runs only when the box is hosted on
        ''' frmSubEntityItemEditGallanex.
        ''' </summary>
        Private Sub TextBoxLinkedGallanex_LostFocus(sender As Object, e As EventArgs) Handles Me.LostFocus

            Try
                ' FindForm gives Nothing when the box is not on a form, and TypeOf Nothing Is ...
                ' is False, so no check runs then.
                If TypeOf Me.FindForm() Is frmSubEntityItemEditGallanex Then
                    SetErrorProvider()
                End If

            Catch ex As Exception
                LogError.Write(ex, "DropDownListGallanex_LostFocus")
            End Try
        End Sub

        ''' <summary>
        ''' Clears any earlier message first, so filling the box removes the icon on the next call.
        ''' It then resolves the database descriptor if it is still missing, and flags the box when
        ''' empties are not allowed and the trimmed text is blank. For example, "   " trims to ""
        ''' and is flagged. If the lookup returns Nothing, no error is shown and the lookup is tried
        ''' again on the next call. Exceptions are logged, not rethrown.
        ''' </summary>
        Private Sub SetErrorProvider()
            Try
                _ErrorProvider.SetError(Me, String.Empty)
                If _CustomFieldDescriptor Is Nothing Then
                    _CustomFieldDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor(Me.HostFramework, Me.EntityDescriptor, Me.ACTFieldDescriptor)
                End If
                If _CustomFieldDescriptor IsNot Nothing Then
                    If Not _CustomFieldDescriptor.AllowEmpty And Me.Text.Trim = "" Then
                        _ErrorProvider.SetError(Me, "Field can not be empty.")
                    End If
                End If

            Catch ex As Exception
                LogError.Write(ex, "TextBoxLinkedGallanex_SetErrorProvider")
            End Try
        End Sub

        Public Sub New()

            MyBase.New()
            ' Sets the inherited link behaviour to e-mail before the error provider is created.
            Me.LinkType = LinkTypes.Email
            _ErrorProvider = New ErrorProvider
            _ErrorProvider.SetIconAlignment(Me, System.Windows.Forms.ErrorIconAlignment.MiddleRight)
            ' 1000 ms blink period; AlwaysBlink keeps the icon blinking for as long as an error
            ' text is set.
            _ErrorProvider.BlinkRate = 1000
            _ErrorProvider.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.AlwaysBlink

        End Sub

        Private Sub SetVisibleControls()

        End Sub


        ''' <summary>
        ''' Setting this to Nothing also detaches the CurrentItemChanged handler, so record changes
        ''' stop refreshing the control. Setting a framework again does not reattach it; only
        ''' assigning EntityBindingSource does.
        ''' </summary>
        <Browsable(False)> Property HostFramework As ActFramework
            Get
                Return _HostFramework
            End Get
            Set(value As ActFramework)
                _HostFramework = value
                If value Is Nothing And _EntityBindingSource IsNot Nothing Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            End Set
        End Property
        <Browsable(True), Category("ACT!"), TypeConverter(GetType(ACTTableTypeConverterWithEntity))> Public Property EntityName As String = String.Empty

        ''' <summary>
        ''' Passed to SetAttributes.ei and to the descriptor lookup in SetErrorProvider; it is not
        ''' required by RefreshUI's own checks.
        ''' </summary>
        <Browsable(True)> Property EntityDescriptor As CustomEntityDescriptor
        <Browsable(False)> Property EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManager
            End Get
            Set(value As CustomSubEntityManager(Of CustomSubEntityGallanex))
                ' Assigning a manager triggers RefreshUI at once, so the alias in ACTField at that
                ' moment is the one that gets resolved.
                _EntityManager = value
                If value IsNot Nothing Then
                    RefreshUI(Nothing)
                End If
            End Set
        End Property
        <Browsable(False)> Property EntityBindingSource As BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(value As BindingSource)
                ' The old source is detached before the field is replaced, so a control moved to
                ' another source does not keep refreshing from the first one.
                If _EntityBindingSource IsNot Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                _EntityBindingSource = value
                If value IsNot Nothing Then
                    ' Removing before adding keeps exactly one subscription even when the same
                    ' source is assigned twice, because RemoveHandler for a delegate that is not
                    ' attached does nothing.
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                    AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                Else
                    If _EntityBindingSource IsNot Nothing Then
                        RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                    End If
                End If
            End Set
        End Property
        <Browsable(False)> Property EntityList As CustomEntityList(Of CustomSubEntityGallanex)

        ''' <summary>
        ''' Reads EntityDescriptor without a check, so EntityDescriptor must be assigned before this
        ''' is read; the numeric box returns an empty string instead.
        ''' </summary>
        <Browsable(False)> ReadOnly Property EntityDisplayName As String
            Get
                Return Me.EntityDescriptor.DisplayName
            End Get
        End Property

        <Browsable(False)> Property EntityIcon As Icon
        <Browsable(False)> Property EntityBitMap As Bitmap
        ''' <summary>
        ''' Alias looked up by RefreshUI through GetFieldDescriptorByAlias; it is also appended to
        ''' RefreshUI's log messages.
        ''' </summary>
        <Category("ACT!"), Browsable(True), Description("Set the ACT! field to bind to"), TypeConverter(GetType(ACTCustomTableFieldList))> Public Property ACTField As String = String.Empty

        <Category("ACT!"), Browsable(True), Description("The users and/or teams which have privileges to this feild"), Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> Public Property ACTSecurity As String = String.Empty

        ''' <summary>
        ''' Once this is non-Nothing, RefreshUI returns immediately, so the field is resolved and
        ''' its attributes applied only once per control.
        ''' </summary>
        <Browsable(False)> Property ACTFieldDescriptor As CustomEntityFieldDescriptor
        <Browsable(False)> Property ACTFieldType As Act.Framework.Database.FieldDataType = Database.FieldDataType.Text
        ''' <summary>
        ''' The DefaultValue matches the initializer, so the designer writes this property to code
        ''' only when it differs from AsYouType.
        ''' </summary>
        <Category("Custom"), DefaultValue(DevExpress.XtraSpellChecker.SpellCheckMode.AsYouType), Browsable(True)> Public Property SpellCheckMode As DevExpress.XtraSpellChecker.SpellCheckMode = DevExpress.XtraSpellChecker.SpellCheckMode.AsYouType

        <Browsable(False), Description("Is this control bindable to an ACT! field ")> Property ACTBindable As Boolean = True

        ''' <summary>
        ''' The getter reads the backing field of the auto-property ACTFieldDescriptor, so both
        ''' names give the same object; assignments made through this name leave it unchanged.
        ''' </summary>
        <Browsable(False)> Property FieldDescriptor As CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(value As CustomEntityFieldDescriptor)
            End Set
        End Property

        Dim imgNotEnabled As Bitmap = Nothing
        Dim imgNotVisible As Bitmap = Nothing

        Private _isEnabled As Boolean = True
        Private _isVisible As Boolean = True
        <Browsable(False)> Property isEnabled As Boolean
            Get
                Return _isEnabled
            End Get
            Set(value As Boolean)
                _isEnabled = value

                ' Only the colour changes; Enabled is not touched. Setting False copies the
                ' parent's back colour, or the inherited default when Parent is not set yet.
                If value = False Then
                    If Parent Is Nothing Then ResetBackColor() Else BackColor = Parent.BackColor
                Else
                    ' Enabling always sets white, not the previous colour; the Enabled property
                    ' itself is left as it is.
                    BackColor = Color.White
                End If
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Only the flag is stored and the box repainted; the control's Visible property is not
        ''' changed.
        ''' </summary>
        <Browsable(False)> Property isVisible As Boolean
            Get
                Return _isVisible
            End Get
            Set(value As Boolean)
                _isVisible = value
                Invalidate()
            End Set
        End Property
        Private _tooltip As String = String.Empty
        ''' <summary>
        ''' Stores the text and repaints; nothing else is done with it here.
        ''' </summary>
        <Browsable(True), Category("Custom")> Property Tooltip As String
            Get
                Return _tooltip
            End Get
            Set(value As String)
                _tooltip = value
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Resolves and applies the field description once. It returns early when a descriptor
        ''' already exists, or when there is no manager and no alias. If there is no manager but an
        ''' alias is set, it throws, and the catch below logs that exception. If the alias is not
        ''' found, the box is disabled and hidden. An alias such as "ACTIVITY Regarding" or
        ''' "TBL_ACTIVITY Type" keeps it visible. The trailing space is part of the test, so a bare
        ''' "ACTIVITY" is hidden.
        ''' </summary>
        Private Sub RefreshUI(sender As Object)
            Try
                If Me.ACTFieldDescriptor IsNot Nothing Then
                    Return
                End If

                If Me.EntityManager Is Nothing Then
                    If ACTField = String.Empty Then
                        Return
                    Else
                        Throw New Exception("Entity Manager name can not be blank: RefreshUI")
                    End If
                End If


                ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(ACTField, EntityManager)

                If ACTFieldDescriptor IsNot Nothing Then
                    ' SetAttributes.ei receives the resolved descriptor along with the framework,
                    ' manager and entity descriptor, and applies them to this control.
                    SetAttributes.ei(Me.HostFramework, Me, ACTFieldDescriptor, EntityManager, EntityDescriptor)
                    SetVisibleControls()
                Else
                    If Not ACTField.StartsWith("ACTIVITY ") And Not ACTField.StartsWith("TBL_ACTIVITY ") Then
                        Me.Enabled = False
                        Me.Visible = False
                    End If
                End If
            Catch ex As Exception
                LogError.Write(ex, "RefreshUI: ACTFIELD:" & ACTField)
            End Try
        End Sub

        ''' <summary>
        ''' The sender is passed through but RefreshUI does not use it; because of RefreshUI's early
        ''' return, later record changes do nothing once the descriptor is known.
        ''' </summary>
        Private Sub EntityChanged(sender As Object, e As EventArgs)
            RefreshUI(sender)
        End Sub


#End Region


    End Class


    ''' <summary>
    ''' Numeric entry box built on MaskedTextBox, shown in the toolbox with the Janus numeric edit
    ''' icon. Its Value is exposed as a Decimal or DBNull, and its keystrokes are filtered to number
    ''' characters.
    ''' </summary>
    <Global.System.Drawing.ToolboxBitmap(GetType(Janus.Windows.GridEX.EditControls.NumericEditBox))>
    Public Class TextBoxNumericGallanex
        Inherits Windows.Forms.MaskedTextBox
        ''' <summary>
        ''' Database-level descriptor cached by SetErrorProvider, as in the link text box.
        ''' </summary>
        Private _CustomFieldDescriptor As Act.Framework.Database.FieldDescriptor
        Private _ErrorProvider As ErrorProvider
        Private _EntityBindingSource As BindingSource
        Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Private _HostFramework As ActFramework
        Private _ACTisRemovable As Boolean = True

        Sub New()

            _ErrorProvider = New ErrorProvider
            _ErrorProvider.SetIconAlignment(Me, System.Windows.Forms.ErrorIconAlignment.MiddleRight)
            _ErrorProvider.BlinkRate = 1000
            _ErrorProvider.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.AlwaysBlink
            ' A space instead of MaskedTextBox's default underscore, so unfilled mask positions
            ' look blank. No Mask is set here, so until SetMaxLength is called, input is limited
            ' only by the KeyPress filter.
            Me.PromptChar = " "c
        End Sub

        ''' <summary>
        ''' Builds a mask of ilength '0' characters, each a required digit, so no sign or separator
        ''' fits. For example, 4 gives "0000", which takes at most four digits. A length of 0 gives
        ''' an empty mask, and a negative length makes PadLeft throw ArgumentOutOfRangeException.
        ''' </summary>
        Sub SetMaxLength(ilength As Integer)
            Me.Mask = "".PadLeft(ilength, "0"c)
        End Sub
#Region "IACTLinkable"

        ''' <summary>
        ''' Same focus-loss check as the link text box: it applies only inside
        ''' frmSubEntityItemEditGallanex.
        ''' </summary>
        Private Sub TextBoxNumericGallanex_LostFocus(sender As Object, e As EventArgs) Handles Me.LostFocus

            Try
                If TypeOf Me.FindForm() Is frmSubEntityItemEditGallanex Then
                    SetErrorProvider()
                End If


            Catch ex As Exception
                LogError.Write(ex, "TextBoxNumericGallanex_LostFocus")
            End Try
        End Sub

        ''' <summary>
        ''' Clears the error, lazily resolves the database descriptor, then flags a blank trimmed
        ''' Text when the field does not allow empties; failures are only logged.
        ''' </summary>
        Private Sub SetErrorProvider()
            Try
                _ErrorProvider.SetError(Me, String.Empty)
                If _CustomFieldDescriptor Is Nothing Then
                    _CustomFieldDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor(Me.HostFramework, Me.EntityDescriptor, Me.ACTFieldDescriptor)
                End If
                If _CustomFieldDescriptor IsNot Nothing Then
                    If Not _CustomFieldDescriptor.AllowEmpty And Me.Text.Trim = "" Then
                        _ErrorProvider.SetError(Me, "Field can not be empty.")
                    End If
                End If

            Catch ex As Exception
                LogError.Write(ex, "TextBoxNumericGallanex_SetErrorProvider")
            End Try
        End Sub

        ''' <summary>
        ''' Builds the set of allowed characters, then marks any other character as handled so that
        ''' it is dropped. Money and Number fields, and boxes with no descriptor, also accept the
        ''' current culture's decimal and group separators. Under de-DE, for example, that adds ","
        ''' and ".". Other field types accept only "-0123456789.".
        ''' </summary>
        Private Sub Me_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
            Dim s As String = "-0123456789."
            ' KeyChar is compared to the separator string, so a second separator is rejected. In
            ' en-US, typing "." into "12.5" is dropped.
            If e.KeyChar = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator And Me.Text.Contains(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator) Then
                e.Handled = True
            End If
            If Me.ACTFieldDescriptor IsNot Nothing Then
                ' The cast assumes the descriptor is a MutableEntityFieldDescriptor; this handler
                ' has no Try, so a descriptor of another type raises InvalidCastException during
                ' typing.
                If DirectCast(Me.ACTFieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).ACTFieldType = Database.FieldDataType.Money Or DirectCast(Me.ACTFieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).ACTFieldType = Database.FieldDataType.Number Then
                    s = "-0123456789." & System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator & System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator
                Else
                End If
            Else
                s = "-0123456789." & System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator & System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator
            End If

            ' Every character outside s except backspace (Chr(8)) is dropped, control characters
            ' included; clipboard shortcuts are carried out in Text_KeyUp instead.
            If s.IndexOf(e.KeyChar) = -1 AndAlso e.KeyChar <> Chr(8) Then 'allow backspace too
                e.Handled = True
            End If

        End Sub

        Private Sub SetVisibleControls()

        End Sub
        <Browsable(False)> Property HostFramework As ActFramework
            Get
                Return _HostFramework
            End Get
            Set(value As ActFramework)
                _HostFramework = value
                ' Clearing the framework detaches the record-change handler; assigning a framework
                ' does not reattach it.
                If value Is Nothing And _EntityBindingSource IsNot Nothing Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            End Set
        End Property
        <Browsable(True), Category("ACT!"), TypeConverter(GetType(ACTTableTypeConverterWithEntity))> Public Property EntityName As String = String.Empty


        <Browsable(True)> Property EntityDescriptor As CustomEntityDescriptor
        <Browsable(False)> Property EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManager
            End Get
            Set(value As CustomSubEntityManager(Of CustomSubEntityGallanex))
                _EntityManager = value
                If value IsNot Nothing Then
                    RefreshUI(Nothing)
                End If
            End Set
        End Property
        <Browsable(False)> Property EntityBindingSource As BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(value As BindingSource)
                ' Detaches from the old source, then removes before adding on the new one, so
                ' exactly one subscription exists for any assigned source.
                If _EntityBindingSource IsNot Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                _EntityBindingSource = value
                If value IsNot Nothing Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                    AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                Else
                    If _EntityBindingSource IsNot Nothing Then
                        RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                    End If
                End If
            End Set
        End Property
        <Browsable(False)> Property EntityList As CustomEntityList(Of CustomSubEntityGallanex)

        <Browsable(False)> ReadOnly Property EntityDisplayName As String
            Get
                ' Unlike the link text box, this returns an empty string when no entity descriptor
                ' is set.
                Return If(Me.EntityDescriptor IsNot Nothing, Me.EntityDescriptor.DisplayName, String.Empty)
            End Get
        End Property

        <Browsable(False)> Property EntityIcon As Icon
        <Browsable(False)> Property EntityBitMap As Bitmap
        <Category("ACT!"), Browsable(True), Description("Set the ACT! field to bind to"), TypeConverter(GetType(ACTCustomTableFieldList))> Public Property ACTField As String = String.Empty

        <Category("ACT!"), Browsable(True), Description("The users and/or teams which have privileges to this feild"), Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> Public Property ACTSecurity As String = String.Empty


        <Browsable(False)> Property ACTFieldDescriptor As CustomEntityFieldDescriptor
        ''' <summary>
        ''' Defaults to Number, and TextBoxDecimalGallanex sets Money; KeyPress, the Value setter
        ''' and RefreshUI take the type from ACTFieldDescriptor instead of this property.
        ''' </summary>
        <Browsable(False)> Property ACTFieldType As Act.Framework.Database.FieldDataType = Database.FieldDataType.Number
        <Browsable(False), Description("Is this control bindable to an ACT! field ")> Property ACTBindable As Boolean = True

        <Browsable(False)> Property FieldDescriptor As CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(value As CustomEntityFieldDescriptor)
            End Set
        End Property

        Dim imgNotEnabled As Bitmap = Nothing
        Dim imgNotVisible As Bitmap = Nothing

        Private _isEnabled As Boolean = True
        Private _isVisible As Boolean = True
        <Browsable(False)> Property isEnabled As Boolean
            Get
                Return _isEnabled
            End Get
            Set(value As Boolean)
                _isEnabled = value

                If value = False Then
                    If Me.Parent Is Nothing Then Me.ResetBackColor() Else Me.BackColor = Me.Parent.BackColor
                Else
                    Me.BackColor = Color.White
                End If
                Invalidate()
            End Set
        End Property

        <Browsable(False)> Property isVisible As Boolean
            Get
                Return _isVisible
            End Get
            Set(value As Boolean)
                _isVisible = value
                Me.Invalidate()
            End Set
        End Property

        Private _tooltip As String = String.Empty
        <Browsable(True), Category("Custom")> Property Tooltip As String
            Get
                Return _tooltip
            End Get
            Set(value As String)
                _tooltip = value
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Decimal places for the "n" format in the Value setter; RefreshUI sets it to 0 for Number
        ''' fields, and otherwise it stays at 2 unless assigned.
        ''' </summary>
        Private _DecimalDigits As Integer = 2
        Public Property DecimalDigits As Integer
            Get
                Return _DecimalDigits
            End Get
            Set(value As Integer)
                _DecimalDigits = value

            End Set
        End Property

        ''' <summary>
        ''' Reports Value, so binding code reads the parsed Decimal rather than the raw text.
        ''' </summary>
        <Browsable(False)> ReadOnly Property ACTPropertyName As String
            Get
                Return "Value"
            End Get
        End Property

        ''' <summary>
        ''' Empty text gives DBNull.Value. Otherwise the text is parsed with the current culture. In
        ''' en-US, "1,234.50" becomes 1234.50D, while unparsable text such as "abc" gives
        ''' DBNull.Value. If conversion throws, the getter also clears Text.
        ''' </summary>
        <Browsable(True)> Property Value As Object
            Get
                If Text = String.Empty Then
                    Return DBNull.Value
                End If

                Try
                    If String.IsNullOrEmpty(Text) Then
                        Return DBNull.Value
                    End If
                    Dim s As String = Text

                    Dim decVal As Decimal = New Decimal()
                    ' TryParse with the default NumberStyles.Number and the current culture
                    ' accepts group separators and a leading or trailing sign. Convert.ToDecimal
                    ' then parses the same text again for the value that is returned.
                    If [Decimal].TryParse(s, decVal) Then


                        Return Convert.ToDecimal(Text)
                    Else
                        Return DBNull.Value
                    End If

                Catch ex As Exception
                    Text = String.Empty
                    Return DBNull.Value

                End Try

            End Get

            Set(value As Object)
                ' DBNull.Value and Nothing clear the box.
                If value Is DBNull.Value OrElse value Is Nothing Then
                    Text = ""
                Else

                    ' Text is written first so that it still holds the raw value if the descriptor
                    ' is missing or the formatting below fails.
                    Text = value.ToString

                    Try
                        If ACTFieldDescriptor IsNot Nothing Then
                            ' Only Money fields take the second branch: they keep value.ToString
                            ' unformatted and skip the formatting step. Every other type falls
                            ' through to the "n" formatting. For example, on a Number field with 0
                            ' digits in en-US, 1234.4 becomes "1,234". On a Text field with the
                            ' default 2 digits, it becomes "1,234.40".
                            Select Case DirectCast(ACTFieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).ACTFieldType
                                Case Is <> Database.FieldDataType.Money
                                Case Else
                                    Text = value.ToString
                                    Exit Try
                            End Select
                            ' If value cannot be converted to Decimal, the exception is swallowed
                            ' by the empty catch below, and Text keeps value.ToString.
                            Me.Text = Convert.ToDecimal(value).ToString("n" & DecimalDigits.ToString)
                        End If

                    Catch ex As Exception
                    End Try
                End If
                ' Validation runs only when all three descriptors it needs are present.
                If Me.HostFramework IsNot Nothing And Me.EntityDescriptor IsNot Nothing And Me.ACTFieldDescriptor IsNot Nothing Then
                    SetErrorProvider()
                End If
            End Set
        End Property


        Protected Sub MyBase_Enter(sender As Object, e As EventArgs) Handles MyBase.Enter
            ' Selects the whole contents on entry, so typing replaces the old number.
            SelectAll()
        End Sub

        Private Sub Me_Changed() Handles Me.TextChanged
            Try

            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Same resolution as the link text box. After the field's attributes are applied, a Number
        ''' field also gets DecimalDigits 0, which the Value setter then uses for "n0" formatting.
        ''' </summary>
        Private Sub RefreshUI(sender As Object)
            Try
                If Me.ACTFieldDescriptor IsNot Nothing Then
                    Return
                End If

                If Me.EntityManager Is Nothing Then
                    If ACTField = String.Empty Then
                        Return
                    Else
                        Throw New Exception("Entity Manager name can not be blank: RefreshUI")
                    End If
                End If


                ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(ACTField, EntityManager)

                If ACTFieldDescriptor IsNot Nothing Then
                    SetAttributes.ei(Me.HostFramework, Me, ACTFieldDescriptor, EntityManager, EntityDescriptor)

                    ' The cast assumes a MutableEntityFieldDescriptor; a descriptor of another
                    ' type throws here and is logged by the catch.
                    If DirectCast(ACTFieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).ACTFieldType = Database.FieldDataType.Number Then
                        DecimalDigits = 0
                    End If
                    SetVisibleControls()
                Else
                    ' Unresolved aliases hide and disable the box unless they begin with "ACTIVITY
                    ' " or "TBL_ACTIVITY ".
                    If Not ACTField.StartsWith("ACTIVITY ") And Not ACTField.StartsWith("TBL_ACTIVITY ") Then
                        Me.Enabled = False
                        Me.Visible = False
                    End If
                End If
            Catch ex As Exception
                LogError.Write(ex, "RefreshUI: ACTFIELD:" & ACTField)
            End Try
        End Sub

        ''' <summary>
        ''' Ignores the arguments and reruns RefreshUI, which does nothing once the descriptor is
        ''' set.
        ''' </summary>
        Private Sub EntityChanged(sender As Object, e As EventArgs)
            RefreshUI(sender)
        End Sub


#End Region

        ''' <summary>
        ''' Carries out the clipboard shortcuts on key release. The check e.Modifiers = Keys.Control
        ''' matches Ctrl alone, so Ctrl+Shift+V does not match. Nothing runs in the designer.
        ''' </summary>
        Private Sub Text_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
            Try
                If Me.DesignMode Then
                    e.Handled = True
                    Return
                End If
                If e.KeyCode = Keys.V And e.Modifiers = Keys.Control Then

                    ' Paste replaces the whole text, not just the selection, with the clipboard
                    ' text after StripNonNumeric, and puts the caret at the end.
                    Me.Text = Gallanex.Common.Utilities.Strings.StripNonNumeric(Clipboard.GetText)
                    Me.SelectionStart = Me.Text.Length
                    e.Handled = True
                End If

                If e.KeyCode = Keys.C And e.Modifiers = Keys.Control Then
                    ' Clipboard.SetText throws ArgumentNullException for an empty string, so
                    ' copying happens only when something is selected.
                    If Me.SelectedText <> String.Empty Then
                        Clipboard.SetText(Me.SelectedText)
                    End If
                    e.Handled = True
                End If
                If e.KeyCode = Keys.X And e.Modifiers = Keys.Control Then
                    If Me.SelectedText <> String.Empty Then
                        Clipboard.SetText(Me.SelectedText)
                    End If
                    ' The caret position is saved before Text is replaced, because assigning Text
                    ' resets the selection; afterwards the caret returns to where the cut began.
                    Dim sst As Integer = Me.SelectionStart
                    If SelectedText.Length <> 0 Then
                        Me.Text = Me.Text.Remove(SelectionStart, SelectionLength)
                    End If
                    Me.SelectionStart = sst
                    e.Handled = True
                End If
            Catch ex As Exception
                LogError.Write(ex, "Text_KeyUp")
            End Try
        End Sub

    End Class

    ''' <summary>
    ''' Money variant of the numeric box: its constructor sets ACTFieldType to Money and it adds its
    ''' own clipboard handler; all other behaviour is inherited.
    ''' </summary>
    <Global.System.Drawing.ToolboxBitmap(GetType(Janus.Windows.GridEX.EditControls.NumericEditBox))>
    Public Class TextBoxDecimalGallanex
        Inherits TextBoxNumericGallanex

        Public Sub New()
            MyBase.New
            ' Runs after the base constructor, overriding the Number default.
            ACTFieldType = Database.FieldDataType.Money
        End Sub

        ''' <summary>
        ''' This handler and the private KeyUp handler of TextBoxNumericGallanex both run for the
        ''' same keystroke. Here the clipboard text is written into Text as is, so pasted separators
        ''' and signs are kept.
        ''' </summary>
        Private Sub Text_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
            Try


                If Me.DesignMode Then
                    e.Handled = True
                    Return
                End If
                If e.KeyCode = Keys.V And e.Modifiers = Keys.Control Then
                    ' Unlike the base handler, the clipboard text is not stripped, so pasted group
                    ' or decimal separators reach Text and can still be parsed by the Value
                    ' getter.
                    Me.Text = Clipboard.GetText
                    Me.SelectionStart = Me.Text.Length
                    e.Handled = True
                End If

                If e.KeyCode = Keys.C And e.Modifiers = Keys.Control Then
                    If Me.SelectedText <> String.Empty Then
                        Clipboard.SetText(Me.SelectedText)
                    End If
                    e.Handled = True
                End If
                ' When both handlers run for Ctrl+X, the first one removes the selection.
                ' Replacing Text clears the selection, so the second finds nothing selected and
                ' removes nothing more.
                If e.KeyCode = Keys.X And e.Modifiers = Keys.Control Then
                    If Me.SelectedText <> String.Empty Then
                        Clipboard.SetText(Me.SelectedText)
                    End If
                    Dim sst As Integer = Me.SelectionStart
                    If SelectedText.Length <> 0 Then
                        Me.Text = Me.Text.Remove(SelectionStart, SelectionLength)
                    End If
                    Me.SelectionStart = sst
                    e.Handled = True
                End If
            Catch ex As Exception
                LogError.Write(ex, "Text_KeyUp")
            End Try
        End Sub

    End Class

    ''' <summary>
    ''' ToolTip component subclass that only stores a Tooltip string alongside a removable flag; the
    ''' ToolboxBitmap attribute gives it the ToolTip icon.
    ''' </summary>
    <Global.System.Drawing.ToolboxBitmap(GetType(ToolTip))>
    Public Class TooltipGallanex
        Inherits ToolTip


        Private _ACTisRemovable As Boolean = True
        Private _tooltip As String = String.Empty

        Public Sub New()

        End Sub

        ''' <summary>
        ''' The setter only stores the value; the ToolTip's own texts are not changed by it.
        ''' </summary>
        <Browsable(True), Category("Custom")> Property Tooltip As String
            Get
                Return _tooltip
            End Get
            Set(value As String)
                _tooltip = value

            End Set
        End Property


    End Class

    ''' <summary>
    ''' TreeNode subclass that adds only a private removable flag, initialised to True, to the
    ''' inherited node behaviour.
    ''' </summary>
    <Global.System.Drawing.ToolboxBitmap(GetType(Windows.Forms.TreeNode))>
    Public Class TreeNodeGallanex
        Inherits Windows.Forms.TreeNode

        Private _ACTisRemovable As Boolean = True


    End Class

End Namespace
