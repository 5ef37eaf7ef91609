' Provides two WinForms controls that bind to a field of an ACT! custom sub-entity: a multi-line
' text box and a combo box that lists the framework's users. The text box converts its Text into
' the numeric type chosen by ValueType. Once a non-null EntityManager is assigned, it resolves its
' ACTField alias into a field descriptor, then either applies that field's attributes or hides
' itself. Its own ErrorProvider flags an empty required field when Value is set and when focus
' leaves the box on a frmSubEntityItemEditGallanex form. The combo box fills itself from
' HostFramework's users and selects the creator, last editor or record manager of the binding
' source's current record, and it writes manager picks back to that record. Both controls re-run
' RefreshUI whenever their BindingSource raises CurrentItemChanged, so HostFramework,
' EntityDescriptor, EntityBindingSource and ACTField should be set before EntityManager, because
' assigning EntityManager refreshes at once.
Imports System
Imports System.Math
Imports System.ComponentModel
Imports Act.Framework.CustomEntities
Imports Act.Framework.Security
Imports Act.Framework.MutableEntities
Imports System.Linq
Imports Act.Framework.Database
Imports Act.Framework

Imports Gallanex.Common.Utilities
Imports System.Windows.Forms
Imports Gallanex.Common.Classes.CustomControls

Namespace CustomControls

    ''' <summary>
    ''' The designer toolbox shows the standard TextBox icon for this control.
    ''' </summary>
    <System.Drawing.ToolboxBitmap(GetType(TextBox))> _
    Public Class TextBoxMultiLineGallanex
		Inherits TextBox

#Region "ValueProperty overhead"

#Region "Enum"
		''' <summary>
		''' ValueTypes chooses the type that Value converts Text into. Numbering starts at 1, so
		''' _Byte is 1 and _UInt64 is 11, and an unlisted value such as 0 reaches Case Else in Value
		''' and yields Nothing.
		''' </summary>
		Public Enum ValueTypes
			_Byte = 1
			_Decimal
			_Double
			_Int16
			_Int32
			_Int64
			_SByte
			_Single
			_UInt16
			_UInt32
			_UInt64
		End Enum


