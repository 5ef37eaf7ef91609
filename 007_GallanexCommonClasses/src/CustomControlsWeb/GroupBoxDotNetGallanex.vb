' A web panel styled as a framed box. The constructor paints a light blue background, draws a 1px
' solid dark blue border and stretches the panel to fill its container. Colour, size, location and
' font setters write straight into inline CSS. The font text is also kept in ViewState, so it
' reads back exactly as assigned. Text and the bottom colour are only stored.
Namespace CustomControlsWeb
<System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.GroupBox))> _
Public Class GroupBoxDotNetGallanex
    Inherits System.Web.UI.WebControls.Panel


#Region " Properties "

    Private _ACTisRemovable As Boolean = True
    Private _ACTFieldType As Act.Framework.Database.FieldDataType
    Private _tooltip As String = String.Empty
    Private _text As String = String.Empty

    Private _BackColorWebTop As Color
    Private _BackColorWebBottom As Color

#End Region


    <System.ComponentModel.Browsable(True)> _
    Public Property Text() As String
        Get
            ' Reads always return Nothing. An assigned value is kept only in _text.
            Return Nothing
        End Get
        Set(ByVal value As String)

            _text = value

        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
     Public Property BackColorWebTop() As Color
        Get
            Return _BackColorWebTop
        End Get
        Set(ByVal value As Color)
            _BackColorWebTop = value
            ' Writes the colour both as a CSS hex value and through BackColor. For (176, 211, 255)
            ' the CSS text is "#B0D3FF".
            Me.Style("background-color") = System.Drawing.ColorTranslator.ToHtml(value)
            Me.BackColor = value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property BackColorWebBottom() As Color
        Get
            Return _BackColorWebBottom
        End Get
        Set(ByVal value As Color)
            ' Only stored. No style is written for the bottom colour.
            _BackColorWebBottom = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
      Public Property Size() As String
        Get
            ' Units are stripped, so a 200px by 30px panel reads as "200, 30", which the setter
            ' accepts back.
            Return Replace(Me.Style("Width"), "px", "") + ", " + Replace(Me.Style("Height"), "px", "")
        End Get
        Set(ByVal value As String)
            ' Expects bare numbers as "width, height", since px is appended without being removed
            ' first. For example, "200, 30" gives Width "200px" and Height "30px". Without a
            ' comma, Height takes the whole text and the next line throws.
            Me.Style("Height") = value.Substring(value.IndexOf(",") + 1).Trim + "px"
            Me.Style("Width") = value.Substring(0, value.IndexOf(",")) + "px"
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property Location() As String
        Get
            Return Me.Style("Left") + ", " + Me.Style("Top")
        End Get
        Set(ByVal value As String)
            ' Uses the same format of bare numbers, here as "left, top", with px appended to each.
            Me.Style("Top") = value.Substring(value.IndexOf(",") + 1).Trim + "px"
            Me.Style("Left") = value.Substring(0, value.IndexOf(",")) + "px"
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
        Public Shadows Property Font() As String
        Get
            ' Returns the text last assigned, as kept in ViewState, not a value rebuilt from the
            ' CSS.
            Return CStr(Me.ViewState("Font"))
        End Get
        Set(ByVal value As String)
            Dim fontDes As System.Drawing.Font
            Dim fontConverter As System.ComponentModel.TypeConverter = System.ComponentModel.TypeDescriptor.GetConverter(GetType(System.Drawing.Font))
            ' Parsed with the current UI culture, so separators in the font text follow that
            ' culture.
            fontDes = CType(fontConverter.ConvertFromString(Nothing, System.Globalization.CultureInfo.CurrentUICulture, value), System.Drawing.Font)

            Me.Style("font-family") = fontDes.Name
            ' The size text always uses a period as decimal mark.
            Me.Style("font-size") = fontDes.Size.ToString(System.Globalization.CultureInfo.InvariantCulture) & "pt"
            If fontDes.Bold Then Me.Style("font-weight") = "700" Else Me.Style.Remove("font-weight")
            If fontDes.Italic Then Me.Style("font-style") = "italic" Else Me.Style.Remove("font-style")
            Me.Style.Remove("text-decoration")
            If fontDes.Underline Then Me.Style("text-decoration") = "underline"
            ' Overwrites underline when both flags are set. Style keys for unset flags are
            ' removed.
            If fontDes.Strikeout Then Me.Style("text-decoration") = "line-through"
            ' Saving the original text in ViewState lets the getter return it after a postback.
            Me.ViewState("Font") = value

        End Set
    End Property

    <System.ComponentModel.Category("ACT!")> _
    <System.ComponentModel.Browsable(True)> _
    Public Property Tooltip() As String
        Get
            Return _tooltip
        End Get
        Set(ByVal value As String)
            ' Only stored. It is not passed to the base ToolTip, so it does not reach the rendered
            ' title attribute.
            _tooltip = value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> _
  Public ReadOnly Property ACTFieldType() As Act.Framework.Database.FieldDataType
        Get
            ' Every instance reports String.
            Return Act.Framework.Database.FieldDataType.String
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.Category("ACT!")> _
    <System.ComponentModel.TypeConverter(GetType(CustomControls.DesignerTypeConverter))> _
    <System.ComponentModel.Description("Can the end-user remove this control from the form.")> _
    <System.ComponentModel.DefaultValue(True)> _
    Public Property ACTisRemovable() As String
        Get
            Return _ACTisRemovable
        End Get
        Set(ByVal value As String)
            ' Text is converted to Boolean. "True" or "False" in any case, or a number, is
            ' accepted, and other text throws InvalidCastException.
            _ACTisRemovable = CType(value, Boolean)
        End Set
    End Property


    Public Sub New()
        MyBase.New()
        _tooltip = String.Empty
        _text = String.Empty
        ' new colors
        _BackColorWebTop = Color.FromArgb(176, 211, 255)
        _BackColorWebBottom = Color.FromArgb(235, 235, 255)

        ' The background is set both through BackColor and as an inline style, the same pair
        ' BackColorWebTop writes on later assignment.
        Me.BackColor = BackColorWebTop
        Me.Style("background-color") = System.Drawing.ColorTranslator.ToHtml(BackColorWebTop)

        Me.BorderStyle = Web.UI.WebControls.BorderStyle.Solid
        Me.BorderColor = Color.DarkBlue
        Me.Style("border-style") = "solid"
        Me.Style("border-width") = "1px"
        ' Percent sizes make the panel fill its container.
        Me.Style("width") = "100%"
        Me.Style("height") = "100%"

    End Sub

End Class
End Namespace
