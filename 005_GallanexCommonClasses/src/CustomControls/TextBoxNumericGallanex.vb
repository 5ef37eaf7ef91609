' Makes a MaskedTextBox editor for numeric custom sub-entity fields, bound by ACTField alias in
' the same way as the linked text box. RefreshUI runs when EntityManager is assigned or
' EntityBindingSource raises CurrentItemChanged. It resolves the field descriptor once and, for
' Numeric fields, sets DecimalDigits to 0. Value reads the text as a Decimal or DBNull.Value and
' formats incoming values by field type and DecimalDigits. KeyPress filters typed characters, and
' KeyUp handles Ctrl+V, Ctrl+C and Ctrl+X. A shared error provider flags blank required fields
' when Value is set or focus leaves the box on frmSubEntityItemEditGallanex forms.
Imports Gallanex.Common.Utilities
Imports System.ComponentModel.Design
Imports System.ComponentModel
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.Database
Imports Act.Framework.MutableEntities

Namespace CustomControls
    <ToolboxBitmap(GetType(Janus.Windows.GridEX.EditControls.NumericEditBox))>
    Public Class TextBoxNumericGallanex
        Inherits System.Windows.Forms.MaskedTextBox

        Dim _CustomFieldDescriptor As Database.FieldDescriptor

        Dim _ErrorProvider As System.Windows.Forms.ErrorProvider

        Private _EntityBindingSource As System.Windows.Forms.BindingSource
        Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Private _HostFramework As ActFramework
        Private _ACTisRemovable As Boolean = True
        Private _isEnabled As Boolean = True
        Private _isVisible As Boolean = True
        Private _tooltip As String = String.Empty


        ''' <summary>
        ''' Builds a mask of ilength '0' characters, each taking one digit; 4 gives "0000". A length
        ''' of 0 gives an empty mask, and a negative length makes PadLeft throw. Such a mask accepts
        ''' digits only, so no separator or minus sign can be entered through it.
        ''' </summary>
        Sub SetMaxLength(ilength As Integer)
            Dim maskText = "".PadLeft(ilength, CChar("0"))
            Me.Mask = maskText

        End Sub
#Region "Properties"

        <Browsable(False)>
        Public ReadOnly Property ACTPropertyName As String

            Get
                Return "Value"
            End Get

        End Property

        ''' <summary>
        ''' Reads as a Decimal or DBNull.Value, never Nothing; text that fails Decimal.TryParse in
        ''' the current culture, such as a lone "-", reads as DBNull.Value.
        ''' </summary>
        <Browsable(True)>
        Public Property Value As Object

            Get

                If Me.Text = String.Empty Then
                    Return DBNull.Value
                Else
                    Try
                        'was converting to integer and creating havoc
                        'Workaround is a try catch
                        If String.IsNullOrEmpty(Me.Text) Then
                            Return DBNull.Value
                        End If
                        Dim x As Decimal
                        ' Convert.ToDecimal parses the same text with the current culture again,
                        ' so it succeeds whenever TryParse did; "1,234.5" under en-US gives
                        ' 1234.5.
                        If Decimal.TryParse(Me.Text, x) Then Return Convert.ToDecimal(Me.Text) Else Return DBNull.Value
                    Catch ex As Exception
                        ' Any conversion failure also wipes the box, so merely reading Value can
                        ' clear the text.
                        Me.Text = String.Empty
                        Return DBNull.Value
                    End Try
                End If
            End Get
            Set(newValue As Object)

                ' Clearing needs DBNull.Value, because a Nothing argument reaches
                ' newValue.ToString outside the Try.
                If newValue Is DBNull.Value Then
                    Me.Text = ""
                Else
                    ' The plain ToString text is set first, so it stays when there is no
                    ' descriptor or the formatting below throws.
                    Me.Text = newValue.ToString


                    Try
                        ' The field type is read through a cast to MutableEntityFieldDescriptor; a
                        ' failed cast is swallowed like any other formatting error.
                        If Not Me.ACTFieldDescriptor Is Nothing Then
                            Select Case CType(Me.ACTFieldDescriptor, MutableEntityFieldDescriptor).ACTFieldType

                                Case FieldDataType.Decimal
                                    Me.Text = newValue.ToString

                                Case Else
                                    ' Non-decimal fields are converted to Int32 and shown with
                                    ' DecimalDigits places and group separators. With
                                    ' DecimalDigits 0, the Double 1234.6 becomes 1235, shown as
                                    ' "1,235" under en-US; with 2, 1234 shows as "1,234.00".
                                    ' Values outside the Int32 range and non-numeric strings throw
                                    ' here and keep the plain text.
                                    Me.Text = Convert.ToInt32(newValue).ToString("n" + Me.DecimalDigits.ToString)
                            End Select

                        End If
                    Catch ex As Exception
                    End Try
                End If

                If Not Me.HostFramework Is Nothing And Not Me.EntityDescriptor Is Nothing And Not Me.ACTFieldDescriptor Is Nothing Then
                    SetErrorProvider()

                End If


            End Set
        End Property
        Sub New()

            _ErrorProvider = New System.Windows.Forms.ErrorProvider()
            _ErrorProvider.SetIconAlignment(Me, System.Windows.Forms.ErrorIconAlignment.MiddleRight)
            _ErrorProvider.BlinkRate = 1000

            _ErrorProvider.BlinkStyle = Windows.Forms.ErrorBlinkStyle.AlwaysBlink
            ' A blank prompt character shows unfilled mask positions as spaces instead of the
            ' default underscore.
            Me.PromptChar = " "
        End Sub

        ''' <summary>
        ''' The required-field warning is refreshed only when the control sits on a
        ''' frmSubEntityItemEditGallanex form.
        ''' </summary>
        Private Sub TextBoxNumericGallanex_LostFocus(sender As Object, e As EventArgs) Handles Me.LostFocus
            Try

                If TypeOf Me.FindForm Is frmSubEntityItemEditGallanex Then
                    SetErrorProvider()

                End If

            Catch ex As Exception
                LogError.Write(ex, "TextBoxNumericGallanex_LostFocus")

            End Try


        End Sub

        ''' <summary>
        ''' The same check as in the linked text box: clear, resolve and cache the database
        ''' descriptor, then warn only when empties are disallowed and the trimmed text is blank.
        ''' </summary>
        Private Sub SetErrorProvider()
            Try
                Me._ErrorProvider.SetError(Me, String.Empty)

                If Me._CustomFieldDescriptor Is Nothing Then
                    Me._CustomFieldDescriptor = CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor(Me.HostFramework, Me.EntityDescriptor, Me.ACTFieldDescriptor)
                End If


                If Not Me._CustomFieldDescriptor Is Nothing Then
                    If Me._CustomFieldDescriptor.AllowEmpty = False And Me.Text.Trim() = "" Then
                        Me._ErrorProvider.SetError(Me, "Field can not be empty.")
                    End If


                End If

            Catch ex As Exception
                LogError.Write(ex, "TextBoxNumericGallanex_SetErrorProvider")
            End Try


        End Sub

        ''' <summary>
        ''' Setting e.Handled drops the typed character; backspace is always let through, and other
        ''' control characters outside the allowed set are dropped.
        ''' </summary>
        Private Sub Me_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
            Dim validString As String = "-0123456789."
            ' A second decimal separator is refused: with "12.5" in the box under en-US, typing
            ' "." is dropped. The later checks only ever set Handled to True, so this rejection
            ' stands.
            If e.KeyChar = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator And Me.Text.Contains(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator) Then e.Handled = True
            If Not Me.ACTFieldDescriptor Is Nothing Then
                ' Decimal and Numeric fields, and controls with no descriptor yet, also accept the
                ' culture's decimal and group separators. Other field types keep only '-', the
                ' digits and '.', so under de-DE a ',' is refused for them. The cast here is
                ' outside any Try, so the descriptor must be a MutableEntityFieldDescriptor.
                If CType(Me.ACTFieldDescriptor, MutableEntityFieldDescriptor).ACTFieldType = FieldDataType.Decimal Or _
                        CType(Me.ACTFieldDescriptor, MutableEntityFieldDescriptor).ACTFieldType = FieldDataType.Numeric Then
                    validString = "-0123456789." & System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator & System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator
                Else
                End If
            Else
                validString = "-0123456789." & System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator & System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator
            End If

            ' Each character is checked on its own against the set, whatever its position in the
            ' text.
            If validString.IndexOf(e.KeyChar) = -1 AndAlso e.KeyChar <> ControlChars.Back Then e.Handled = True

        End Sub
#End Region
        Private Sub SetVisibleControls()

        End Sub


        <Browsable(False)>
        Public Property HostFramework As ActFramework
            Get
                Return _HostFramework
            End Get
            Set(value As ActFramework)
                _HostFramework = value
                If value Is Nothing And Not _EntityBindingSource Is Nothing Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            End Set
        End Property

        <Browsable(True), Category("ACT!")> <TypeConverter(GetType(ACTTableTypeConverterWithEntity))>
        Public Property EntityName As String = String.Empty

        <Browsable(True)>
        Public Property EntityDescriptor As CustomEntities.CustomEntityDescriptor


        ''' <summary>
        ''' A non-null manager runs RefreshUI at once, so ACTField must already hold the alias.
        ''' </summary>
        <Browsable(False)>
        Public Property EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Set(value As CustomSubEntityManager(Of CustomSubEntityGallanex))
                _EntityManager = value
                If Not value Is Nothing Then
                    RefreshUI(Nothing)
                End If
            End Set
            Get
                Return _EntityManager
            End Get
        End Property

        <Browsable(False)>
        Public Property EntityBindingSource As System.Windows.Forms.BindingSource
            Set(value As System.Windows.Forms.BindingSource)
                If _EntityBindingSource IsNot Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                _EntityBindingSource = value
                If Not value Is Nothing Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                    AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                Else
                    If Not _EntityBindingSource Is Nothing Then
                        RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                    End If
                End If

            End Set
            Get
                Return _EntityBindingSource
            End Get


        End Property
        <Browsable(False)>
        Public Property EntityList As CustomEntityList(Of CustomSubEntityGallanex)

        <Browsable(False)>
        Public ReadOnly Property EntityDisplayName As String
            Get
                Return Me.EntityDescriptor.DisplayName

            End Get

        End Property

        <Browsable(False)>
        Public Property EntityIcon As Icon


        <Browsable(False)>
        Public Property EntityBitMap As Bitmap


        <Browsable(True), Category("ACT!"), Description("Set the ACT! field to bind to")> <TypeConverter(GetType(ACTCustomTableFieldList))>
        Public Property ACTField As String = String.Empty

        <Browsable(True), Category("ACT!"), Description("The users and/or teams which have privileges to this feild"), Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))>
        Public Property ACTSecurity As String = String.Empty


        <Browsable(False)>
        Public Property ACTFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor

        <Browsable(False)>
        Public Property ACTFieldType As FieldDataType = FieldDataType.Numeric

        <Browsable(False), Description("Is this control bindable to an ACT! field ")> Public Property ACTBindable As Boolean = True

        <Browsable(False), Category("ACT!"), DefaultValue(True), Description("Can the end-user remove this control from the form."), TypeConverter(GetType(DesignerTypeConverter))>
        Public Property ACTisRemovable As String
            Get
                Return CStr(_ACTisRemovable)
            End Get
            Set(value As String)
                _ACTisRemovable = CBool(value)
            End Set
        End Property

        <Browsable(False)>
        Public Property FieldDescriptor As CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(value As CustomEntityFieldDescriptor)
            End Set
        End Property

        Private imgNotEnabled As System.Drawing.Bitmap = Nothing
        Private imgNotVisible As System.Drawing.Bitmap = Nothing

        ''' <summary>
        ''' Only the colour changes: False copies the parent's background, which needs a parent
        ''' control, and True restores white.
        ''' </summary>
        <Browsable(False)>
        Public Property isEnabled As Boolean
            Get
                Return _isEnabled
            End Get
            Set(value As Boolean)
                _isEnabled = value
                If Not value Then
                    Me.BackColor = Me.Parent.BackColor
                Else
                    Me.BackColor = Color.White
                End If
                Me.Invalidate()
            End Set
        End Property

        <Browsable(False)>
        Public Property isVisible As Boolean
            Get
                Return _isVisible
            End Get
            Set(value As Boolean)
                _isVisible = value
                Me.Invalidate()
            End Set
        End Property
        <Browsable(True), Category("Custom")>
        Public Property Tooltip As String
            Get
                Return _tooltip
            End Get
            Set(value As String)
                _tooltip = value
                Me.Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Number of places the "n" format uses in the Value setter for non-decimal fields;
        ''' RefreshUI sets it to 0 for Numeric fields.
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


        ''' <summary>
        ''' Selecting everything on entry lets the first keystroke replace the whole value.
        ''' </summary>
        Protected Sub MyBase_Enter(sender As Object, e As EventArgs) Handles Me.Enter
            Me.SelectAll()
        End Sub
        Private Sub Me_Changed() Handles Me.TextChanged
            Try

            Catch ex As System.Exception
                Throw ex
            End Try

        End Sub

        ''' <summary>
        ''' Returns early once a descriptor is stored, so DecimalDigits is adjusted only on the
        ''' first resolution. A missing manager with a filled ACTField throws, and the exception is
        ''' logged with the field name.
        ''' </summary>
        Private Sub RefreshUI(sender As Object)
            Try

                If Not ACTFieldDescriptor Is Nothing Then
                    Exit Sub

                End If

                If EntityManager Is Nothing Then
                    If ACTField = String.Empty Then
                        Exit Sub
                    End If
                    Throw New Exception("Entity Manager name can not be blank: RefreshUI")
                End If


                Me.ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(Me.ACTField, Me.EntityManager)

                If Not ACTFieldDescriptor Is Nothing Then
                    SetAttributes.ck(Me.HostFramework, Me, ACTFieldDescriptor, EntityManager, EntityDescriptor)
                    ' DecimalDigits 0 makes the Value setter show 1234 as "1,234" under en-US
                    ' instead of "1,234.00".
                    If CType(ACTFieldDescriptor, MutableEntityFieldDescriptor).ACTFieldType = FieldDataType.Numeric Then Me.DecimalDigits = 0
                    SetVisibleControls()

                Else
                    ' Unresolved fields are hidden and disabled unless the alias starts,
                    ' case-sensitively, with "ACTIVITY " or "TBL_ACTIVITY ".
                    If Not ACTField.StartsWith("ACTIVITY ") And Not ACTField.StartsWith("TBL_ACTIVITY ") Then
                        Me.Enabled = False
                        Me.Visible = False

                    End If

                End If

            Catch ex As Exception
                LogError.Write(ex, "RefreshUI: ACTFIELD:" + Me.ACTField)
            End Try
        End Sub

        Private Sub EntityChanged(sender As Object, e As System.EventArgs)

            RefreshUI(sender)

        End Sub

        ''' <summary>
        ''' The clipboard shortcuts act on key release, and Modifiers must equal Control exactly, so
        ''' Ctrl+Shift+V does not match.
        ''' </summary>
        Private Sub Text_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
            Try

                ' In the designer no clipboard handling runs; Exit Try leaves the block at once.
                If Me.DesignMode Then
                    e.Handled = True
                    Exit Try
                End If

                ' Paste replaces the whole text, not just the selection, with the clipboard text
                ' passed through Utilities.Strings.StripNonNumeric, then moves the caret to the
                ' end.
                If e.KeyCode = System.Windows.Forms.Keys.V And e.Modifiers = Keys.Control Then

                    Me.Text = Utilities.Strings.StripNonNumeric(System.Windows.Forms.Clipboard.GetText())
                    Me.SelectionStart = Me.Text.Length

                    e.Handled = True

                End If

                If e.KeyCode = System.Windows.Forms.Keys.C And e.Modifiers = Keys.Control Then

                    ' Clipboard.SetText throws on an empty string, so nothing is copied when no
                    ' text is selected.
                    If Not Me.SelectedText = String.Empty Then
                        System.Windows.Forms.Clipboard.SetText(Me.SelectedText)

                    End If
                    e.Handled = True
                End If

                If e.KeyCode = System.Windows.Forms.Keys.X And e.Modifiers = Keys.Control Then

                    If Not Me.SelectedText = String.Empty Then
                        System.Windows.Forms.Clipboard.SetText(Me.SelectedText)
                    End If
                    ' Setting Text resets the caret, so the selection start is saved and restored.
                    ' With "12345" and two characters selected from index 1, the text becomes
                    ' "145" and the caret sits at 1.
                    Dim selidx = Me.SelectionStart

                    If Not Me.SelectedText.Length = 0 Then
                        Me.Text = Me.Text.Remove(Me.SelectionStart, Me.SelectionLength)

                    End If
                    Me.SelectionStart = selidx

                    e.Handled = True
                End If



            Catch ex As System.Exception
                LogError.Write(ex, "Text_KeyUp")
            End Try

        End Sub

    End Class
End Namespace
