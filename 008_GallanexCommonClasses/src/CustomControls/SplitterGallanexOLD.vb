' Splitter that also stores tooltip text, repainting when it changes, and a removable flag kept as
' a Boolean but read and written as text.
Imports System.ComponentModel
Imports Gallanex.Common.Classes.CustomControls
Imports Act.UI
Imports Act.UI.Core
Imports Act.Shared.Collections
Namespace CustomControls
<System.Drawing.ToolboxBitmapAttribute(GetType(System.Windows.Forms.Splitter))> _
    Public Class SplitterGallanexOLD
    Inherits System.Windows.Forms.Splitter
    Dim _ACTisRemovable As Boolean = True

    Dim _tooltip As String = String.Empty

    Public Sub New()
    End Sub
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

    ''' <summary>
    ''' Implicit conversion: setting "True" or "False" stores the Boolean, reading returns its text
    ''' form, and any other non-numeric string throws InvalidCastException.
    ''' </summary>
    <Browsable(False), Category("ACT!"), TypeConverter(GetType(DesignerTypeConverter)), Description("Can the end-user remove this control from the form."), DefaultValue(True)> _
     Public Property ACTisRemovable() As String
        Get
            Return _ACTisRemovable
        End Get
        Set(ByVal value As String)
            _ACTisRemovable = value
        End Set
    End Property
End Class
End Namespace