#End Region
		''' <summary>
		''' Names the property that holds the bound value. For this control it is the inherited
		''' Text, while ACTUsersDropDown reports "Value".
		''' </summary>
		<Browsable(False)>
		Public ReadOnly Property ACTPropertyName() As String
			Get
				Return "Text"
			End Get
		End Property


		''' <summary>
		''' Value has three kinds of result. It gives Nothing for empty Text, an unlisted ValueType
		''' or a conversion that throws. It gives DBNull.Value when a TryParse check fails for Byte,
		''' Decimal, Double, Int16, Int32 or Int64. Otherwise it gives the converted number, so with
		''' ValueType _Int32, "42" gives 42 and "4x" gives DBNull.Value.
		''' </summary>
		Public Property Value() As Object
			Get
				If Me.Text <> String.Empty Then
					Try
						Select Case Me.ValueType
							Case ValueTypes._Byte
								If String.IsNullOrEmpty(Me.Text) Then Return DBNull.Value
								' TryParse serves only as a validity check and its parsed result
								' is discarded, so Convert parses Text a second time. For example,
								' "300" is out of Byte range, so TryParse fails and DBNull.Value
								' is returned instead of an overflow.
								If Byte.TryParse(Me.Text, 0) Then
									Return Convert.ToByte(Me.Text)
								Else
									Return DBNull.Value
								End If
							Case ValueTypes._Decimal
								If String.IsNullOrEmpty(Me.Text) Then Return DBNull.Value
								If Decimal.TryParse(Me.Text, 0) Then
									Return Convert.ToDecimal(Me.Text)
								Else
									Return DBNull.Value
								End If
							Case ValueTypes._Double
								If String.IsNullOrEmpty(Me.Text) Then Return DBNull.Value
								If Double.TryParse(Me.Text, 0) Then
								Return Convert.ToDouble(Me.Text)
								Else
									Return DBNull.Value
								End If
							Case ValueTypes._Int16
								If String.IsNullOrEmpty(Me.Text) Then Return DBNull.Value
								If Int16.TryParse(Me.Text, 0) Then
								Return Convert.ToInt16(Me.Text)
								Else
									Return DBNull.Value
								End If
							Case ValueTypes._Int32
								If String.IsNullOrEmpty(Me.Text) Then Return DBNull.Value
								If Integer.TryParse(Me.Text, 0) Then
								Return Convert.ToInt32(Me.Text)
								Else
									Return DBNull.Value
								End If
							Case ValueTypes._Int64
								If String.IsNullOrEmpty(Me.Text) Then Return DBNull.Value
								If Int64.TryParse(Me.Text, 0) Then
								Return Convert.ToInt64(Me.Text)
								Else
									Return DBNull.Value
								End If
							' SByte, Single and the unsigned types have no TryParse check, so bad
							' or out-of-range text throws inside Convert and the Catch returns
							' Nothing rather than DBNull.Value. For example, ValueType _UInt16
							' with "-1" yields Nothing.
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
			Set(ByVal Value As Object)
                ' Assigning Nothing leaves Text as it was instead of clearing it. Any other value
                ' is stored as its ToString form, so DBNull.Value becomes an empty string.
                If Value IsNot Nothing Then
                    Me.Text = Value.ToString
                End If
                ' The required-field check runs only when the framework, entity descriptor and
                ' field descriptor are all present, because SetErrorProvider needs all three to
                ' look up the field's AllowEmpty setting.
                If Me.HostFramework IsNot Nothing And Me.EntityDescriptor IsNot Nothing And Me.ACTFieldDescriptor IsNot Nothing Then
                    Me.SetErrorProvider()

                End If
			End Set
		End Property

        ''' <summary>
        ''' Decimal is the default, so a box whose ValueType is never set parses its Text as
        ''' Decimal.
        ''' </summary>
        Private _ValueType As ValueTypes = ValueTypes._Decimal

        Public Property ValueType As ValueTypes
            Get
                Return _ValueType
            End Get
            Set(value As ValueTypes)
                _ValueType = value
            End Set
        End Property

