' A web control that describes one tab page through caption, client id, action link, image and
' style settings, plus a typed collection that holds such pages. Name, Text and Caption all read
' and write the same caption field. Style and TabStyle share one field for writes, while the Style
' getter builds its CSS afresh from the border style and the top background color. Size and
' Location only report values from the base style and ignore writes.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes.CustomControls
Imports System.Windows.Forms
Imports System.Web
Namespace CustomControlsWeb
    <ToolboxData("<{0}:TabPage runat=server></{0}:TabPage>")> _
Public Class TabPageGallanex
        Inherits WebControl

        ''' <summary>
        ''' These are the backing fields for Caption, TabPageClientId, ActionLink, TabImage and
        ''' TabStyle.
        ''' </summary>
        Private cCaption As String = "" ' Local copy
        Private cTabPageClientId As String = "" ' Local copy
        Private Href As String = "" ' Local copy
        Private cTabImage As String = "" ' Local copy
        Private cStyle As String = "" ' Local copy
        <System.ComponentModel.Browsable(False)> _
          Public Property Name() As String
            Get
                ' Reads return the caption, which is the value that writes set.
                Return Me.Caption

            End Get
            Set(ByVal Value As String)
                ' Name and Text both write the caption, so setting either one changes what both of
                ' them return.
                _text = Value
                Me.Caption = Value
                Me.cCaption = Value
            End Set
        End Property
        Private _text As String = String.Empty
        <System.ComponentModel.Browsable(True)> _
     Public Property Text() As String
            Get
                ' As with Name, the getter returns the caption and the setter writes the
                ' caption.
                Return Me.Caption

            End Get
            Set(ByVal Value As String)
                _text = Value
                Me.Caption = Value
                Me.cCaption = Value
            End Set
        End Property

        <System.ComponentModel.Browsable(True)> _
        Public Property BackColorWebTop() As System.Drawing.Color
            Get
                Return _BackColorWebTop
            End Get
            Set(ByVal Value As System.Drawing.Color)
                _BackColorWebTop = Value
                ' The top color also becomes the control's BackColor, while the bottom color below
                ' is only stored.
                Me.BackColor = Value
            End Set
        End Property

        Private _BackColorWebTop As Drawing.Color = Drawing.Color.FromArgb(&HB0, &HD3, &HFF)
        <System.ComponentModel.Browsable(True)> _
             Public Property BackColorWebBottom() As System.Drawing.Color
            Get
                Return _BackColorWebBottom
            End Get
            Set(ByVal Value As System.Drawing.Color)
                _BackColorWebBottom = Value

            End Set
        End Property
        Private _BackColorWebBottom As Drawing.Color = Drawing.Color.FromArgb(&HEB, &HEB, &HFF)

        <System.ComponentModel.Browsable(False)> _
     Public Property Size() As String
            Get
                ' Reports height before width, with whatever units the base style holds; the
                ' setter discards its value, so the size comes only from the base Style
                ' collection.
                Return MyBase.Style("Height") & ", " & MyBase.Style("Width")
            End Get
            Set(ByVal value As String)

            End Set
        End Property

        <System.ComponentModel.Browsable(False)> _
        Public Property Location() As String
            Get
                ' Reports left before top from the base style; as with Size, writes are ignored.
                Return MyBase.Style("Left") & ", " & MyBase.Style("Top")
            End Get
            Set(ByVal value As String)

            End Set
        End Property


        <System.ComponentModel.Browsable(False)> _
        Public Property Font() As String
            Get
                Return CStr(ViewState("Font"))
            End Get
            Set(ByVal value As String)
                ' The font text is only stored in view state and no CSS is derived from it, unlike
                ' the label's Font.
                ViewState("Font") = value
            End Set
        End Property

        <System.ComponentModel.Description("The display caption for the Tab.")> _
        <System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.Localizable(True)> _
        <System.ComponentModel.NotifyParentProperty(True)> _
