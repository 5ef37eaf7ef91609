' A web button whose designer-facing members are fixed or hidden: the field type always reads as
' None, the removable flag is kept as a Boolean behind a String property, and Tooltip keeps its
' own copy while passing each value to the base ToolTip so it is rendered.
Imports System.Windows.Forms
Imports Act.Framework.Database
Imports Gallanex.Common.Classes.CustomControls
Imports System.Web
Imports System.ComponentModel
Namespace CustomControlsWeb
    <System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.Button))> _
Public Class ButtonGallanex
        Inherits System.Web.UI.WebControls.Button

        Private _ACTisRemovable As Boolean = True
        Private _ACTFieldType As FieldDataType

        Private _borderWidth As Integer = 1
        Private _borderColor As System.Drawing.Color = System.Drawing.Color.Black
        Private _tooltip As String = String.Empty

        <Browsable(False)> _
        Public ReadOnly Property ACTFieldType() As Object
            Get
                ' The _ACTFieldType field is not read here, so every button reports None.
                Return FieldDataType.None
            End Get
        End Property

        <System.ComponentModel.Category("ACT!")> _
         <System.ComponentModel.Description("Can the end-user remove this control from the form.")> _
         <System.ComponentModel.DefaultValue(True)> _
         <TypeConverter(GetType(CustomControls.DesignerTypeConverter))> _
         <System.ComponentModel.Browsable(False)> _
         Public Property ACTisRemovable() As String
            Get
                Return _ACTisRemovable
            End Get
            Set(ByVal Value As String)
                ' The String value is converted to the Boolean field here, so "True" or "False"
                ' text works and other text throws InvalidCastException; the getter returns "True"
                ' or "False".
                _ACTisRemovable = Value
            End Set
        End Property


        <Category("ACT!")> _
          <Browsable(True)> _
        Public Property Tooltip() As String
            Get
                Return _tooltip
            End Get
            Set(ByVal Value As String)
                ' This hides WebControl.ToolTip regardless of case, so the value is passed on to
                ' the base ToolTip.
                _tooltip = Value
                MyBase.ToolTip = Value
            End Set
        End Property
    End Class

End Namespace
