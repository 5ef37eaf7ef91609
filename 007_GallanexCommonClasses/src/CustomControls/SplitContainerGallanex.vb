' Extends the standard SplitContainer with a tooltip text and a removability flag for the
' designer. It also supplies a control designer that hides three entries from the property list.
' Both properties only store their values, and setting the tooltip also repaints the control.
Imports Janus.Windows.UI
Imports Gallanex.UI.Designer
Imports System.Windows.Forms.Design
Imports System.ComponentModel
Imports System.Windows.Forms

Namespace CustomControls

	<ToolboxBitmap(GetType(System.Windows.Forms.SplitContainer))> _
	Public Class SplitContainerGallanex
		Inherits System.Windows.Forms.SplitContainer

        Private _ACTisRemovable As Boolean = True
        Private _tooltip As String = String.Empty


        <Browsable(True), Category("Custom")> _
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
        ''' The property is typed as String but stored in a Boolean field, so an assigned string is
        ''' converted implicitly ("True" or "False" convert, other text fails). Reads return "True"
        ''' or "False".
        ''' </summary>
        <Category("ACT!")> _
        <Description("Can the end-user remove this control from the form.")> _
        <DefaultValue(True)> _
        <Browsable(False)> _
        <TypeConverter(GetType(DesignerTypeConverter))> _
        Public Property ACTisRemovable() As String
            Get
                Return _ACTisRemovable
            End Get
            Set(ByVal value As String)
                _ACTisRemovable = value
            End Set
        End Property
    End Class

    Public Class CollapsibleSplitterDesigner
        Inherits ControlDesigner
        ''' <summary>
        ''' The base call fills the dictionary first, and the removals then hide those three
        ''' properties from the designer. A key that is absent leaves the dictionary unchanged.
        ''' </summary>
        Protected Overrides Sub PreFilterProperties(ByVal properties As IDictionary)
            MyBase.PreFilterProperties(properties)
            properties.Remove("IsCollapsed")
            properties.Remove("BorderStyle")
            properties.Remove("Size")
        End Sub
    End Class

End Namespace
