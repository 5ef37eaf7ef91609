' A Splitter with a designer-visible Tooltip string and an ACTisRemovable flag, both kept in
' private fields; setting the tooltip repaints the control.
Imports System.ComponentModel
Namespace CustomControls
<ToolboxBitmap(GetType(Forms.Splitter))>
Public Class SplitterGallanexOLD
	Inherits System.Windows.Forms.Splitter

	Private _ACTisRemovable As Boolean = True
	Private _tooltip As String = String.Empty

	<Browsable(True)>
	<Category("Custom")>
	Public Property Tooltip() As String
		Get
			Return _tooltip
		End Get
		Set(ByVal value As String)
			_tooltip = value
			Invalidate() ' Rubber-stamp the control.
		End Set
	End Property

	<Category("ACT!")>
	<DefaultValue(True)>
	<Browsable(False)>
	<Description("Can the end-user remove this control from the form.")>
	<TypeConverter(GetType(DesignerTypeConverter))>
	Public Property ACTisRemovable As String
		Get
			' The Boolean field is converted to and from String by VB, so "True" and "False"
			' round-trip.
			Return _ACTisRemovable
		End Get
		Set(value As String)
			_ACTisRemovable = value
		End Set
	End Property
End Class
End Namespace
