' Provides a multiline WinForms text box that binds to a field of an ACT! custom sub-entity, reads
' its text as a typed value, and flags required fields left empty. Setting EntityManager, or a
' change of the current item in EntityBindingSource, runs RefreshUI. RefreshUI resolves ACTField
' by alias into ACTFieldDescriptor once, then either applies the field's attributes or hides the
' box when no descriptor is found. SetErrorProvider combines that descriptor with HostFramework
' and EntityDescriptor to look up a field descriptor whose AllowEmpty rule drives the error icon;
' it runs on Value assignment and on losing focus inside an item-edit form. The Value getter
' converts Text according to ValueType, and KeyUp adds handling for copy and cut.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.Database
Imports DevExpress.XtraSpellChecker
Imports System.Collections.Generic
Imports Gallanex.Common.Utilities

Namespace CustomControls
    ''' <summary>
    ''' Inherits TextBox, so Text, selection and the base clipboard behaviour come from the standard
    ''' control; this class adds binding metadata, typed reading and empty-field validation.
    ''' </summary>
    <ToolboxBitmap(GetType(TextBox))> Public Class TextBoxMultiLineGallanex
        Inherits TextBox

        ''' <summary>
        ''' Selects how the Value getter parses Text; it defaults to _Decimal, so a box whose
        ''' ValueType is never set reads its text as a decimal.
        ''' </summary>
        Private _ValueType As ValueTypes = ValueTypes._Decimal
        ''' <summary>
        ''' Cache filled lazily by SetErrorProvider; once non-Nothing it is reused on every later
        ''' validation, even if ACTFieldDescriptor is replaced afterwards.
        ''' </summary>
        Private _CustomFieldDescriptor As FieldDescriptor
        ''' <summary>
        ''' Created in the constructor and owned by this control; SetErrorProvider sets or clears
        ''' its message for this box only.
        ''' </summary>
        Private _ErrorProvider As ErrorProvider

        ''' <summary>
        ''' Constant name of the property that carries the bound field's value, which for this
        ''' control is the box's Text.
        ''' </summary>
        <Browsable(False)> Public ReadOnly Property ACTPropertyName() As String
            Get
                Return "Text"
            End Get
        End Property

        ''' <summary>
        ''' Reads Text as the type chosen by ValueType. Empty text gives Nothing, not DBNull. For
        ''' _Byte through _Int64, text that fails TryParse gives DBNull.Value. For example, under a
        ''' culture using '.' as its decimal separator, "12.5" with _Int32 gives DBNull, while with
        ''' _Decimal it gives 12.5D.
        ''' </summary>
        Public Property Value() As Object
            Get
                ' Any exception thrown by the direct conversions below, such as a format or
                ' overflow error, is swallowed and Nothing is returned.
                Try
                    If Me.Text <> String.Empty Then
                        Select Case ValueType
                            Case ValueTypes._Byte
                                If String.IsNullOrEmpty(Me.Text) Then Return DBNull.Value
                                ' TryParse only tests the text; the returned value is produced by
                                ' Convert, which parses the same Text again with the current
                                ' culture.
                                If Byte.TryParse(Me.Text, 0) = True Then
                                    Return Convert.ToByte(Text)
                                Else
                                    Return DBNull.Value
                                End If

                            Case ValueTypes._Decimal
                                If String.IsNullOrEmpty(Me.Text) Then Return DBNull.Value
                                If Decimal.TryParse(Me.Text, 0) = True Then
                                    Return Convert.ToDecimal(Text)
                                Else
                                    Return DBNull.Value
                                End If

                            Case ValueTypes._Double
                                If String.IsNullOrEmpty(Me.Text) Then Return DBNull.Value
                                If Double.TryParse(Me.Text, 0) = True Then
                                    Return Convert.ToDouble(Text)
                                Else
                                    Return DBNull.Value
                                End If

                            Case ValueTypes._Int16
                                If String.IsNullOrEmpty(Me.Text) Then Return DBNull.Value
                                If Int16.TryParse(Me.Text, 0) = True Then
                                    Return Convert.ToInt16(Text)
                                Else
                                    Return DBNull.Value
                                End If

                            Case ValueTypes._Int32
                                If String.IsNullOrEmpty(Me.Text) Then Return DBNull.Value
                                If Int32.TryParse(Me.Text, 0) = True Then
                                    Return Convert.ToInt32(Text)
                                Else
                                    Return DBNull.Value
                                End If

                            Case ValueTypes._Int64
                                If String.IsNullOrEmpty(Me.Text) Then Return DBNull.Value
                                If Int64.TryParse(Me.Text, 0) = True Then
                                    Return Convert.ToInt64(Text)
                                Else
                                    Return DBNull.Value
                                End If

                            ' The remaining five types skip TryParse. Text that does not convert
                            ' throws, and the Catch turns that into Nothing rather than DBNull;
                            ' for example, "-1" with _UInt16 overflows and yields Nothing.
                            Case ValueTypes._SByte
                                Return Convert.ToSByte(Text)

                            Case ValueTypes._Single
                                Return Convert.ToSingle(Text)

                            Case ValueTypes._UInt16
                                Return Convert.ToUInt16(Text)

                            Case ValueTypes._UInt32
                                Return Convert.ToUInt32(Text)

                            Case ValueTypes._UInt64
                                Return Convert.ToUInt64(Text)
                        End Select

                    Else
                        Return Nothing
                    End If

                Catch ex As Exception
                    Return Nothing
                End Try

            End Get
            Set(ByVal value As Object)
                ' Assigning Nothing leaves Text unchanged; any other value is shown through its
                ' ToString.
                If value IsNot Nothing Then
                    Me.Text = value.ToString
                End If

                ' Validation needs the host framework, the entity descriptor and the field
                ' descriptor, because SetErrorProvider passes all three to the field-descriptor
                ' lookup.
                If HostFramework IsNot Nothing And EntityDescriptor IsNot Nothing And ACTFieldDescriptor IsNot Nothing Then
                    SetErrorProvider()
                End If
            End Set
        End Property

        ''' <summary>
        ''' Target types for Value; each member maps to one Select Case branch in the getter. The
        ''' members are numbered 1 to 11.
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

        Public Property ValueType() As ValueTypes
            Get
                Return _ValueType
            End Get
            Set(ByVal value As ValueTypes)
                _ValueType = value
            End Set
        End Property


        ''' <summary>
        ''' Initializes a new instance of the TextBoxMultiLineGallanex class.
        ''' </summary>
        Public Sub New()
            ' Multiline must be on for the Height below to take effect, since a single-line
            ' TextBox sizes its height to its font.
            Me.Multiline = True
            Me.ScrollBars = ScrollBars.Both
            Me.Height = 44
            Me.Width = 200

            ' The error icon sits at the middle right of this box and blinks every 1000 ms for as
            ' long as an error message is set.
            _ErrorProvider = New ErrorProvider()
            _ErrorProvider.SetIconAlignment(Me, ErrorIconAlignment.MiddleRight)
            _ErrorProvider.BlinkRate = 1000
            _ErrorProvider.BlinkStyle = ErrorBlinkStyle.AlwaysBlink
        End Sub

        Private Sub SetVisibleControls()

        End Sub


        Private _HostFramework As ActFramework
        ''' <summary>
        ''' Clearing the framework also detaches EntityChanged from the current binding source, so
        ''' later record moves no longer refresh this box; assigning a new framework does not
        ''' reattach it.
        ''' </summary>
        <Browsable(False)> Public Property HostFramework() As Act.Framework.ActFramework
            Get
                Return _HostFramework
            End Get
            Set(ByVal value As Act.Framework.ActFramework)
                _HostFramework = value

                If value Is Nothing And _EntityBindingSource IsNot Nothing Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            End Set
        End Property


#Region "EntityProperties"

        ''' <summary>
        ''' Holds the custom entity alias chosen in the designer's ACT! category, picked from the
        ''' list supplied by the type converter.
        ''' </summary>
        Private _EntityName As String = String.Empty
        ''' <summary>
        ''' ACT! CustomEntity Name/Alias string for CustomEntity
        ''' </summary>
        ''' <remarks></remarks>
        <Category("ACT!"), Browsable(True), TypeConverter(GetType(Classes.ACTTableTypeConverterWithEntity))> Public Property EntityName() As String
            Get
                Return _EntityName
            End Get
            Set(ByVal value As String)
                _EntityName = value
            End Set
        End Property

        Private _EntityDescriptor As CustomEntityDescriptor
        ''' <summary>
        ''' ACT! CustomEntityDescriptor for CustomEntity
        ''' </summary>
        ''' <remarks></remarks>
        <Browsable(True)> Public Property EntityDescriptor() As Act.Framework.CustomEntities.CustomEntityDescriptor
            Get
                Return _EntityDescriptor
            End Get
            Set(ByVal value As Act.Framework.CustomEntities.CustomEntityDescriptor)
                ' Passed both to SetAttributes in RefreshUI and to the field-descriptor lookup in
                ' SetErrorProvider, and read by EntityDisplayName.
                _EntityDescriptor = value
            End Set
        End Property

        Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
        ''' <summary>
        ''' Host CustomEntityManager. The general notion is that each ACT tab should host one manager. 
        ''' </summary>
        ''' <remarks></remarks>
        <Browsable(False)> Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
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

        Private _EntityBindingSource As BindingSource
        ''' <summary>
        ''' BindingSource whose current item changes refresh this control.
        ''' </summary>
        ''' <remarks></remarks>
        <Browsable(False)> Public Property EntityBindingSource() As BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(ByVal value As BindingSource)
                ' The handler is removed from the old source before it is replaced, and removed
                ' again from the new source before adding. This keeps EntityChanged attached at
                ' most once per source, even when the same source is assigned twice.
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

        Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
        ''' <summary>
        ''' List of CustomEntities hosted by this control.
        ''' </summary>
        ''' <remarks></remarks>
        <Browsable(False)> Public Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return _EntityList
            End Get
            Set(ByVal value As CustomEntityList(Of CustomSubEntityGallanex))
                _EntityList = value
            End Set
        End Property


        ''' <summary>
        ''' Display name of this CustomEntity (read only)
        ''' </summary>
        ''' <value>String of display name for the CustomEntity</value>
        ''' <returns>CustomEntityDescriptor.DisplayName</returns>
        <Browsable(False)> Public ReadOnly Property EntityDisplayName() As String
            Get
                ' Needs EntityDescriptor to be set; with Nothing, the access throws a
                ' NullReferenceException.
                Return EntityDescriptor.DisplayName
            End Get
        End Property

        Private _EntityIcon As Icon
        ''' <summary>
        ''' Get/set the CustomEntity Icon
        ''' </summary>
        ''' <value>An Icon object</value>
        ''' <returns>Icon for CustomEntity, else Nothing</returns>
        ''' <remarks></remarks>
        <Browsable(False)> Public Property EntityIcon() As Icon
            Get
                Return _EntityIcon
            End Get
            Set(ByVal value As Icon)
                _EntityIcon = value
            End Set
        End Property