#End Region

        Private _EntityName As String = String.Empty

		Private _EntityDescriptor As CustomEntityDescriptor
		Private _EntityBindingSource As BindingSource
		Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
		Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
		Private _EntityIcon As Icon
		Private _EntityBitMap As Bitmap
		Private _HostFramework As ActFramework

        ''' <summary>
        ''' The constructor sizes the box for a few lines with both scroll bars. It also creates the
        ''' control's own ErrorProvider, whose icon sits at the middle right and blinks once per
        ''' second (BlinkRate is in milliseconds) whenever an error text is set.
        ''' </summary>
        Public Sub New()
            Me.Multiline = True
            Me.ScrollBars = ScrollBars.Both
            Me.Height = 44
            Me.Width = 200
            _ErrorProvider = New ErrorProvider
            _ErrorProvider.SetIconAlignment(Me, ErrorIconAlignment.MiddleRight)
			_ErrorProvider.BlinkRate = 1000
			_ErrorProvider.BlinkStyle = ErrorBlinkStyle.AlwaysBlink

        End Sub

		Private Sub SetVisibleControls()

		End Sub

		<Browsable(False)>
		Public Property HostFramework As ActFramework
			Get
				Return _HostFramework
			End Get
			Set(value As ActFramework)
				' Clearing HostFramework also detaches EntityChanged from the binding source, so
				' the control stops refreshing on record changes. Assigning a non-null framework
				' later does not attach it again; only the EntityBindingSource setter does that.
				_HostFramework = value
				If value Is Nothing And _EntityBindingSource IsNot Nothing Then
					RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
				End If
			End Set
		End Property

		<Browsable(True), Category("ACT!"), TypeConverter(GetType(ACTTableTypeConverterWithEntity))>
		Public Property EntityName() As String
			Get
				Return _EntityName
			End Get
			Set(ByVal value As String)
				_EntityName = value
			End Set
		End Property

		<Browsable(True)>
		Public Property EntityDescriptor As CustomEntityDescriptor
			Get
				Return _EntityDescriptor
			End Get
			Set(value As CustomEntityDescriptor)
				_EntityDescriptor = value
			End Set
		End Property

		<Browsable(False)>
		Public Property EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
			Get
				Return _EntityManager
			End Get
			Set(value As CustomSubEntityManager(Of CustomSubEntityGallanex))
				' Assigning a non-null manager is what starts RefreshUI, so the alias lookup and
				' SetAttributes.ck see whatever framework, descriptor and ACTField are set at this
				' moment.
				_EntityManager = value
				If value IsNot Nothing Then
					Me.RefreshUI(Nothing)
				End If

			End Set
		End Property

		<Browsable(False)>
		Public Property EntityBindingSource() As BindingSource
			Get
				Return _EntityBindingSource

			End Get
			Set(value As BindingSource)
				' The handler is taken off the old source before the swap, so the control stops
				' following a source it no longer holds.
				If _EntityBindingSource IsNot Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
				_EntityBindingSource = value
				If value IsNot Nothing Then
					' Removing and then adding leaves exactly one EntityChanged subscription on
					' the new source, even when the same source is assigned again.
					RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
					AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
				Else
					If _EntityBindingSource IsNot Nothing Then
						RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
					End If
				End If
			End Set
		End Property


		<Browsable(False)>
		Public Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)
			Get
				Return _EntityList

			End Get
			Set(value As CustomEntityList(Of CustomSubEntityGallanex))
				_EntityList = value
			End Set
		End Property
		<Browsable(False)>
		Public ReadOnly Property EntityDisplayName As String
			Get
				' Reads EntityDescriptor directly, so EntityDescriptor must be set before this
				' property is read.
				Return Me.EntityDescriptor.DisplayName
			End Get
		End Property

		<Browsable(False)>
		Public Property EntityIcon() As Icon
			Get
				Return _EntityIcon

			End Get
			Set(value As Icon)
				_EntityIcon = value
			End Set
		End Property

		<Browsable(False)>
		Public Property EntityBitMap() As Bitmap
			Get
				Return _EntityBitMap

			End Get
			Set(value As Bitmap)
				_EntityBitMap = value
			End Set
		End Property


		''' <summary>
		''' Holds the alias that RefreshUI resolves through
		''' CustomSubEntity.GetFieldDescriptorByAlias. In the designer, its choices come from
		''' ACTCustomTableFieldList.
		''' </summary>
		<Category("ACT!"), Browsable(True)> _
		<Description("Set the ACT! field to bind to")> _
		<TypeConverter(GetType(ACTCustomTableFieldList))> _
		Public Property ACTField() As String
			Get
				Return _ACTField
			End Get
			Set(ByVal value As String)
				_ACTField = value

			End Set
		End Property
		Private _ACTField As String = String.Empty

		''' <summary>
		''' Only stored and returned in this class; the designer edits it through
		''' myFormPropertyEditor.
		''' </summary>
		<Category("ACT!"), Browsable(True)> _
		<Description("The users and/or teams which have privileges to this feild")> _
		<Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(Drawing.Design.UITypeEditor))> _
	Public Property ACTSecurity() As String
			Get
				Return _ACTSecurity
			End Get
			Set(ByVal value As String)
				_ACTSecurity = value
			End Set
		End Property
		Private _ACTSecurity As String = String.Empty

		''' <summary>
		''' RefreshUI fills this property. Once it is non-null, RefreshUI exits at its first check,
		''' so the alias is resolved at most once unless the property is cleared.
		''' </summary>
		<Browsable(False)>
		Public Property ACTFieldDescriptor() As CustomEntityFieldDescriptor
			Get
				Return _ACTFieldDescriptor

			End Get
			Set(value As CustomEntityFieldDescriptor)
				_ACTFieldDescriptor = value
			End Set
		End Property
		Private _ACTFieldDescriptor As CustomEntityFieldDescriptor

		<Browsable(False)>
		Public Property ACTFieldType() As FieldDataType
			Get
				Return _ACTFieldType

			End Get
			Set(value As FieldDataType)
				_ACTFieldType = value
			End Set
		End Property
		Private _ACTFieldType As FieldDataType = FieldDataType.AsString