Public Property Caption() As String ' Display title or caption
            Get
                Caption = cCaption
            End Get
            Set(ByVal value As String)
                cCaption = value
            End Set
        End Property

        <System.ComponentModel.Description("The TabPageClientId for this item. If you create a TabPageClientId you must create a matching ID tag in your HTML that is to be enabled and disabled automatically.")> _
        <System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.NotifyParentProperty(True)> _
        Public Property TabPageClientId() As String ' Name used in code to identify an item
            Get
                TabPageClientId = cTabPageClientId
            End Get
            Set(ByVal value As String)
                cTabPageClientId = value
            End Set
        End Property

        <System.ComponentModel.Description("The Url or javascript: code that fires. You can use javascript:ActivateTab(this);ShowPage('TabPageClientIdValue'); to force a tab and page to display.")> _
       <System.ComponentModel.Browsable(True)> _
       <System.ComponentModel.NotifyParentProperty(True)> _
        Public Property ActionLink() As String ' the URL that this item points to
            Get
                ActionLink = Href
            End Get
            Set(ByVal value As String)
                Href = value
            End Set
        End Property

        <System.ComponentModel.Description("Imaged placed on the left of the tab. Should be small enough to fit on Tab.")> _
         <System.ComponentModel.Browsable(True)> _
       <System.ComponentModel.NotifyParentProperty(True)> _
        Public Property TabImage() As String ' the URL of the image that is associated with this tab
            Get
                TabImage = cTabImage
            End Get
            Set(ByVal value As String)
                cTabImage = value
            End Set
        End Property

        <System.ComponentModel.Description("Style applied to a particular Tab heading. This overrides the control level style sheet tags TabStyle and SelectedTabStyle")> _
         <System.ComponentModel.Browsable(True)> _
         <System.ComponentModel.NotifyParentProperty(True)> _
        Public Property Style() As String
            Get
                ' The result is built on every read from the border style and BackColorWebTop,
                ' ignoring any value that was set. With a solid border it is the base positioning
                ' and black text, then "border: thin ridge Black;", then "background-color:" with
                ' the top color in HTML form.
                Dim sStyle As String
                sStyle = "Position:relative; width:100%; height:100%;color:Black; "
                If (BorderStyle = BorderStyle.Solid) Then
                    sStyle = sStyle + "border: thin ridge Black;"
                End If
                ' ColorTranslator.ToHtml writes known colors by name and others as a # hex
                ' triplet.
                sStyle = sStyle + "background-color:" & ColorTranslator.ToHtml(Me.BackColorWebTop) & ";"
                Return sStyle
            End Get
            Set(ByVal value As String)
                ' The value goes to the same field TabStyle reads, so it shows up there and not in
                ' this getter.
                cStyle = value
            End Set
        End Property

        <System.ComponentModel.Description("Style applied to a particular Tab heading. This overrides the control level style sheet tags TabStyle and SelectedTabStyle")> _
        <System.ComponentModel.NotifyParentProperty(True)> _
        <System.ComponentModel.Browsable(True)> _
        Public Property TabStyle() As String
            Get
                TabStyle = cStyle
            End Get
            Set(ByVal value As String)
                cStyle = value
            End Set
        End Property

        Public Sub New()
            MyBase.New()

            ' Field initializers run before this body, so the default top color is already in
            ' place when it is copied to BackColor.
            Me.BackColor = Me.BackColorWebTop
            Me.BorderStyle = BorderStyle.Solid
            ' This sets the base border color, but the Style getter writes its own black border
            ' text and does not use it.
            BorderColor = System.Drawing.Color.Red
        End Sub


    End Class


    ''' <summary>
    ''' A typed list over CollectionBase: each member casts to and from TabPageGallanex and passes
    ''' the call straight to the inner list, which keeps pages in the order they were added or
    ''' inserted.
    ''' </summary>
    Public Class TabPageCollection
        Inherits CollectionBase

        Public Default Property Item(ByVal index As Integer) As Gallanex.Common.Classes.CustomControlsWeb.TabPageGallanex
            Get
                ' An index outside the list throws ArgumentOutOfRangeException from the inner
                ' list.
                Return DirectCast(List(index), Gallanex.Common.Classes.CustomControlsWeb.TabPageGallanex)
            End Get
            Set(ByVal value As Gallanex.Common.Classes.CustomControlsWeb.TabPageGallanex)
                List(index) = value
            End Set
        End Property

        Public Sub Add(ByVal Tab As Gallanex.Common.Classes.CustomControlsWeb.TabPageGallanex)
            List.Add(Tab)
        End Sub

        Public Function Find(ByVal TabID As String) As Gallanex.Common.Classes.CustomControlsWeb.TabPageGallanex
            Dim tmp As Gallanex.Common.Classes.CustomControlsWeb.TabPageGallanex
            Dim item As Object
            For Each item In List
                tmp = CType(item, Gallanex.Common.Classes.CustomControlsWeb.TabPageGallanex)
                ' Compares control IDs, not captions, and returns the first match in list order,
                ' or Nothing if none matches. VB string equality treats Nothing and an empty
                ' string as equal, so Find("") also matches a page with no ID.
                If tmp.ID = TabID Then Return tmp
            Next
            Return Nothing
        End Function

        Public Sub Insert(ByVal index As Integer, ByVal item As Gallanex.Common.Classes.CustomControlsWeb.TabPageGallanex)
            List.Insert(index, item)
        End Sub

        Public Sub Remove(ByVal Tab As Gallanex.Common.Classes.CustomControlsWeb.TabPageGallanex)
            ' A page that is not in the list makes CollectionBase throw ArgumentException.
            List.Remove(Tab)
        End Sub

        Public Function Contains(ByVal Tab As Gallanex.Common.Classes.CustomControlsWeb.TabPageGallanex) As Boolean
            ' Contains and IndexOf use Equals, which TabPageGallanex does not override here, so
            ' they match the same page instance, not a page with an equal caption or ID.
            Return (List.Contains(Tab))
        End Function

        Public Function IndexOf(ByVal item As Gallanex.Common.Classes.CustomControlsWeb.TabPageGallanex) As Integer
            Return List.IndexOf(item)
        End Function

        Public Sub CopyTo(ByVal array() As Gallanex.Common.Classes.CustomControlsWeb.TabPageGallanex, ByVal index As Integer)
            ' Copies every page into the array starting at the given index; the array must have
            ' room for all of them.
            List.CopyTo(array, index)
        End Sub
    End Class
End Namespace