#Region "EntityBitMap"
        Private _EntityBitMap As Bitmap
        ''' <summary>
        ''' Get/set the CustomEntity BitMap
        ''' </summary>
        ''' <value>An BitMap object</value>
        ''' <returns>BitMap for CustomEntity, else Nothing</returns>
        ''' <remarks></remarks>
        <Browsable(False)> Public Property EntityBitMap() As Bitmap
            Get
                Return _EntityBitMap
            End Get
            Set(ByVal value As Bitmap)
                _EntityBitMap = value
            End Set
        End Property
#End Region

#End Region
#Region "ACT Field Properties"

        Private _ACTField As String = String.Empty
        ''' <summary>
        ''' ACT! CustomEntity Field Name/Alias string for CustomEntity field as displayed here
        ''' </summary>
        ''' <remarks></remarks>
        <Browsable(True), TypeConverter(GetType(ACTCustomTableFieldList)), Category("ACT!"), Description("Set the ACT! field to bind to")> Public Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal value As String)
                _ACTField = value
            End Set
        End Property


        Private _ACTSecurity As String = String.Empty
        ''' <summary>
        ''' The users and/or teams which have privileges to this field
        ''' </summary>
        ''' <remarks></remarks>
        <Browsable(True), Category("ACT!"), Description("The users and/or teams which have privileges to this feild"), Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> Public Property ACTSecurity() As String
            Get
                Return _ACTSecurity
            End Get
            Set(ByVal value As String)
                _ACTSecurity = value
            End Set
        End Property


        Private _ACTFieldDescriptor As CustomEntityFieldDescriptor
        ''' <summary>
        ''' ACT! CustomEntityFieldDescriptor for CustomEntity field as displayed here
        ''' </summary>
        ''' <remarks></remarks>
        <Browsable(False)> Public Property ACTFieldDescriptor() As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal value As Act.Framework.CustomEntities.CustomEntityFieldDescriptor)
                _ACTFieldDescriptor = value
            End Set
        End Property


        Private _ACTFieldType As FieldDataType = FieldDataType.ftChar
        ''' <summary>
        ''' ACT native FieldType of field in CustomEntity
        ''' </summary>
        ''' <remarks></remarks>
        <Browsable(False)> Public Property ACTFieldType() As FieldDataType
            Get
                Return _ACTFieldType
            End Get
            Set(ByVal value As FieldDataType)
                _ACTFieldType = value
            End Set
        End Property

        ''' <summary>
        ''' Spell check mode
        ''' </summary>
        ''' <remarks></remarks>

        Private _SpellCheckMode As SpellCheckMode = DevExpress.XtraSpellChecker.SpellCheckMode.AsYouType
        ''' <summary>
        ''' Matches the DefaultValue attribute, so the designer writes this property to code only
        ''' when it differs from AsYouType.
        ''' </summary>
        <Browsable(True), DefaultValue(DevExpress.XtraSpellChecker.SpellCheckMode.AsYouType), Category("Custom")> Public Property SpellCheckMode() As SpellCheckMode
            Get
                Return _SpellCheckMode
            End Get
            Set(ByVal value As SpellCheckMode)
                _SpellCheckMode = value
            End Set
        End Property

        Private _ACTBindable As Boolean = True
        ''' <summary>
        ''' The control be bound to an ACT! CustomEntity field
        ''' </summary>
        ''' <remarks></remarks>
        <Browsable(False), Description("Is this control bindable to an ACT! field ")> Public Property ACTBindable() As Boolean
            Get
                Return _ACTBindable
            End Get
            Set(ByVal value As Boolean)
                _ACTBindable = value
            End Set
        End Property

        Private _ACTisRemovable As Boolean = True
        ''' <summary>
        ''' Is the control removeable by an end-user control mechanism.
        ''' </summary>
        ''' <remarks></remarks>
        <Browsable(False), DefaultValue(True), TypeConverter(GetType(DesignerTypeConverter)), Category("ACT!"), Description("Can the end-user remove this control from the form.")> Public Property ACTisRemovable() As String
            Get
                Return _ACTisRemovable
            End Get
            Set(ByVal value As String)
                _ACTisRemovable = value
            End Set
        End Property

        ''' <summary>
        ''' ACT! CustomEntity FieldDescriptor (not Schedule FieldDescriptor) for CustomEntity field as displayed here
        ''' </summary>
        ''' <remarks></remarks>
        <Browsable(False)> Public Property FieldDescriptor() As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal value As Act.Framework.CustomEntities.CustomEntityFieldDescriptor)
            End Set
        End Property

        Private imgNotEnabled As Bitmap = Nothing
        Private imgNotVisible As Bitmap = Nothing
        Private _isEnabled As Boolean = True
        <Browsable(False)> Public Property isEnabled() As Boolean
            Get
                Return _isEnabled
            End Get
            Set(ByVal value As Boolean)
                ' Disabling only recolours the box: it takes its parent's background, and Enabled
                ' is not touched, while re-enabling restores white. Setting False requires the
                ' control to have a Parent; otherwise reading Parent.BackColor throws.
                _isEnabled = value
                Dim backColorParent As Color
                If value = False Then
                    backColorParent = Me.Parent.BackColor
                    Me.BackColor = backColorParent
                Else
                    Me.BackColor = Color.White
                End If
                Me.Invalidate()
            End Set
        End Property
        Private _isVisible As Boolean = True
        <Browsable(False)> Public Property isVisible() As Boolean
            Get
                Return _isVisible
            End Get
            Set(ByVal value As Boolean)
                ' Only records the flag and repaints; the control's Visible property is not
                ' changed here.
                _isVisible = value
                Me.Invalidate()
            End Set
        End Property
        Private _tooltip As String = String.Empty
        <Browsable(True), Category("Custom")> Public Property Tooltip() As String
            Get
                Return _tooltip
            End Get
            Set(ByVal value As String)
                ' Stores the text and repaints; no ToolTip component is attached in this class.
                _tooltip = value
                Me.Invalidate()
            End Set
        End Property

