' Adds two designer-facing properties to a progress bar: a tooltip string that repaints the bar
' when it changes, and a removable flag that is stored as a Boolean but exposed as a string.
Imports System.ComponentModel

Namespace CustomControls
<Drawing.ToolboxBitmap(GetType(System.Windows.Forms.ProgressBar))> _
Public Class ProgressBarGallanex
    Inherits System.Windows.Forms.ProgressBar

#Region "Properties"
    Private _ACTisRemovable As Boolean = True
    Private _tooltip As String = String.Empty 'Temp

    <Category("Custom"), Browsable(True)> _
    Public Property Tooltip() As String
        Get
            Return _tooltip
        End Get
        Set(ByVal value As String)
            _tooltip = value
            Invalidate()
        End Set
    End Property

    <DefaultValue(True), _
     TypeConverter(GetType(DesignerTypeConverter)), _
       Category("ACT!"), _
       Browsable(False), _
       Description("Can the end-user remove this control from the form.")> _
     Public Property ACTisRemovable() As String
        Get
            Return CStr(_ACTisRemovable)
        End Get
        Set(ByVal value As String)
            ' CBool converts the designer's text, so "True" and "False" work and other text throws
            ' InvalidCastException.
            _ACTisRemovable = CBool(value)
        End Set
    End Property


#End Region

End Class
End Namespace