#Region "Spell Check"
        ''' <summary>
        ''' The DefaultValue matches the field's initial AsYouType, so the designer writes this
        ''' property out only when it has been changed.
        ''' </summary>
        <DefaultValue(DevExpress.XtraSpellChecker.SpellCheckMode.AsYouType)>
        <Browsable(True)>
        <Category("Custom")>
        Public Property SpellCheckMode As DevExpress.XtraSpellChecker.SpellCheckMode
            Get
                Return _SpellCheckMode
            End Get
            Set(value As DevExpress.XtraSpellChecker.SpellCheckMode)
                _SpellCheckMode = value
            End Set
        End Property
        Private _SpellCheckMode As DevExpress.XtraSpellChecker.SpellCheckMode = DevExpress.XtraSpellChecker.SpellCheckMode.AsYouType
#End Region

        ''' <summary>
        ''' Settable here and True by default, whereas the combo box's ACTBindable is read-only and
        ''' always False.
        ''' </summary>
        <Browsable(False)>
		<Description("Is this control bindable to an ACT! field ")>
		Public Property ACTBindable() As Boolean
			Get
				Return _ACTBindable
			End Get
			Set(ByVal value As Boolean)
				_ACTBindable = value
			End Set
		End Property
		Private _ACTBindable As Boolean = True

		<Category("ACT!"), Browsable(False), DefaultValue(True), TypeConverter(GetType(DesignerTypeConverter))> _
	<Description("Can the end-user remove this control from the form.")> _
	Public Property ACTisRemovable() As String
			Get
				Return _ACTisRemovable
			End Get
			Set(ByVal value As String)
				_ACTisRemovable = value
			End Set
		End Property
		Private _ACTisRemovable As Boolean = True
		Private imgNotEnabled As Bitmap = Nothing
		Private imgNotVisible As Bitmap = Nothing

		''' <summary>
		''' Returns the same backing field as ACTFieldDescriptor.
		''' </summary>
		<Browsable(False)>
		Public Property FieldDescriptor() As CustomEntityFieldDescriptor
			Get
				Return _ACTFieldDescriptor

			End Get
			Set(value As CustomEntityFieldDescriptor)
			End Set
		End Property

		''' <summary>
		''' This flag is separate from Enabled: False paints the box in the parent's back color and
		''' True paints it white, and neither changes Enabled. Setting False reads Parent.BackColor,
		''' so the control must already have a parent.
		''' </summary>
		<Browsable(False)>
		Public Property isEnabled As Boolean
			Get
				Return _isEnabled
			End Get
			Set(value As Boolean)
				_isEnabled = value
				If value = False Then
					Me.BackColor = Me.Parent.BackColor
				Else
					Me.BackColor = Color.White
				End If
				Me.Invalidate()
			End Set
		End Property
		Private _isEnabled As Boolean = True

		''' <summary>
		''' Only records the flag and repaints; Visible itself is left as it is.
		''' </summary>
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
		Private _isVisible As Boolean = True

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
		Private _tooltip As String = String.Empty

        ''' <summary>
        ''' The control creates this ErrorProvider itself in the constructor and keeps it for its
        ''' whole life. _CustomFieldDescriptor caches the descriptor that SetErrorProvider looks up.
        ''' </summary>
        Private _ErrorProvider As ErrorProvider
        Private _CustomFieldDescriptor As FieldDescriptor

		Private Sub TextBoxMultiLineGallanex_LostFocus(sender As Object, e As EventArgs) Handles Me.LostFocus
			Try
                ' Leaving the control re-checks the required-field mark only when it sits on a
                ' frmSubEntityItemEditGallanex form.
                If TypeOf FindForm() Is frmSubEntityItemEditGallanex Then
                    Me.SetErrorProvider()
                End If

            Catch ex As Exception
                LogError.Write(ex, "DropDownListGallanex_LostFocus")
            End Try
        End Sub

        ''' <summary>
        ''' Clears any earlier message first, so a stale error disappears as soon as the field is
        ''' filled. For example, with AllowEmpty False, Text "  " trims to "" and shows "Field can
        ''' not be empty.", while "a" leaves no error. The descriptor lookup is cached, and it is
        ''' retried on the next call when it returns Nothing. Any exception is logged, and the error
        ''' stays cleared.
        ''' </summary>
        Private Sub SetErrorProvider()
            Try
                _ErrorProvider.SetError(Me, String.Empty)

                If _CustomFieldDescriptor Is Nothing Then
                    _CustomFieldDescriptor = CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor(HostFramework, EntityDescriptor, _ACTFieldDescriptor)
                End If

                    If _CustomFieldDescriptor IsNot Nothing Then
                    If _CustomFieldDescriptor.AllowEmpty = False And Text.Trim = "" Then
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

		''' <summary>
		''' Resolves the control's field and applies it to the control.
		''' </summary>
		Private Sub RefreshUI(ByVal sender As Object)
			Try
				' After the first successful lookup, later refreshes return here, so record
				' changes through EntityChanged do nothing more for this control.
				If Me.ACTFieldDescriptor IsNot Nothing Then
					Exit Sub
				End If

                ' A control with no ACTField is unbound and returns quietly. A bound control
                ' without a manager throws, and the Catch below logs the error.
                If Me.EntityManager Is Nothing Then
					If Me.ACTField = String.Empty Then
						Return
					Else
						Throw New Exception("Entity Manager name can not be blank: RefreshUI")
                    End If
                End If


                Me.ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(Me.ACTField, Me.EntityManager)

                If Me.ACTFieldDescriptor IsNot Nothing Then
                    SetAttributes.ck(Me.HostFramework, Me, Me.ACTFieldDescriptor, Me.EntityManager, Me.EntityDescriptor)
                    SetVisibleControls()
                Else
                    ' An alias that cannot be resolved disables and hides the control, except for
                    ' aliases that begin with "ACTIVITY " or "TBL_ACTIVITY ", which stay as they
                    ' are. For example, an unresolved "TBL_ACTIVITY NOTES" remains visible.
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
        ''' Runs on each CurrentItemChanged of the binding source and passes the source through as
        ''' the sender.
        ''' </summary>
        Private Sub EntityChanged(sender As Object, e As EventArgs)
			RefreshUI(sender)

		End Sub

		''' <summary>
		''' Handles clipboard keys on key release. Each check compares Modifiers with Keys.Control
		''' alone, so combinations such as Ctrl+Shift+C are not treated here.
		''' </summary>
		Private Sub Text_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
            Try
                ' In the designer, keys are marked handled and do nothing else.
                If DesignMode Then
                    e.Handled = True
                    Exit Sub
                End If

                'First, handle the CTRL+V situation.
                If e.KeyCode = Keys.V And e.Modifiers = Keys.Control Then
                    ' KeyUp runs after the keystroke: the box has already pasted the clipboard text
                    ' at the caret, replacing any selection, so the text is left as it is.
                    e.Handled = True
                End If

                'Second, handle the CTRL+C situation.
                If e.KeyCode = Keys.C And e.Modifiers = Keys.Control Then
                    ' Copies the selection to the clipboard, guarded against empty text in the
                    ' same way as Ctrl+X below.
                    If Me.SelectedText <> String.Empty Then
                        Clipboard.SetText(Me.SelectedText)
                    End If
                    e.Handled = True
                End If

                'Third, handle the CTRL+X situation.
                If e.KeyCode = Keys.X And e.Modifiers = Keys.Control Then
                    ' Clipboard.SetText throws on empty text, so nothing selected puts nothing on
                    ' the clipboard.
                    If Me.SelectedText <> String.Empty Then
                        Clipboard.SetText(Me.SelectedText)
                    End If
                    ' Assigning Text moves the caret to the start, so the selection start is saved
                    ' first. Text.Remove with SelectionLength drops whatever is still selected,
                    ' and a length of 0 leaves the text unchanged.
                    Dim lngSelectionStart As Integer = Me.SelectionStart
                    ' The caret then goes back to where the selection started.
                    Me.Text = Text.Remove(Me.SelectionStart, Me.SelectionLength)
                    Me.SelectionStart = lngSelectionStart
                    e.Handled = True
                End If
            Catch ex As Exception
                LogError.Write(ex, "Text_KeyUp")
            End Try
        End Sub

    End Class

