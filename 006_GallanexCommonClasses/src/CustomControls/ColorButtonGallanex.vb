' Wraps a Janus colour button so that the chosen colour is held in its own field and exposed as an
' ARGB integer through ValueColor, the property named by ACTPropertyName. The field is refreshed
' whenever the base raises SelectedColorChanged and, when the constructor sees no design mode, on
' Click from the picker's selected colour. ACTField and ACTSecurity are designer-editable strings
' with custom converters and editors. isEnabled, isVisible and Tooltip shadow base members,
' storing their value and forcing a repaint.
#Region " Imports "


Imports Gallanex.Common.Utilities
Imports Act.Framework.Database
Imports Act.UI

Imports System.Drawing.Design
Imports System.ComponentModel
Imports Janus.Windows.EditControls
#End Region

Namespace CustomControls

	<ToolboxBitmap(GetType(UIColorButton))> _
	Public Class ColorButtonGallanex
		Inherits UIColorButton

		<Browsable(False)> _
		Public ReadOnly Property ACTFieldType As Act.Framework.Database.FieldDataType
			Get
				' The field type is a fixed value, whatever ACTField holds.
				Return CType(7, Act.Framework.Database.FieldDataType)
			End Get
		End Property

#Region " Properties "

		''' <summary>
		''' Starts as Color.Empty, so ValueColor reads 0 until a colour is picked or assigned.
		''' </summary>
		Dim _Color As Color

		Private _ACTField As String = String.Empty
		<Category("ACT!"), Browsable(True), Description("Set the ACT! field ")> _
		<TypeConverter(GetType(ACTCustomTableFieldList))> _
		Public Property ACTField() As String
			Get
				Return _ACTField
			End Get
			Set(ByVal value As String)
				_ACTField = value
			End Set
		End Property

		Dim _ACTBindable As Boolean = True
		<Browsable(False), Description("Is this Bindable ")> _
		Public Property ACTBindable() As Boolean
			Get
				Return _ACTBindable
			End Get
			Set(ByVal value As Boolean)
				_ACTBindable = value
			End Set
		End Property

		<Browsable(False)> _
		Public ReadOnly Property ACTPropertyName()
			Get
				Return "ValueColor"
			End Get
		End Property

		<Browsable(False)> _
		Public Property ValueColor() As Integer
			Get
				' Round-trips through a signed ARGB integer, e.g. opaque red gives -65536 and
				' setting -65536 restores it.
				Return _Color.ToArgb
			End Get
			Set(ByVal value As Integer)
				_Color = Color.FromArgb(value)
			End Set
		End Property

		Private _isEnabled As Boolean = True
		<Browsable(False)> _
		Public Shadows Property isEnabled As Boolean
			Get
				Return _isEnabled
			End Get
			Set(value As Boolean)
				_isEnabled = value
				If Not value Then
					' Disabling needs the control to already have a parent, since the back colour
					' is copied from it.
					Me.BackColor = Me.Parent.BackColor
				Else
					Me.BackColor = Color.White
				End If
				' Enabling paints white rather than restoring any earlier back colour.
				Me.Invalidate()
			End Set
		End Property

		Private _isVisible As Boolean = True
		<Browsable(False)> _
		Public Shadows Property isVisible As Boolean
			Get
				Return _isVisible
			End Get
			Set(value As Boolean)
				_isVisible = value
				Me.Invalidate()
			End Set
		End Property

		Private _tooltip As String = String.Empty
		<Browsable(True)> _
		<Category("Custom")> _
		Public Shadows Property Tooltip As String
			Get
				Return _tooltip
			End Get
			Set(value As String)
				_tooltip = value
				Me.Invalidate()
			End Set
		End Property

		Private _ACTisRemovable As Boolean = True
		Private _ACTFieldType As Act.Framework.Database.FieldDataType
		Private _ACTSecurity As String = String.Empty
		<Category("ACT!")> _
		<Browsable(True)> _
		<Description("The users and/or teams which have privileges to this feild")> _
		<Editor(GetType(_ComponentEditors.myFormPropertyEditor), _
				GetType(UITypeEditor))> _
		Public Property ACTSecurity() As String
			Get
				Return _ACTSecurity
			End Get
			Set(ByVal value As String)
				_ACTSecurity = value
			End Set
		End Property

#End Region

#Region " Methods "
		<Category("Data"), _
		 Editor("System.Windows.Forms.Design.DataMemberListEditor,System.Design", GetType(UITypeEditor))> _
		Public Sub New()
			MyBase.New()

			If Not Me.DesignMode Then
				' The handler is wired only when DesignMode is false at construction time.
				AddHandler Me.Click, AddressOf Me.ColorButtonGallanex_ButtonClick
			End If

		End Sub

		Private Sub ColorButtonGallanex_ButtonClick(sender As Object, e As EventArgs)
			Try
				' ValueColor reads this field, not the base selected colour, so the stored value
				' changes only here, on a colour change or through the ValueColor setter.
				_Color = ColorPicker.SelectedColor

			Catch ex As Exception
				LogError.Write(ex, "ColorButtonGallanex_ButtonClick")
			End Try
		End Sub

		Private Sub Me_Changed() Handles MyBase.SelectedColorChanged
			Try
				_Color = Me.SelectedColor
			Catch ex As Exception
				' Errors here reach the caller, unlike the click handler, which logs them and
				' carries on.
				Throw ex
			End Try
		End Sub


#End Region

	End Class

End Namespace
