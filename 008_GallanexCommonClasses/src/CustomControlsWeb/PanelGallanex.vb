' Provides a web panel whose constructor sets a fixed light blue background. Its text, tooltip and
' a removable flag for the designer are held in private fields instead of base class state.
Imports Act.Framework.Database
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Web.UI.WebControls

Namespace CustomControlsWeb

    <ToolboxBitmap(GetType(System.Windows.Forms.Panel))> _
Public Class PanelGallanex
    Inherits System.Web.UI.WebControls.Panel

    Private _ACTisRemovable As Boolean = True
    Private _tooltip As String = String.Empty
    Private _text As String = String.Empty

    Private _BorderWidth As Integer = 1


    Public Sub New()
        MyBase.New()
        ' (153, 204, 255) corresponds to "#99CCFF" in HTML notation.
        MyBase.BackColor = Color.FromArgb(153, 204, 255)


    End Sub

    Private isHovering As Boolean = False
    Private _tempBackColor As New Color

    Private Property tempBackColor() As Color
        Get
            Return _tempBackColor
        End Get
        Set(ByVal value As Color)
            _tempBackColor = value
        End Set
    End Property

    <TypeConverter(GetType(Gallanex.Common.Classes.CustomControls.DesignerTypeConverter)), System.ComponentModel.DefaultValue(True), System.ComponentModel.Category("ACT!"), System.ComponentModel.Browsable(False), System.ComponentModel.Description("Can the end-user remove this control from the form.")> Public Property ACTisRemovable() As String
        Get

            Return CStr(_ACTisRemovable)
        End Get
        Set(ByVal value As String)
            ' The flag round-trips as "True" or "False"; CBool throws InvalidCastException for
            ' text it cannot read as a Boolean.
            _ACTisRemovable = CBool(value)

        End Set
    End Property

    <System.ComponentModel.Browsable(True), System.ComponentModel.Category("ACT!")> _
   Public Overrides Property ToolTip() As String
        Get
            Return _tooltip
        End Get
        Set(ByVal Value As String)
            ' Kept only in the private field, so the value is not stored in view state as the base
            ' ToolTip would store it.
            _tooltip = Value

        End Set
    End Property

    <System.ComponentModel.Browsable(True)> Public Property Text() As String
        Get
            Return _text
        End Get
        Set(ByVal value As String)
            ' Text is only stored; this class does not render it.
            _text = value

        End Set
    End Property


End Class
End Namespace
