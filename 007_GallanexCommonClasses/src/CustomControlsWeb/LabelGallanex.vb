' A web label that takes layout and font settings as comma-separated text and turns them into
' inline CSS entries in its Style collection. Size and Location split their text at the first
' comma into two pixel values. Font parses a font description with the framework font converter,
' writes the matching CSS entries and keeps the raw text in view state for its getter. The other
' properties hold field binding, removability and security values as plain settings.
Imports Act.Framework.Database
Imports Act.Framework.CustomEntities
Imports Act.UI
Imports Act.Framework
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes.CustomControls
Imports System.Windows.Forms
Imports System.Web
Imports System.ComponentModel
Namespace CustomControlsWeb
    <System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.Label))> _
Public Class LabelGallanex
        Inherits System.Web.UI.WebControls.Label

        Public Event IsDirtyChanged As EventHandler


        Private _ACTField As String = String.Empty
        Private _ACTisRemovable As Boolean = True
        Private _ACTFieldType As FieldDataType

        Private _tooltip As String = String.Empty

#Region " Properties "

        <Browsable(False)> _
        Public Property Size() As String
            Get
                ' Returns width and then height, in the same form the setter reads.
                Return Replace(Me.Style("Width"), "px", "") & ", " & Replace(Me.Style("Height"), "px", "")
            End Get
            Set(ByVal value As String)
                ' Everything after the first comma, trimmed, becomes the height, and everything
                ' before it, untrimmed, becomes the width: "120, 40" gives Height 40px and Width
                ' 120px. With no comma IndexOf returns -1, so Height takes the whole text and the
                ' next line throws ArgumentOutOfRangeException.
                Me.Style("Height") = value.Substring(value.IndexOf(",") + 1).Trim() + "px"
                Me.Style("Width") = value.Substring(0, value.IndexOf(",")) + "px"
            End Set
        End Property

        <Browsable(False)> _
        Public Property Location() As String
            Get
                ' Left and Top come back with their px units, so setting "10, 20" reads back as
                ' "10px, 20px", unlike Size, which strips them.
                Return Me.Style("Left") & ", " & Me.Style("Top")
            End Get
            Set(ByVal value As String)
                Me.Style("Top") = value.Substring(value.IndexOf(",") + 1).Trim() + "px"
                Me.Style("Left") = value.Substring(0, value.IndexOf(",")) + "px"
            End Set
        End Property

        <Browsable(False)> _
        Public Property Name() As String
            Get
                Return Me.ID
            End Get
            Set(ByVal value As String)
                Me.ID = value
            End Set
        End Property

        <Browsable(False)> _
        Public Property Font() As String
            Get
                Return CStr(Me.ViewState("Font"))
            End Get
            Set(ByVal value As String)
                Dim fnt As System.Drawing.Font
                Dim fontConverter As TypeConverter = TypeDescriptor.GetConverter(GetType(System.Drawing.Font))
                ' The text is parsed with the current UI culture, so its separators must match
                ' that culture; text that cannot be parsed throws before any style is changed.
                fnt = CType(fontConverter.ConvertFromString(Nothing, System.Globalization.CultureInfo.CurrentUICulture, value), System.Drawing.Font)
                Me.Style("font-family") = fnt.Name
                ' The size is written with the invariant culture, so this CSS value always uses a
                ' dot as decimal separator.
                Me.Style("font-size") = fnt.Size.ToString(System.Globalization.CultureInfo.InvariantCulture) & "pt"
                ' A font without bold, italic or an effect removes any earlier value for that
                ' style.
                If fnt.Bold Then Me.Style("font-weight") = "700" Else Me.Style.Remove("font-weight")
                If fnt.Italic Then Me.Style("font-style") = "italic" Else Me.Style.Remove("font-style")
                If fnt.Underline Then Me.Style("text-decoration") = "underline" Else Me.Style.Remove("text-decoration")
                ' This runs after the underline line, so a font that is both underlined and struck
                ' out ends up with only line-through.
                If fnt.Strikeout Then Me.Style("text-decoration") = "line-through"
                ' Only the original text is kept, and the getter returns it unchanged instead of
                ' rebuilding it from the CSS.
                Me.ViewState("Font") = value
                ' The font object is needed only to read its values, so it is disposed once the
                ' styles are written.
                fnt.Dispose()
            End Set
        End Property

        <Browsable(False)> _
        Public Property TextAlign() As String
            Get
                ' Alignment is not applied: reads are always empty and writes are dropped.
                Return System.String.Empty
            End Get
            Set(ByVal value As String)
            End Set
        End Property
#End Region

        <Category("ACT!")> _
        <Browsable(True)> _
        Public Property Tooltip() As String
            Get
                Return _tooltip
            End Get
            Set(ByVal Value As String)
                ' VB names ignore case, so this hides WebControl.ToolTip. The value is kept in
                ' _tooltip and also passed to the base ToolTip so it is rendered.
                _tooltip = Value
                MyBase.ToolTip = Value
            End Set
        End Property

        <Browsable(False)> _
        Public ReadOnly Property ACTFieldType() As FieldDataType
            Get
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
                ' As in the button, the String is converted to the Boolean field, so only Boolean
                ' text such as "True" or "False" is accepted.
                _ACTisRemovable = Value
            End Set
        End Property

        <System.ComponentModel.Description("Set the ACT! field ")> _
        <System.ComponentModel.Category("ACT!")> _
        <TypeConverter(GetType(CustomControls.ACTCustomTableFieldList))> _
        <System.ComponentModel.Browsable(False)> _
        Public Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal Value As String)
                _ACTField = Value
            End Set
        End Property

        <System.ComponentModel.Description("The users and/or teams which have privileges to this feild")> _
        <System.ComponentModel.Category("ACT!")> _
        <System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
        Public Property ACTSecurity() As String
            Get
                ' The value is stored as given with no checks; the backing field is declared just
                ' below.
                Return _ACTSecurity
            End Get
            Set(ByVal Value As String)
                _ACTSecurity = Value
            End Set
        End Property

        Private _ACTSecurity As String = String.Empty


        Public Sub New()
            Me.BackColor = Drawing.Color.Transparent
            ' The font family and size are written straight to Style, not through Font, so the
            ' Font getter returns Nothing until Font is set.
            Me.Style("font-family") = "Microsoft Sans Serif"
            Me.Style("font-size") = "8.25pt"
        End Sub

    End Class


End Namespace
