' Renders a web panel styled like a group box. The constructor gives it a light blue background, a
' solid 1px dark blue border and 100% width and height, setting base properties and inline style
' entries side by side. BackColorWebTop updates both the base BackColor and the inline
' background-color, while BackColorWebBottom is only stored. Size, Location and Font turn
' designer-style strings into CSS entries. Font also keeps its input in view state, so its getter
' returns that input verbatim.
Imports System.ComponentModel

Imports System.Web.UI.WebControls


Namespace CustomControlsWeb
<ToolboxBitmap(GetType(System.Windows.Forms.GroupBox))> _
Public Class GroupBoxDotNetGallanex
    Inherits System.Web.UI.WebControls.Panel

    Private _ACTisRemovable As Boolean = True
    Private _ACTFieldType As Act.Framework.Database.FieldDataType
    Private _tooltip As String = String.Empty
    Private _text As String = String.Empty
    Private _BackColorWebTop As Color = Color.FromArgb(176, 211, 255)
    Private _BackColorWebBottom As Color = Color.FromArgb(235, 235, 255)

    <Browsable(True)> Public Property Text() As String
        Get
            Return _text
        End Get
        Set(ByVal value As String)
            _text = value

        End Set
    End Property
    <Browsable(True)> Public Property BackColorWebTop() As Color
        Get
            Return _BackColorWebTop

        End Get
        Set(ByVal value As Color)

            _BackColorWebTop = value

            ' The inline entry is written alongside the base BackColor so both carry the same
            ' color; for example, (176, 211, 255) becomes "#B0D3FF".
            Me.Style.Item("background-color") = System.Drawing.ColorTranslator.ToHtml(value)
            MyBase.BackColor = value

        End Set
    End Property

    <Browsable(True)> Public Property BackColorWebBottom() As Color
        Get
            Return _BackColorWebBottom

        End Get
        Set(ByVal value As Color)
            _BackColorWebBottom = value
        End Set
    End Property

#Region "Sizing Properties"
    <Browsable(False)> _
  Public Property Size() As String
        Get
            ' Strips "px" so the getter returns bare numbers, e.g. "200, 24", which is the form
            ' the setter expects.
            Return Replace(Me.Style.Item("Width"), "px", "") + ", " + Replace(Me.Style.Item("Height"), "px", "")
        End Get
        Set(ByVal Value As String)

            ' Expects bare numbers in "width, height" form: "200, 24" yields Width 200px and
            ' Height 24px. A value without a comma throws from Substring(0, -1).
            Me.Style.Item("Height") = Value.Substring(Value.IndexOf(",") + 1).Trim + "px"
            Me.Style.Item("Width") = Value.Substring(0, Value.IndexOf(",")) + "px"

        End Set
    End Property

    <Browsable(False)> _
  Public Property Location() As String
        Get
            ' Unlike Size, this returns the style values with their units, e.g. "10px, 30px".
            Return Me.Style.Item("Left") + ", " + Me.Style.Item("Top")
        End Get
        Set(ByVal Value As String)

            ' Takes bare "left, top" numbers: "10, 30" sets Left to 10px and Top to 30px.
            Me.Style.Item("Top") = Value.Substring(Value.IndexOf(",") + 1).Trim + "px"
            Me.Style.Item("Left") = Value.Substring(0, Value.IndexOf(",")) + "px"

        End Set
    End Property

    <Browsable(False)> _
  Public Property Font() As String
        Get
            ' Returns the exact string last assigned, which is kept in view state so it survives
            ' postbacks.
            Return CStr(Me.ViewState("Font"))
        End Get
        Set(ByVal Value As String)
            Dim tc As System.ComponentModel.TypeConverter
            Dim newfont As System.Drawing.Font

            tc = System.ComponentModel.TypeDescriptor.GetConverter(GetType(System.Drawing.Font))
            newfont = CType(tc.ConvertFromString(Nothing, System.Globalization.CultureInfo.CurrentUICulture, Value), System.Drawing.Font)
            Me.Style.Item("font-family") = newfont.Name
            Me.Style.Item("font-size") = newfont.Size.ToString(System.Globalization.CultureInfo.InvariantCulture) + "pt"

            If newfont.Bold Then
                Me.Style.Item("font-weight") = "700"
            Else
                Me.Style.Remove("font-weight")
            End If
            If newfont.Italic Then
                Me.Style.Item("font-style") = "italic"
            Else
                Me.Style.Remove("font-style")
            End If
            ' text-decoration is cleared first, set by underline, then overwritten by strikeout,
            ' so a font with both styles ends up as line-through only.
            Me.Style.Remove("text-decoration")
            If newfont.Underline Then
                Me.Style.Item("text-decoration") = "underline"
            End If
            If newfont.Strikeout Then
                Me.Style.Item("text-decoration") = "line-through"
            End If
            ' Saving the original input, e.g. "Arial, 9pt, style=Bold", lets the getter return it
            ' unchanged instead of rebuilding it from the style entries.
            Me.ViewState("Font") = Value
            newfont.Dispose()

        End Set
    End Property
#End Region

    <Browsable(True), System.ComponentModel.Category("ACT!")> _
   Public Overrides Property ToolTip() As String
        Get
            Return _tooltip
        End Get
        Set(ByVal Value As String)
            _tooltip = Value

        End Set
    End Property

    <Browsable(False)> _
Public ReadOnly Property ACTFieldType() As Act.Framework.Database.FieldDataType

        Get
            ' Always returns Memo, whatever _ACTFieldType holds.
            Return Act.Framework.Database.FieldDataType.Memo
        End Get
    End Property

    <Browsable(False), _
     TypeConverter(GetType(Gallanex.Common.Classes.CustomControls.DesignerTypeConverter)), _
     System.ComponentModel.DefaultValue(True), _
     System.ComponentModel.Category("ACT!"), _
     System.ComponentModel.Description("Can the end-user remove this control from the form.")> _
    Public Property ACTisRemovable() As String
        Get
            Return CStr(_ACTisRemovable)
        End Get
        Set(ByVal value As String)
            ' CBool parses "True" or "False" in any case, or a number, and throws
            ' InvalidCastException on other text.
            _ACTisRemovable = CBool(value)

        End Set
    End Property

    Public Sub New()
        MyBase.New()
        ' BackColorWebTop is read through its getter here, so the starting color is the field
        ' default (176, 211, 255).
        MyBase.BackColor = BackColorWebTop

        Me.Style.Item("background-color") = System.Drawing.ColorTranslator.ToHtml(BackColorWebTop)

        MyBase.BorderStyle = System.Web.UI.WebControls.BorderStyle.Solid
        MyBase.BorderColor = Color.DarkBlue


        Me.Style.Item("border-style") = "solid"
        Me.Style.Item("border-width") = "1px"
        ' Width and height of 100% make the panel fill its container.
        Me.Style.Item("width") = "100%"
        Me.Style.Item("height") = "100%"


    End Sub
End Class
End Namespace