#End Region


        ''' <summary>
        ''' Validates on focus loss only when the box sits on a frmSubEntityItemEditGallanex form;
        ''' on other forms, the error icon changes only through the Value setter.
        ''' </summary>
        Private Sub TextBoxMultiLineGallanex_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus
            Try
                Dim pp As Form = Me.FindForm
                If TypeOf pp Is frmSubEntityItemEditGallanex Then
                    SetErrorProvider()
                End If

            Catch ex As Exception
                LogError.Write(ex, "DropDownListGallanex_LostFocus")
            End Try

        End Sub

        Private Sub SetErrorProvider()
            Try
                ' Clears any previous message first, so a field that has since been filled loses
                ' its icon.
                _ErrorProvider.SetError(Me, String.Empty)

                ' The lookup result is cached in _CustomFieldDescriptor; if the lookup yields
                ' Nothing, it is tried again on the next call.
                If _CustomFieldDescriptor Is Nothing Then
                    _CustomFieldDescriptor = CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor(HostFramework, EntityDescriptor, ACTFieldDescriptor)
                End If

                If _CustomFieldDescriptor IsNot Nothing Then
                    ' Whitespace-only text counts as empty because of Trim; for example, "   " in
                    ' a field whose AllowEmpty is False shows the error.
                    If _CustomFieldDescriptor.AllowEmpty = False And Me.Text.Trim = "" Then
                        _ErrorProvider.SetError(Me, "Field can not be empty.")
                    End If
                End If

            Catch ex As Exception
                LogError.Write(ex, "TextBoxMultiLineGallanex_SetErrorProvider")
            End Try

        End Sub


        Private Sub Me_Changed() Handles Me.TextChanged
            Try

            Catch ex As Exception
                Throw ex
            End Try
        End Sub

