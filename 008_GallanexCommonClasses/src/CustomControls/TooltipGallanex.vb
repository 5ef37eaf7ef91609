' Extends the WinForms ToolTip with two designer properties: a free-text Tooltip string kept in
' its own field, and an ACTisRemovable flag that is exposed as a String but stored as a Boolean.
Imports System.ComponentModel
Namespace CustomControls

    <ToolboxBitmap(GetType(Windows.Forms.ToolTip))> _
Public Class TooltipGallanex : Inherits ToolTip

#Region "Properties"
        ''' <summary>
        ''' Starts as True, which matches the DefaultValueAttribute on ACTisRemovable.
        ''' </summary>
        Private _ACTisRemovable As Boolean = True
        Private _tooltip As String = String.Empty
#End Region

#Region "Managing Properties"

        <Category("Custom"), Browsable(True)> _
        Public Property Tooltip() As String
            Get
                Return _tooltip
            End Get
            Set(ByVal value As String)
                _tooltip = value

            End Set
        End Property

        <CategoryAttribute("ACT!"), _
    Description("Can the end-user remove this control from the form."), _
    DefaultValueAttribute(True), _
    Browsable(False), _
    TypeConverter(GetType(DesignerTypeConverter))> _
      Public Property ACTisRemovable() As String
            Get
                ' The Boolean field is converted implicitly to its string form, "True" or "False".
                Return _ACTisRemovable
            End Get
            Set(ByVal value As String)
                ' Implicit conversion turns text such as "false" into a Boolean, and text that is
                ' not a Boolean literal raises InvalidCastException.
                _ACTisRemovable = value
            End Set
        End Property

#End Region

End Class
End Namespace
