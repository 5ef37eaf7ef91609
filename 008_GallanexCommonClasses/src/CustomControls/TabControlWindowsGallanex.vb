' Keeps its extra settings in plain fields with no effect on layout or drawing, which stay with
' the base TabControl; only a tooltip change forces a repaint.
Imports System.ComponentModel
Imports Gallanex.Common.Classes.CustomControls
Imports Act.UI
Imports Act.UI.Core
Imports Act.Shared.Collections
Namespace CustomControls
''' <summary>
''' Tab control with a tooltip, a removable flag and access text. It has none of the header hiding
''' or placeholder properties of TabControlGallanex.
''' </summary>
<System.Drawing.ToolboxBitmapAttribute(GetType(System.Windows.Forms.TabControl))> _
Public Class TabControlWindowsGallanex
    Inherits System.Windows.Forms.TabControl
    Dim _ACTisRemovable As Boolean = True
    Dim _tooltip As String = String.Empty
    Dim _ACTSecurity As String = String.Empty


#Region "Properties"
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

#End Region

    ''' <summary>
    ''' The Boolean field is exposed as text: "True" or "False" on read, converted on write, and a
    ''' non-Boolean, non-numeric string throws InvalidCastException.
    ''' </summary>
    <Category("ACT!"), TypeConverter(GetType(DesignerTypeConverter)), Description("Can the end-user remove this control from the form."), Browsable(False), DefaultValue(True)> _
Public Property ACTisRemovable() As String
        Get
            Return _ACTisRemovable
        End Get
        Set(ByVal value As String)
            _ACTisRemovable = value
        End Set
    End Property

    ''' <summary>
    ''' The property grid edits this value through myFormPropertyEditor; the class only stores it.
    ''' </summary>
    <Category("ACT!"), Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(Drawing.Design.UITypeEditor)), Description("The users and/or teams which have privileges access this tab"), Browsable(True)> _
Public Property ACTSecurity() As String
        Get
            Return _ACTSecurity

        End Get
        Set(ByVal value As String)
            _ACTSecurity = value
        End Set
    End Property

    Public Sub New()
        ' Lets the control raise drag-and-drop events such as DragEnter and DragDrop.
        AllowDrop = True

        If (DesignMode) Then

        End If


    End Sub

End Class
End Namespace