#Region "EntityChanged"

        ''' <summary>
        ''' General function to RefreshUI information
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <remarks></remarks>
        Private Sub RefreshUI(ByVal sender As Object)
            Try
                ' A field descriptor that is already resolved ends the refresh, so the steps below
                ' run at most once successfully per descriptor.
                If ACTFieldDescriptor IsNot Nothing Then
                    Exit Sub
                End If

                ' Without a manager, an unbound box (empty ACTField) is left alone, while a bound
                ' box raises an exception that the Catch below logs instead of propagating.
                If EntityManager Is Nothing Then
                    If ACTField = String.Empty Then
                        Exit Sub
                    Else
                        Throw New Exception("Entity Manager name can not be blank: RefreshUI")
                    End If
                End If

                ' Resolves the alias through the manager; a found descriptor drives SetAttributes,
                ' which receives the framework, this box, the descriptor, the manager and the
                ' entity descriptor.
                ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(ACTField, EntityManager)
                If ACTFieldDescriptor IsNot Nothing Then
                    SetAttributes.SetAttributes(HostFramework, Me, ACTFieldDescriptor, EntityManager, EntityDescriptor)
                    SetVisibleControls()
                Else
                    ' An unresolved alias disables and hides the box, except for aliases starting
                    ' with "ACTIVITY " or "TBL_ACTIVITY ", which keep their current state.
                    If ACTField.StartsWith("ACTIVITY ") = False And ACTField.StartsWith("TBL_ACTIVITY ") = False Then
                        Me.Enabled = False
                        Me.Visible = False
                    End If
                End If

            Catch ex As Exception
                ' The log label carries the alias, so a failing binding can be traced back to its
                ' field.
                LogError.Write(ex, "RefreshUI: ACTFIELD:" + Me.ACTField)
            End Try
        End Sub

        ''' <summary>
        ''' Done when the CustomEntity Parent record changes (moves to a different record), or when new record created
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Private Sub EntityChanged(ByVal sender As Object, ByVal e As EventArgs)
            ' Subscribed to EntityBindingSource.CurrentItemChanged. After the first successful
            ' resolution, RefreshUI exits at once, so later record moves do not reapply the
            ' attributes.
            RefreshUI(sender)
        End Sub

