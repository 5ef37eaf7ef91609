' A web Label that carries ACT! field settings and takes its layout from designer-style strings.
' Size and Location split comma-separated text into px values in the inline Style. Font parses a
' font description into CSS font properties and keeps the source text in ViewState. ToolTip, the
' field alias, security and removability are plain stored settings.
Imports Act.Framework.CustomEntities
Imports System.Drawing
Imports System.ComponentModel
Imports Act.Framework.Database
Imports System.Windows.Forms.VisualStyles
Imports Gallanex.Common.Classes.CustomControls

Namespace CustomControlsWeb
    <ToolboxBitmap(GetType(System.Windows.Forms.Label))> _
    Public Class LabelFieldGallanex
        Inherits System.Web.UI.WebControls.Label

#Region "Variables and properties"
        Public Event IsDirtyChanged As EventHandler

        Private _ACTField As String = String.Empty
        Private _ACTisRemovable As Boolean = True
        Private _ACTFieldType As FieldDataType
        Private _tooltip As String = String.Empty
        Private _ACTSecurity As String = String.Empty
#End Region

#Region " Properties "

        <Browsable(False)> _
        Public Property Size() As String
            Get
                ' Returns the size without units: Width "120px" and Height "18px" give "120, 18".
                Return Replace(Style("Width"), "px", "") & ", " & Replace(Style("Height"), "px", "")
            End Get
            Set(ByVal Value As String)
                ' Needs a comma: "120, 18" gives Height "18px" and Width "120px". Without one,
                ' Height takes the whole text and the Width line throws
                ' ArgumentOutOfRangeException.
                Style("Height") = Value.Substring(Value.IndexOf(",") + 1).Trim + "px"
                Style("Width") = Value.Substring(0, Value.IndexOf(",")) + "px"
            End Set
        End Property


        <Browsable(False)> _
        Public Property Location() As String
            Get
                ' Returned with their px units, for example "5px, 30px", unlike Size.
                Return Style("Left") & ", " & Style("Top")

            End Get
            Set(ByVal Value As String)
                ' Same split as Size: "5, 30" sets Top to "30px" and Left to "5px".
                Style("Top") = Value.Substring(Value.IndexOf(",") + 1).Trim + "px"
                Style("Left") = Value.Substring(0, Value.IndexOf(",")) + "px"
            End Set
        End Property
        <Browsable(False)> _
        Public Property Font() As String
            Get
                ' Gives back the string last passed to the setter, or Nothing before any has been
                ' set.
                Return CStr(ViewState("Font"))

            End Get
            Set(ByVal Value As String)
                Dim newFont As Font
                Dim converter As TypeConverter = TypeDescriptor.GetConverter(GetType(Font))
                ' Parsed with the current UI culture; text the converter cannot read throws before
                ' any style or the stored string changes.
                newFont = converter.ConvertFromString(Nothing, System.Globalization.CultureInfo.CurrentUICulture, Value)
                Style("font-family") = newFont.Name
                ' For example, "Arial, 8.25pt" gives font-family "Arial" and font-size "8.25pt",
                ' with a dot under any culture, and the checks below remove weight, style and
                ' decoration.
                Style("font-size") = newFont.Size.ToString(System.Globalization.CultureInfo.InvariantCulture) & "pt"
                ' Style flags the font lacks are removed. When both underline and strikeout
                ' are set, line-through wins.
                If newFont.Bold = True Then
                    Style("font-weight") = "700"
                Else
                    Style.Remove("font-weight")
                End If
                If newFont.Italic = True Then
                    Style("font-style") = "italic"
                Else
                    Style.Remove("font-style")
                End If
                If newFont.Underline = True Then
                    Style("text-decoration") = "underline"
                Else
                    Style.Remove("text-decoration")
                End If
                If newFont.Strikeout = True Then
                    Style("text-decoration") = "line-through"
                End If
                ' Stored last, so a failed parse keeps the previous Font string.
                ViewState("Font") = Value
                ' Releases the GDI handle of the temporary Font once its attributes have been
                ' copied into Style.
                newFont.Dispose()
            End Set
        End Property
        <Browsable(True)> _
           <Category("ACT!")> _
        Overrides Property ToolTip() As String
            Get
                ' Kept in a private field rather than ViewState, so this value is not restored
                ' from postback state and must be set on each request.
                Return _tooltip
            End Get
            Set(ByVal Value As String)
                _tooltip = Value

            End Set
        End Property
        <Browsable(False)> _
        Public ReadOnly Property ACTFieldType() As FieldDataType
            Get
                ' Fixed at CharacterString; the _ACTFieldType field is never read by this
                ' property.
                Return FieldDataType.CharacterString
            End Get
        End Property


        <Browsable(False)> _
        <DefaultValue(True)> _
        <Category("ACT!")> _
        <Description("Can the end-user remove this control from the form.")> _
        <TypeConverterAttribute(GetType(CustomControls.DesignerTypeConverter))> _
        Public Property ACTisRemovable() As String
            Get
                Return _ACTisRemovable
            End Get
            Set(ByVal Value As String)
                _ACTisRemovable = Value
            End Set
        End Property

        <Browsable(False)> _
        <Category("ACT!")> _
        <Description("Set the ACT! field ")> _
        <TypeConverterAttribute(GetType(CustomControls.ACTCustomTableFieldList))> _
        Public Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal Value As String)
                _ACTField = Value
            End Set
        End Property

        <Browsable(True)> _
        <Description("The users and/or teams which have privileges to this feild")> _
        <Category("ACT!")> _
        <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
        Public Property ACTSecurity() As String
            Get
                Return _ACTSecurity
            End Get
            Set(ByVal Value As String)
                _ACTSecurity = Value

            End Set
        End Property


#End Region

#Region " Methods "
        ''' <summary>
        ''' Creates the label with no text, as the page parser and the designer require.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Creates the label with its text.
        ''' </summary>
        Public Sub New(ByVal text As String)
            ' The base parameterless constructor runs implicitly before Text is assigned.
            Me.Text = text
        End Sub

#End Region
    End Class
End Namespace