#Region "Dropdown"
    ''' <summary>
    ''' Combo box that shows ACT users for the Record Creator, Last Edited By and Record Manager
    ''' fields of the current sub-entity record.
    ''' </summary>
    <System.Drawing.ToolboxBitmap(GetType(ComboBox))> _
    Public Class ACTUsersDropDown
        Inherits ComboBox

        Private _value As String = String.Empty

        ''' <summary>
        ''' Names Value, the string wrapper around Text, as the bound property.
        ''' </summary>
        <Browsable(False)>
        Public ReadOnly Property ACTPropertyName() As Object
            Get
                Return "Value"
            End Get
        End Property

        Private _EntityName As String = String.Empty
        Private _EntityDescriptor As CustomEntityDescriptor
        Private _EntityBindingSource As BindingSource
        Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
        Private _EntityIcon As Icon
        Private _EntityBitMap As Bitmap

        ''' <summary>
        ''' The DropDownList style limits the choice to listed users, and autocompletion suggests
        ''' and appends from those same items. A width of 200 matches the text box.
        ''' </summary>
        Public Sub New()
            Me.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            Me.AutoCompleteSource = AutoCompleteSource.ListItems
            Me.DropDownStyle = ComboBoxStyle.DropDownList
            If Not Me.DesignMode Then
                If Me.EntityBindingSource IsNot Nothing Then
                    AddHandler Me.EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            End If
            Me.Width = 200

        End Sub

        Private Sub SetVisibleControls()

        End Sub


        ''' <summary>
        ''' Gets and sets the combo box's Text, which is the text of the selected user.
        ''' </summary>
        Public Property Value() As String
            Get
                Return Me.Text
            End Get
            Set(ByVal Value As String)
                Me.Text = Value
            End Set
        End Property

        <Browsable(True), Category("ACT!"), TypeConverter(GetType(ACTTableTypeConverterWithEntity))>
        Public Property EntityName() As String
            Get
                Return _EntityName
            End Get
            Set(ByVal value As String)
                _EntityName = value
            End Set
        End Property

        <Browsable(True)>
        Public Property EntityDescriptor As CustomEntityDescriptor
            Get
                Return _EntityDescriptor
            End Get
            Set(value As CustomEntityDescriptor)
                _EntityDescriptor = value
            End Set
        End Property

        <Browsable(False)>
        Public Property EntityBindingSource() As BindingSource
            Get
                Return _EntityBindingSource

            End Get
            Set(value As BindingSource)
                ' Swaps subscriptions in the same way as the text box, leaving at most one
                ' EntityChanged handler on the new source.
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

        <Browsable(False)>
        Public Property EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManager
            End Get
            Set(value As CustomSubEntityManager(Of CustomSubEntityGallanex))
                ' Assigning a manager refreshes at once, and that refresh reads HostFramework and
                ' EntityBindingSource, so both should be set first.
                _EntityManager = value
                If value IsNot Nothing Then
                    Me.RefreshUI(Nothing)
                End If

            End Set
        End Property


        <Browsable(False)>
        Public Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return _EntityList

            End Get
            Set(value As CustomEntityList(Of CustomSubEntityGallanex))
                _EntityList = value
            End Set
        End Property

        <Browsable(False)>
        Public ReadOnly Property EntityDisplayName As String
            Get
                ' Needs EntityDescriptor to be set before it is read.
                Return Me.EntityDescriptor.DisplayName
            End Get
        End Property

        <Browsable(False)>
        Public Property EntityIcon() As Icon
            Get
                Return _EntityIcon

            End Get
            Set(value As Icon)
                _EntityIcon = value
            End Set
        End Property

        <Browsable(False)>
        Public Property EntityBitMap() As Bitmap
            Get
                Return _EntityBitMap

            End Get
            Set(value As Bitmap)
                _EntityBitMap = value
            End Set
        End Property


        <Browsable(False)>
        Public Property HostFramework As ActFramework
            Get
                Return _HostFramework
            End Get
            Set(value As ActFramework)
                _HostFramework = value
                ' Detaches EntityChanged when the framework is cleared; assigning a framework
                ' again does not attach it.
                If value Is Nothing And _EntityBindingSource IsNot Nothing Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            End Set
        End Property
        Private _HostFramework As ActFramework

        <Category("ACT!"), Browsable(True)> _
        <Description("Set the ACT! field to bind to")> _
        <TypeConverter(GetType(ACTCustomTableFieldList))> _
        Public Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal value As String)
                _ACTField = value

            End Set
        End Property
        Private _ACTField As String = String.Empty

        <Category("ACT!"), Browsable(True)> _
        <Description("The users and/or teams which have privileges to this feild")> _
        <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(Drawing.Design.UITypeEditor))> _
        Public Property ACTSecurity() As String
            Get
                Return _ACTSecurity
            End Get
            Set(ByVal value As String)
                _ACTSecurity = value
            End Set
        End Property
        Private _ACTSecurity As String = String.Empty

        <Browsable(False)>
        Public Property ACTFieldDescriptor() As CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor

            End Get
            Set(value As CustomEntityFieldDescriptor)
                _ACTFieldDescriptor = value
            End Set
        End Property
        Private _ACTFieldDescriptor As CustomEntityFieldDescriptor

        <Browsable(False)>
        Public Property ACTFieldType() As FieldDataType
            Get
                Return _ACTFieldType

            End Get
            Set(value As FieldDataType)
                _ACTFieldType = value
            End Set
        End Property
        Private _ACTFieldType As FieldDataType = FieldDataType.AsString

        ''' <summary>
        ''' Always False for this control, unlike the text box's settable flag.
        ''' </summary>
        <Browsable(False)>
        <Description("Is this control bindable to an ACT! field ")>
        Public ReadOnly Property ACTBindable() As Boolean
            Get
                Return False
            End Get
        End Property

        <Category("ACT!"), Browsable(False), DefaultValue(True), TypeConverter(GetType(DesignerTypeConverter))> _
        <Description("Can the end-user remove this control from the form.")> _
        Public Property ACTisRemovable() As String
            Get
                Return _ACTisRemovable
            End Get
            Set(ByVal value As String)
                _ACTisRemovable = value
            End Set
        End Property
        Private _ACTisRemovable As Boolean = True
        Private imgNotEnabled As Bitmap = Nothing
        Private imgNotVisible As Bitmap = Nothing


        <Browsable(False)>
        Public Property isEnabled As Boolean
            Get
                Return _isEnabled
            End Get
            Set(value As Boolean)
                ' Same coloring rule as the text box: False takes the parent's back color, which
                ' requires a parent, and True paints white.
                _isEnabled = value
                If value = False Then
                    Me.BackColor = Me.Parent.BackColor
                Else
                    Me.BackColor = Color.White
                End If
                Me.Invalidate()
            End Set
        End Property
        Private _isEnabled As Boolean = True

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
        Private _isVisible As Boolean = True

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
        Private _tooltip As String = String.Empty


        ''' <summary>
        ''' Unlike the text box, this RefreshUI has no early exit, so every change of current record
        ''' selects the user again. The first call fills the list from HostFramework.Users.Users; if
        ''' HostFramework is Nothing, the error is logged and the list stays empty.
        ''' </summary>
        Private Sub RefreshUI(ByVal sender As Object)
            Try

                'I added this for the Classifications Lookup - now Custom UI for ACT UI
                If Me.DataSource Is Nothing Then
                    Me.DataSource = Me.HostFramework.Users.Users

                End If

                ' The same guard as the text box: an unbound control returns, and a bound control
                ' without a manager throws, and the error is logged.
                If Me.EntityManager Is Nothing Then
                    If Me.ACTField = String.Empty Then
                        Return
                    Else
                        Throw New Exception("Entity Manager name can not be blank: RefreshUI")
                    End If
                End If
                ' Enabled is turned on first and then decided by each case. Only "Record Manager"
                ' leaves the control editable; any other ACTField disables it.
                Me.Enabled = True

                Try

                    Select Case Me.ACTField
                        Case "Record Creator"
                            ' Creator and last editor are shown read-only. Any error while
                            ' matching, such as having no current record, is swallowed by the
                            ' Catch below. When no user matches, nothing is selected.
                            Me.Enabled = False
                            ' Clearing the selection first means a record whose creator matches no
                            ' listed user shows blank instead of the previous record's user.
                            Me.SelectedIndex = -1
                            For Each entity As Act.Framework.Users.User In Me.Items
                                If entity.DisplayName = CType(Me.EntityBindingSource.Current, CustomSubEntityGallanex).RecordCreator Then
                                    Me.SelectedItem = entity
                                    Exit For
                                End If

                            Next
                        Case "Last Edited By"
                            Me.Enabled = False
                            Me.SelectedIndex = -1
                            ' Last editor is matched by display name in the same way as the
                            ' creator, but only when a current record exists.
                            If Me.EntityBindingSource.Current IsNot Nothing Then

                                For Each entity As Act.Framework.Users.User In Me.Items
                                    If entity.DisplayName = CType(Me.EntityBindingSource.Current, CustomSubEntityGallanex).LastEditor Then
                                        Me.SelectedItem = entity
                                        Exit For
                                    End If
                                Next
                            End If
                        Case "Record Manager"
                            Me.Enabled = True
                            ' The handler is detached while the selection is set in code, so
                            ' loading a record does not call SetRecordManager on it. The handler
                            ' is attached again afterwards. Until a "Record Manager" refresh first
                            ' runs, user picks are not written anywhere.
                            RemoveHandler Me.SelectedIndexChanged, AddressOf Me_SelectedIndexChanged
                            Me.SelectedIndex = -1
                            If Me.EntityBindingSource.Current IsNot Nothing Then
                                For Each entity As Act.Framework.Users.User In Me.Items
                                    ' Record Manager is matched by user ID, while creator and last
                                    ' editor are matched by display name. If no user matches,
                                    ' nothing is selected.
                                    If entity.ID = CType(Me.EntityBindingSource.Current, CustomSubEntityGallanex).RecordManagerID Then
                                        Me.SelectedItem = entity
                                        Exit For
                                    End If
                                Next
                            End If
                            AddHandler Me.SelectedIndexChanged, AddressOf Me_SelectedIndexChanged
                        Case Else
                            Me.Enabled = False
                    End Select

                Catch
                    ' When matching throws in the Record Manager case, the handler is attached
                    ' again here, so user picks keep reaching SetRecordManager.
                    If Me.ACTField = "Record Manager" Then AddHandler Me.SelectedIndexChanged, AddressOf Me_SelectedIndexChanged
                End Try


            Catch ex As Exception

                LogError.Write(ex, "TextBoxGallanex:RefreshUI")

            End Try


        End Sub

        ''' <summary>
        ''' Refreshes on every current-item change of the binding source, so the shown user follows
        ''' the record being viewed.
        ''' </summary>
        Private Sub EntityChanged(sender As Object, e As EventArgs)
            RefreshUI(sender)
        End Sub


        ''' <summary>
        ''' Writes the picked user to the current record through SetRecordManager. Any failure, such
        ''' as having no current record, is logged instead of raised.
        ''' </summary>
        Private Sub Me_SelectedIndexChanged(sender As Object, e As EventArgs)
            Try
                CType(Me.EntityBindingSource.Current, CustomSubEntityGallanex).SetRecordManager(Me.SelectedItem)
            Catch ex As Exception
                LogError.Write(ex, "set_RecordManager")
            End Try
        End Sub
    End Class
#End Region


End Namespace