#End Region

        Private Sub Text_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
            Try
                ' On the design surface, key handling is marked as handled and the clipboard code
                ' below does not run.
                If Me.DesignMode = True Then
                    e.Handled = True
                    Exit Sub
                End If

                ' Modifiers must equal Control exactly, so combinations such as Ctrl+Shift+V or
                ' Ctrl+Alt+C skip these branches.
                If e.KeyCode = Keys.V And e.Modifiers = Keys.Control Then
                    ' KeyUp runs after the keystroke: the box has already pasted the clipboard text
                    ' at the caret, replacing any selection, so the text is left as it is.
                    e.Handled = True
                End If

                If e.KeyCode = Keys.C And e.Modifiers = Keys.Control Then
                    ' Clipboard.SetText throws on an empty string, so copying with nothing
                    ' selected leaves the clipboard untouched.
                    If Me.SelectedText <> String.Empty Then
                        System.Windows.Forms.Clipboard.SetText(Me.SelectedText)
                    End If
                    e.Handled = True
                End If

                If e.KeyCode = Keys.X And e.Modifiers = Keys.Control Then
                    If Me.SelectedText <> String.Empty Then
                        System.Windows.Forms.Clipboard.SetText(Me.SelectedText)
                        ' Assigning Text resets the caret, so the start is saved and restored.
                        ' With "abcdef" and 3 characters selected from position 2, Text becomes
                        ' "abf" and the caret returns to position 2.
                        Dim i As Integer = Me.SelectionStart
                        Me.Text = Me.Text.Remove(Me.SelectionStart, Me.SelectionLength)
                        Me.SelectionStart = i
                    End If
                    e.Handled = True

                End If
            Catch ex As Exception
                ' Clipboard errors, such as the clipboard being held by another process, are
                ' logged instead of reaching the caller.
                LogError.Write(ex, "Text_KeyUp")
            End Try
        End Sub

    End Class
End Namespace
