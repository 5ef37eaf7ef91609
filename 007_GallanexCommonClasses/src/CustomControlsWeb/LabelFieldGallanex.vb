' A web label that takes layout and font as comma-separated strings and turns them into inline CSS
' style entries. It also carries ACT!-categorised designer properties that are held in private
' fields. Size and Location parse "a, b" strings into Width/Height and Left/Top values with a px
' suffix. Font runs a font string through the Font type converter to get CSS font entries, and
' keeps the original string in ViewState so the getter returns it unchanged.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Web
Imports Act.Framework
Namespace CustomControlsWeb
    ''' <summary>
    ''' Represents a LabelFieldGallanex, which is a user interface element that displays text.
    ''' </summary>
    <System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.Label))> _
    Public Class LabelFieldGallanex
        Inherits System.Web.UI.WebControls.Label

#Region "Properties"
        Public Event IsDirtyChanged As EventHandler
#Region "ACT! Interface Properties"

#Region "CustomControlEntity"


#Region "Location/Size/Font"
        <System.ComponentModel.Browsable(False)> _
        Public Property Size As String
            Get
                ' Stripping "px" makes the result match the setter's input format, so Width
                ' "120px" and Height "20px" read back as "120, 20".
                Return Replace(Style("Width"), "px", "") & ", " & Replace(Style("Height"), "px", "")
            End Get

            Set(value As String)
                ' The text after the first comma is trimmed and becomes the height; the text
                ' before it is not trimmed. "120, 20" gives Height "20px" and Width "120px".
                ' Without a comma, IndexOf returns -1, Height gets the whole string, and then the
                ' Width line throws.
                Style("Height") = value.Substring(value.IndexOf(",") + 1).Trim & "px"
                Style("Width") = value.Substring(0, value.IndexOf(",")) & "px"
            End Set
        End Property

        <System.ComponentModel.Browsable(False)> _
        Public Property Location As String

            Get
                ' Unlike Size, the stored values keep their suffix here, so the result reads like
                ' "10px, 5px".
                Return Style("Left") & ", " & Style("Top")
            End Get

            Set(value As String)
                Style("Top") = value.Substring(value.IndexOf(",") + 1).Trim & "px"
                Style("Left") = value.Substring(0, value.IndexOf(",")) & "px"
            End Set
        End Property

        <System.ComponentModel.Browsable(False)> _
        Public Property Font As String
            Get
                Return CStr(ViewState("Font"))
            End Get
            Set(value As String)
                Dim aFont As Drawing.Font
                Dim convert = System.ComponentModel.TypeDescriptor.GetConverter(GetType(Drawing.Font))
                ' The string is parsed with the current UI culture, so its separators and decimal
                ' format must match that culture.
                aFont = convert.ConvertFromString(Nothing, System.Globalization.CultureInfo.CurrentUICulture, value)
                Style("font-family") = aFont.Name
                ' Points are formatted with the invariant culture, so the CSS gets "9.75pt" even
                ' where the decimal mark is a comma.
                Style("font-size") = aFont.Size.ToString(System.Globalization.CultureInfo.InvariantCulture) & "pt"
                If aFont.Bold Then Style("font-weight") = "700" Else Style.Remove("font-weight")
                If aFont.Italic Then Style("font-style") = "italic" Else Style.Remove("font-style")
                If aFont.Underline Then Style("text-decoration") = "underline" Else Style.Remove("text-decoration")
                ' Underline and Strikeout both write text-decoration, so a font with both ends up
                ' with line-through only. Entries for styles the font lacks are removed.
                If aFont.Strikeout Then Style("text-decoration") = "line-through"
                ' The getter returns exactly the string that was set, not one rebuilt from the
                ' CSS, and ViewState carries it across postbacks.
                ViewState("Font") = value
                aFont.Dispose()
            End Set
        End Property
#End Region

        Private _tooltip As String = String.Empty
        <System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.Category("ACT!")> _
        Public Property Tooltip As String
            Get
                Return _tooltip
            End Get
            Set(value As String)
                _tooltip = value
                ' Setting the base control's ToolTip as well keeps it in step, since the base
                ' property is the one the label renders.
                MyBase.ToolTip = value
            End Set
        End Property


        Private _ACTFieldType As Database.FieldDataType
        <System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property ACTFieldType As Database.FieldDataType
            Get
                ' The constant 1 is converted to the enum type whatever the private field holds.
                Return 1
            End Get
        End Property


        Private _ACTisRemovable As Boolean = True
        <Description("Can the end-user remove this control from the form."), _
       DefaultValue(True), _
       Category("ACT!"), _
       TypeConverter(GetType(Classes.CustomControls.DesignerTypeConverter)), _
       Browsable(False)> _
       Public Property ACTisRemovable As String
            Get
                ' The Boolean field is exposed as a String, so reads give "True" or "False". A set
                ' value must convert to Boolean, or VB throws InvalidCastException.
                Return _ACTisRemovable
            End Get
            Set(ByVal value As String)
                _ACTisRemovable = value
            End Set
        End Property


        Private _ACTField As String = String.Empty
        <TypeConverter(GetType(Classes.CustomControls.ACTCustomTableFieldList))> _
        <Category("ACT!")> <Browsable(False)>
        <Description("Set the ACT! field ")> _
        Public Property ACTField As String
            Get
                Return _ACTField
            End Get
            Set(ByVal value As String)
                _ACTField = value
            End Set
        End Property

        Private _ACTSecurity As String = String.Empty
        <Description("The users and/or teams which have privileges to this feild"), _
        Category("ACT!"), _
        Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(UITypeEditor)), _
         Browsable(True)> _
        Public Property ACTSecurity As String
            Get
                Return _ACTSecurity
            End Get
            Set(ByVal value As String)
                _ACTSecurity = value
            End Set
        End Property

#End Region

#End Region

#End Region

        ''' <summary>
        ''' Only this constructor is declared, so creating the label always requires its initial
        ''' text, which is assigned after base construction.
        ''' </summary>
        Public Sub New(ByVal text As String)

            MyBase.New()
            Me.Text = text

        End Sub

    End Class
End Namespace
