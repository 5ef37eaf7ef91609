' Extends the Windows Forms Splitter with the same two stored designer properties as the split
' container: a tooltip text whose setter repaints the control, and a removability flag.
Imports System.ComponentModel
Imports Gallanex.UI.Designer

Namespace CustomControls
    <System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.Splitter))> _
    Public Class SplitterGallanexOLD
        Inherits Splitter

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
        ''' This is a String property over a Boolean field, so set values go through implicit
        ''' conversion and reads return "True" or "False".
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
End Namespace
