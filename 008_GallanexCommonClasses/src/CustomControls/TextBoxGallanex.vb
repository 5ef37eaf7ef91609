' Provides a masked text box that turns its text into a chosen numeric type and binds to a field
' of an Act custom sub-entity. Assigning EntityManager, or a current-item change on the attached
' BindingSource, runs RefreshUI. RefreshUI resolves the field descriptor from the ACTField alias,
' then fills the text through SetAttributes.SetText, or hides the box when the alias does not
' resolve. SetErrorProvider shows a blinking "Field can not be empty." icon for fields that
' disallow empty values. It runs when Value or ValueType is set and HostFramework,
' EntityDescriptor and ACTFieldDescriptor are all present. HostFramework, EntityDescriptor,
' EntityName and ACTField should be set before EntityManager, because its setter reads them at
' once.
Option Explicit On

Imports System.ComponentModel
Imports Act.Framework
Imports Act.Framework.ActEntities
Imports Act.Framework.CustomEntities
Imports System.Design
Imports Act.Framework.Database
Imports bcParser
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraSpellChecker
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Views

Namespace CustomControls

    <System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.TextBox))> _
    Public Class TextBoxGallanex
        Inherits MaskedTextBox

        ''' <summary>
        ''' Picks which parser the Value getter uses. AllValues and any number outside 1 to 11 fall
        ''' to Case Else, so Value returns Nothing for them.
        ''' </summary>
        Public Enum ValueTypes As Integer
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
            ' Views' frmNextNumberEdit names it and no folder declares it: a text of any value (no numeric type).
            AllValues = 12
        End Enum

        ''' <summary>
        ''' Defaults to _Decimal, so a box whose ValueType was never set returns Decimal values from
        ''' Value.
        ''' </summary>
        Private _ValueType As ValueTypes = ValueTypes._Decimal

        ''' <summary>
        ''' Compared against "CONTACT" in the EntityManager setter, where that name forces a refresh
        ''' even when the manager is Nothing.
        ''' </summary>
        Private _EntityName As String = String.Empty
        ''' <summary>
        ''' Always returns "Text", the name of the inherited property that holds the control's
        ''' content. It is hidden from the Properties window.
        ''' </summary>
        <Browsable(False)> _
        Public ReadOnly Property ACTPropertyName() As String
            Get
                Return "Text"
            End Get
        End Property

        ''' <summary>
        ''' Callers must handle three outcomes. A number comes back when the text parses.
        ''' DBNull.Value comes back for the first six types when parsing fails. Nothing comes back
        ''' for empty text, for AllValues, and for a failed conversion in the last five types. For
        ''' example, "70000" with _Int16 fails Short.TryParse and gives DBNull. The same text with
        ''' _UInt16 makes Convert.ToUInt16 throw OverflowException, which the Catch turns into
        ''' Nothing.
        ''' </summary>
        Public Property Value() As Object
            Get
                ' Empty text skips the Select and yields Nothing, not DBNull.
                If Me.Text <> String.Empty Then
                    Try
                        Dim byteValue As Byte
                        Dim decimalValue As Decimal
                        Dim doubleValue As Double
                        Dim shortValue As Short
                        Dim intValue As Integer
                        Dim longValue As Long

                        ' TryParse and Convert both read the text with the current culture. So
                        ' "12.50" with _Decimal gives 12.50D where "." is the decimal separator,
                        ' and "abc" gives DBNull.
                        Select Case ValueType
                            Case ValueTypes._Byte
                                If String.IsNullOrEmpty(Me.Text) Then
                                    Return DBNull.Value
                                End If
                                ' TryParse only decides whether to convert. The returned number
                                ' comes from a second conversion of the same text, not from
                                ' byteValue. The five cases below follow the same pattern.
                                byteValue = 0
                                If Byte.TryParse(Me.Text, byteValue) Then
                                    Return Convert.ToByte(Me.Text)
                                End If
                                Return DBNull.Value

                            Case ValueTypes._Decimal
                                If String.IsNullOrEmpty(Me.Text) Then
                                    Return DBNull.Value
                                End If
                                decimalValue = Decimal.Zero
                                If Decimal.TryParse(Me.Text, decimalValue) Then
                                    Return Convert.ToDecimal(Me.Text)
                                End If
                                Return DBNull.Value

                            Case ValueTypes._Double
                                If String.IsNullOrEmpty(Me.Text) Then
                                    Return DBNull.Value
                                End If
                                doubleValue = 0
                                If Double.TryParse(Me.Text, doubleValue) Then
                                    Return Convert.ToDouble(Me.Text)
                                End If
                                Return DBNull.Value

                            Case ValueTypes._Int16
                                If String.IsNullOrEmpty(Me.Text) Then
                                    Return DBNull.Value
                                End If
                                shortValue = 0
                                If Short.TryParse(Me.Text, shortValue) Then
                                    Return Convert.ToInt16(Me.Text)
                                End If
                                Return DBNull.Value

                            Case ValueTypes._Int32
                                If String.IsNullOrEmpty(Me.Text) Then
                                    Return DBNull.Value
                                End If
                                intValue = 0
                                If Integer.TryParse(Me.Text, intValue) Then
                                    Return Convert.ToInt32(Me.Text)
                                End If
                                Return DBNull.Value

                            Case ValueTypes._Int64
                                If String.IsNullOrEmpty(Me.Text) Then
                                    Return DBNull.Value
                                End If
                                longValue = 0L
                                If Long.TryParse(Me.Text, longValue) Then
                                    Return Convert.ToInt64(Me.Text)
                                End If
                                Return DBNull.Value

                            ' These five types have no TryParse check. Text that is not a number
                            ' or does not fit throws, and the Catch returns Nothing. For example,
                            ' "-1" with _UInt32 throws OverflowException and ends as Nothing.
                            Case ValueTypes._SByte
                                Return Convert.ToSByte(Me.Text)
                            Case ValueTypes._Single
                                Return Convert.ToSingle(Me.Text)
                            Case ValueTypes._UInt16
                                Return Convert.ToUInt16(Me.Text)
                            Case ValueTypes._UInt32
                                Return Convert.ToUInt32(Me.Text)
                            Case ValueTypes._UInt64
                                Return Convert.ToUInt64(Me.Text)
                            ' AllValues lands here, so a box set to accept any text never yields a
                            ' typed value.
                            Case Else
                                Return Nothing
                        End Select
                    Catch ex As Exception
                        Return Nothing
                    End Try
                End If
                Return Nothing
            End Get
            Set(ByVal value As Object)
                ' Assigning Nothing leaves the text unchanged. DBNull.Value.ToString() is an empty
                ' string, so assigning DBNull clears the box.
                If value IsNot Nothing Then
                    Me.Text = value.ToString()
                End If
                ' Before binding is complete, setting Value never shows or clears the error icon.
                If HostFramework IsNot Nothing And EntityDescriptor IsNot Nothing And ACTFieldDescriptor IsNot Nothing Then
                    SetErrorProvider()
                End If
            End Set
        End Property

        Public Property ValueType() As ValueTypes
            Get
                Return _ValueType
            End Get
            Set(ByVal value As ValueTypes)
                ' Changing the type does not re-read or reformat the text. It only repeats the
                ' emptiness check when the box is bound.
                _ValueType = value
                If HostFramework IsNot Nothing And EntityDescriptor IsNot Nothing And ACTFieldDescriptor IsNot Nothing Then
                    SetErrorProvider()
                End If
            End Set
        End Property

        Private _EntityDescriptor As CustomEntityDescriptor 'Added EntityDescriptor
        Private _EntityBindingSource As BindingSource
        Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) 'Added EntityManager
        Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
        Private _EntityIcon As System.Drawing.Icon
        Private _EntityBitMap As System.Drawing.Bitmap

        ''' <summary>
        ''' Passed to the descriptor lookup in SetErrorProvider and to SetAttributes.SetText in
        ''' RefreshUI.
        ''' </summary>
        Private _HostFramework As ActFramework
        ''' <summary>
        ''' Built once, on the first focus loss after ACTFieldDescriptor is set.
        ''' </summary>
        Private _FieldDescriptor As FieldDescriptor

        ''' <summary>
        ''' Cached after the first lookup that returns a descriptor. A later change of
        ''' ACTFieldDescriptor does not replace it.
        ''' </summary>
        Private _CustomFieldDescriptor As FieldDescriptor
        ''' <summary>
        ''' Created in the constructor and owned by this control, which is the only control it
        ''' marks.
        ''' </summary>
        Private _ErrorProvider As ErrorProvider

        ''' <summary>
        ''' Alias that RefreshUI resolves through the entity manager.
        ''' </summary>
        Private _ACTField As String = String.Empty
        Private _ACTFieldDescriptor As CustomEntityFieldDescriptor
        Private _ACTFieldType As FieldDataType = FieldDataType.String
        Private _ACTBindable As Boolean = True
        Private _ACTisRemovable As Boolean = True

        Private _ACTSecurity As String = String.Empty

        Private _SpellCheckMode As SpellCheckMode = SpellCheckMode.OnDemand
        Private imgNotEnabled As Bitmap = Nothing
        Private imgNotVisible As Bitmap = Nothing
        Private _isEnabled As Boolean = True
        Private _isVisible As Boolean = True
        Private _tooltip As String = String.Empty
        Private _SelectFieldOnEntry As Object = False

        ''' <summary>
        ''' PromptChar is a space, so unfilled mask positions show as blanks. The error icon sits at
        ''' the middle right and blinks once a second for as long as an error text is set.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.PromptChar = " "c

            'ErrorProvider
            Me._ErrorProvider = New ErrorProvider
            Me._ErrorProvider.SetIconAlignment(Me, System.Windows.Forms.ErrorIconAlignment.MiddleRight)
            Me._ErrorProvider.BlinkRate = 1000
            Me._ErrorProvider.BlinkStyle = ErrorBlinkStyle.AlwaysBlink

        End Sub

        Private Sub SetVisibleControls()
        End Sub

        <Browsable(False)> _
        Public Property HostFramework() As ActFramework
            Get
                Return _HostFramework
            End Get
            Set(ByVal value As ActFramework)
                ' Clearing the framework detaches EntityChanged from the binding source. Later
                ' item changes then stop calling RefreshUI. Setting a framework again does not
                ' re-attach the handler; EntityBindingSource must be assigned again for that.
                _HostFramework = value
                If value Is Nothing And _EntityBindingSource IsNot Nothing Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            End Set
        End Property

        ''' <summary>
        ''' Chosen in the designer through the converter. At run time it is read only by the
        ''' EntityManager setter.
        ''' </summary>
        <TypeConverter(GetType(ACTTableTypeConverterWithEntity))> _
        <Category("ACT!")> _
        <Browsable(True)> _
        Public Property EntityName() As String
            Get
                Return _EntityName
            End Get
            Set(ByVal value As String)
                _EntityName = value
            End Set
        End Property

        <Browsable(True)> Public Property EntityDescriptor() As CustomEntityDescriptor
            Get
                Return _EntityDescriptor
            End Get
            Set(ByVal value As CustomEntityDescriptor)
                _EntityDescriptor = value
            End Set
        End Property

        <Browsable(False)> _
        Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex) 'Adding an EntityManager
            Get
                Return _EntityManager
            End Get
            Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
                ' RefreshUI runs right away. For "CONTACT" it also runs when the manager is
                ' Nothing. With a non-empty ACTField that path throws inside RefreshUI, and the
                ' exception is logged rather than passed to the caller. For other entities,
                ' assigning Nothing only stores it.
                _EntityManager = value

                Select Case EntityName
                    Case "CONTACT"
                        Me.RefreshUI(Nothing)

                    Case Else
                        If value IsNot Nothing Then
                            Me.RefreshUI(Nothing)
                        End If
                End Select
            End Set
        End Property

        <Browsable(False)> _
        Public Property EntityBindingSource() As BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(ByVal value As BindingSource)
                ' The handler comes off the old source first, so a replaced source no longer
                ' refreshes this box. On the new source the handler is removed before it is added,
                ' so assigning the same source twice still attaches it once.
                If _EntityBindingSource IsNot Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                _EntityBindingSource = value
                If value IsNot Nothing Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                    AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                ElseIf _EntityBindingSource IsNot Nothing Then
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
                ' Reads EntityDescriptor with no check, so the descriptor must be assigned before
                ' this is read.
                Return EntityDescriptor.DisplayName
            End Get
        End Property

        <Browsable(False)> _
        Public Property EntityIcon() As System.Drawing.Icon
            Get
                Return _EntityIcon
            End Get
            Set(ByVal value As System.Drawing.Icon)
                _EntityIcon = value
            End Set
        End Property

        <Browsable(False)> _
        Public Property EntityBitMap() As System.Drawing.Bitmap
            Get
                Return _EntityBitMap
            End Get
            Set(ByVal value As System.Drawing.Bitmap)
                _EntityBitMap = value
            End Set
        End Property

        <Category("ACT!")> _
        <Browsable(True)> _
            <TypeConverter(GetType(ACTCustomTableFieldList))> _
            <Description("Set the ACT! field to bind to")> Public Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal value As String)
                _ACTField = value
            End Set
        End Property

        <Category("ACT!")> _
        <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
                <Description("The users and/or teams which have privileges to this feild")> _
         <Browsable(True)> Public Property ACTSecurity() As String
            Get
                Return _ACTSecurity
            End Get
            Set(ByVal value As String)
                _ACTSecurity = value
            End Set
        End Property

        ''' <summary>
        ''' Once this holds a descriptor, RefreshUI does nothing. Assigning it directly therefore
        ''' skips SetAttributes.SetText, and later item changes never refill the text.
        ''' </summary>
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

        ''' <summary>
        ''' Only stores the mode. DefaultValue keeps the designer from writing OnDemand into the
        ''' form's code.
        ''' </summary>
        <DefaultValue(DevExpress.XtraSpellChecker.SpellCheckMode.OnDemand)> _
        <Browsable(True)> <Category("Custom")> _
        Public Shadows Property SpellCheckMode As SpellCheckMode
            Get
                Return _SpellCheckMode
            End Get
            Set(val As SpellCheckMode)
                _SpellCheckMode = val
            End Set
        End Property

        <Browsable(False)> _
        <Description("Is this control bindable to an ACT! field ")> Public Property ACTBindable() As Boolean
            Get
                Return _ACTBindable
            End Get
            Set(ByVal value As Boolean)
                _ACTBindable = value
            End Set
        End Property

        <Browsable(False)> _
        <Category("ACT!")> _
        <Description("Can the end-user remove this control from the form.")> _
        <DefaultValue(True)> _
        <TypeConverter(GetType(DesignerTypeConverter))> Public Property ACTisRemovable() As String
            Get
                Return _ACTisRemovable
            End Get
            Set(ByVal value As String)
                _ACTisRemovable = value
            End Set
        End Property

        <Browsable(False)> _
        Public Shadows Property FieldDescriptor() As CustomEntityFieldDescriptor 'Get and Set the Sub Entiy's field descriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal value As CustomEntityFieldDescriptor)
            End Set
        End Property

        ''' <summary>
        ''' Changes only the back colour and repaints. The inherited Enabled state is untouched, so
        ''' the box still accepts input when this is False.
        ''' </summary>
        <Browsable(False)> _
        Public Shadows Property isEnabled() As Boolean
            Get
                Return _isEnabled
            End Get
            Set(ByVal value As Boolean)
                _isEnabled = value
                If value = False Then
                    ' The disabled look copies the parent's back colour, or the inherited
                    ' default when there is no parent yet.
                    If Me.Parent Is Nothing Then MyBase.ResetBackColor() Else MyBase.BackColor = Me.Parent.BackColor
                Else
                    ' An enabled look is always white, whatever BackColor the designer assigned.
                    MyBase.BackColor = Color.White
                End If
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Stores the flag and repaints; the inherited Visible property is not changed.
        ''' </summary>
        <Browsable(False)> _
        Public Shadows Property isVisible() As Boolean
            Get
                Return _isVisible
            End Get
            Set(ByVal value As Boolean)
                _isVisible = value
                Invalidate()
            End Set
        End Property

        <Browsable(True)> <Category("Custom")> _
        Public Shadows Property Tooltip() As String
            Get
                Return _tooltip
            End Get
            Set(ByVal val As String)
                _tooltip = val
                Invalidate()
            End Set
        End Property

        <DefaultValue(False)> _
        <Browsable(True)> _
        <Category("Custom")> _
        Public Shadows Property SelectFieldOnEntry() As Boolean
            Get
                Return _SelectFieldOnEntry
            End Get
            Set(ByVal val As Boolean)
                _SelectFieldOnEntry = val
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Builds _FieldDescriptor once from the bound field's display name, the entity descriptor
        ''' and the field type. Any exception is logged and swallowed, so leaving the box never
        ''' fails because of binding.
        ''' </summary>
        Private Sub TextBoxGallanex_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus
            Try
                If Me.ACTFieldDescriptor IsNot Nothing Then 'Bind here
                    'Issue of the FieldDescriptor not being present
                    If _FieldDescriptor Is Nothing Then
                        If Me.ACTFieldDescriptor.ACTFieldType = FieldDataType.Memo Then
                            _FieldDescriptor = New Database.FieldDescriptor(Me.ACTFieldDescriptor.DisplayName, Me.ACTFieldDescriptor.DisplayName, Me.EntityDescriptor, FieldDataType.Memo)
                        Else
                            _FieldDescriptor = New Database.FieldDescriptor(Me.ACTFieldDescriptor.DisplayName, Me.ACTFieldDescriptor.DisplayName, Me.EntityDescriptor, Me.ACTFieldDescriptor.ACTFieldType)
                        End If

                    End If
                    ' On focus loss, the empty-field check runs only inside
                    ' frmSubEntityItemEditGallanex. On other forms the error icon changes only
                    ' through Value and ValueType.
                    If TypeOf Me.FindForm() Is frmSubEntityItemEditGallanex Then
                        SetErrorProvider()
                    End If

                End If
            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "TextBoxGallanex_LostFocus")
            End Try
        End Sub

        ''' <summary>
        ''' The icon is cleared first, so a filled field loses a stale error. If the descriptor
        ''' lookup returns Nothing, no icon is shown, and the lookup is tried again on the next
        ''' call. Exceptions are logged under the method's name rather than raised.
        ''' </summary>
        Private Sub SetErrorProvider()
            Try
                'Reset the validation notice
                Me._ErrorProvider.SetError(Me, String.Empty)

                'Setting the ACT Field Descriptor Object
                If Me._CustomFieldDescriptor Is Nothing Then
                    Me._CustomFieldDescriptor = CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor(Me.HostFramework, Me.EntityDescriptor, Me.ACTFieldDescriptor)
                End If

                If Me._CustomFieldDescriptor IsNot Nothing Then
                    ' Text is trimmed, so whitespace-only text counts as empty; the mask's literals
                    ' (the "/" of a date) don't count. A field that allows empty values never shows
                    ' the icon.
                    If Me._CustomFieldDescriptor.AllowEmpty = False And If(Me.MaskedTextProvider Is Nothing, Me.Text, Me.MaskedTextProvider.ToString(False, False)).Trim = "" Then
                        Me._ErrorProvider.SetError(Me, "Field can not be empty.")
                    End If
                End If


            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "TextBoxGallanex_SetErrorProvider")
            End Try
        End Sub

#Region "Changes"
        Private Sub Me_Validating() Handles Me.Validating
            Dim String_Test As String = ""
        End Sub
        Private Sub Me_Validated() Handles Me.Validated
            Dim String_Test As String = ""
        End Sub
        Private Sub Me_Changed() Handles Me.TextChanged
            Try
            Catch ex As Exception
                Throw ex
            End Try
        End Sub
#End Region

        ''' <summary>
        ''' Resolves the binding only while ACTFieldDescriptor is Nothing, so the lookup and text
        ''' fill happen once. With no manager and no alias it returns quietly. With no manager but
        ''' an alias it throws, and the Catch logs the alias. With a manager, a found descriptor
        ''' fills the text. A missing one disables and hides the box unless the alias is an activity
        ''' field. For example, an unresolved "ACTIVITY TYPE" stays visible and enabled. The sender
        ''' argument is not used.
        ''' </summary>
        Private Sub RefreshUI(ByVal sender As Object)
            Try
                If Me.ACTFieldDescriptor Is Nothing Then
                    If Me.EntityManager Is Nothing Then
                        If Me.ACTField = String.Empty Then
                            Exit Sub
                        Else
                            Throw New Exception("Entity Manager name can not be blank: RefreshUI")
                        End If
                    Else
                        Me.ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(Me.ACTField, Me.EntityManager)

                        If Me.ACTFieldDescriptor IsNot Nothing Then
                            SetAttributes.SetText(Me.HostFramework, Me, Me.ACTFieldDescriptor, Me.EntityManager, Me.EntityDescriptor)
                            SetVisibleControls()
                        Else
                            If Me.ACTField.StartsWith("ACTIVITY ") = False And Me.ACTField.StartsWith("TBL_ACTIVITY ") = False Then
                                Me.Enabled = False
                                Me.Visible = False
                            End If
                        End If

                    End If
                End If

            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "RefreshUI: ACTFIELD:" & Me.ACTField)
            End Try

        End Sub

        ''' <summary>
        ''' Attached to the binding source's CurrentItemChanged. After the first successful resolve,
        ''' later item changes reach RefreshUI but change nothing.
        ''' </summary>
        Private Sub EntityChanged(ByVal sender As Object, ByVal e As System.EventArgs)
            RefreshUI(sender)
        End Sub

        ''' <summary>
        ''' In design mode it returns at once, so the designer's own selection is left alone.
        ''' Otherwise the whole text is selected on entry, or the caret is placed after the last
        ''' character.
        ''' </summary>
        Private Sub maskedTextBox1_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Enter
            If DesignMode Then
                Return
            End If
            Me.Focus()

            'Set focus only if Me.DesignMode = False
            If (Me.SelectFieldOnEntry) Then
                Me.SelectionStart = 0
                Me.SelectionLength = Me.Text.Length
            Else
                Me.SelectionStart = Me.Text.Length
            End If
        End Sub

        ''' <summary>
        ''' A click moves the caret, so select-all is applied again on mouse-up to keep the whole
        ''' field selected. Otherwise the clicked position is kept, but never past the end of Text.
        ''' </summary>
        Private Sub maskedTextBox1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
            If DesignMode Then
                Return
            End If
            Me.Focus()

            If Me.SelectFieldOnEntry Then
                Me.SelectionStart = 0
                Me.SelectionLength = Me.Text.Length
            Else ' keep the insertion point where the user clicks unless it happens to be outside of the text

                If Me.SelectionStart > Me.Text.Length Then
                    Me.SelectionStart = Me.Text.Length

                End If

            End If
        End Sub

        ''' <summary>
        ''' Selects all text on a double-click, whether or not SelectFieldOnEntry is set.
        ''' </summary>
        Private Sub maskedTextBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DoubleClick
            If DesignMode Then
                Return
            End If
            Me.Focus()
            Me.SelectionStart = 0
            Me.SelectionLength = Me.Text.Length

        End Sub

        ''' <summary>
        ''' Runs when the key is released. In design mode the key is marked handled and nothing else
        ''' happens. Each shortcut needs Control as the only modifier.
        ''' </summary>
        Private Sub Text_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
            Try
                'Fix to copy, paste or cut
                If DesignMode Then
                    e.Handled = True
                    Return
                End If

                ' Modifiers must be exactly Control, so Ctrl+Shift+V does not match. The box has
                ' already pasted at the caret, replacing any selection, so the text is left as it
                ' is.
                If e.KeyCode = System.Windows.Forms.Keys.V And e.Modifiers = System.Windows.Forms.Keys.Control Then
                    e.Handled = True
                End If

                If e.KeyCode = System.Windows.Forms.Keys.C And e.Modifiers = System.Windows.Forms.Keys.Control Then
                    ' Clipboard.SetText rejects an empty string, so an empty selection leaves the
                    ' clipboard as it was.
                    If Me.SelectedText <> String.Empty Then
                        Clipboard.SetText(Me.SelectedText)
                    End If
                    e.Handled = True
                End If

                If e.KeyCode = System.Windows.Forms.Keys.X And e.Modifiers = System.Windows.Forms.Keys.Control Then
                    If Me.SelectedText <> String.Empty Then
                        Clipboard.SetText(Me.SelectedText)
                    End If
                    ' Keeps the selection start because assigning Text moves the caret. For
                    ' example, with "abcdef" and "cd" selected (start 2, length 2), the clipboard
                    ' gets "cd", the text becomes "abef" and the caret returns to 2.
                    Dim _startIndex As Integer = Me.SelectionStart

                    If Me.SelectedText.Length <> 0 Then
                        Me.Text = Me.Text.Remove(Me.SelectionStart, Me.SelectionLength)
                    End If
                    Me.SelectionStart = _startIndex
                    e.Handled = True
                End If


            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "Text_KeyUp")
            End Try

        End Sub

    End Class

End Namespace
