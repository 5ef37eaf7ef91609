' Provides a drop-down that lists color names, each drawn beside a swatch of that color, and
' reports the chosen one as a System.Drawing.Color. ColorType picks which of three string arrays
' fills the inner combo box through LoadColors. The DrawItem handler paints each entry with
' DrawHighlight and ColorItem, which read the same array by item index, so the items and the
' arrays must stay in step. A selection change turns the item into a Color with Color.FromName and
' raises SelectedColorChanged, while the SelectedColor setter goes the other way and finds the
' item to select. In IDE focus style the focused row is filled with a blend of the Highlight and
' Window system colors, computed at construction and again when FocusStyle is set to IDE.
Namespace CustomControls

    <System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.ComboBox))> _
    Partial Public Class ColorDropDownGallanex
        Inherits System.Windows.Forms.UserControl

#Region " Declarations "
        '	Local declarations
        Public Enum ColorEnum As Byte
            ''' <summary>
            ''' KnownColor and SystemColor entries are color names used both as label and as color;
            ''' CustomColor entries take their label from CustomColorNames and their color from the
            ''' same position in CustomColorColors.
            ''' </summary>
            KnownColor = 0
            SystemColor = 1
            CustomColor = 2
        End Enum

        Public Enum FocusStyleEnum As Byte
            IDE = 0
            Normal = 1
        End Enum
        ''' <summary>
        ''' IDE is the default: a focused row gets the blended IDEBackgroundColor and keeps MenuText
        ''' text, while Normal uses the plain Highlight fill with HighlightText text.
        ''' </summary>
        Private m_FocusStyle As FocusStyleEnum = FocusStyleEnum.IDE


        ''' <summary>
        ''' Each default name must be one Color.FromName understands, because the same string is
        ''' both shown and turned into the swatch color.
        ''' </summary>
        Private _KnownColors As String() = Split("White,RosyBrown,PaleVioletRed,Crimson,Pink,LightPink", ",")
        ''' <summary>
        ''' No property exposes this array, so the SystemColor list is fixed.
        ''' </summary>
        Private System_Color As String() = Split("ActiveBorder,ActiveCaption,ActiveCaptionText,AppWorkspace,Control,ControlDark,ControlDarkDark,ControlLight,ControlLightLight,ControlText,Desktop,GrayText,HighLight,HighLightText,HotTrack,InactiveBorder,InactiveCaption,InactiveCaptionText,Info,InfoText,Menu,MenuText,ScrollBar,Window,WindowFrame,WindowText", ",")
        ''' <summary>
        ''' CustomColorNames and CustomColorColors are parallel arrays: entry n of the names is
        ''' shown and entry n of the colors gives its swatch and selected color, so the colors array
        ''' needs at least as many entries as the names array.
        ''' </summary>
        Private _CustomColorNames As String() = Split("Cat1,Cat2,Cat3", ",")
        Private _CustomColorColors As String() = Split("White,Pink,Blue", ",")
        Public ReadOnly Property SelectedIndex() As Integer
            Get
                Return Me.cboColor.SelectedIndex
            End Get
        End Property

        Public ReadOnly Property SelectedItem() As Object
            Get
                Return Me.cboColor.SelectedItem
            End Get
        End Property

        Public ReadOnly Property SelectedText() As String
            Get
                Return Me.cboColor.SelectedText
            End Get
        End Property

        Public ReadOnly Property SelectedValue() As Object
            Get
                Return Me.cboColor.SelectedValue
            End Get
        End Property

        Public Property CustomColorNames() As String()
            Get
                Return _CustomColorNames
            End Get
            Set(ByVal value As String())
                ' Setting either custom array reloads the combo box items from the custom names.
                _CustomColorNames = value
                LoadColors(ColorEnum.CustomColor)
            End Set
        End Property

        Public Property CustomColorColors() As String()
            Get
                Return _CustomColorColors
            End Get
            Set(ByVal value As String())
                _CustomColorColors = value
                LoadColors(ColorEnum.CustomColor)
            End Set
        End Property

        Public Property KnownColors() As String()
            Get
                Return _KnownColors
            End Get
            Set(ByVal value As String())
                _KnownColors = value
                LoadColors(ColorEnum.KnownColor)
            End Set
        End Property

        ''' <summary>
        ''' Field initializers run before the constructor body, so the blend exists before any item
        ''' is drawn, even if FocusStyle is never set; it reflects the system colors at that moment.
        ''' </summary>
        Private IDEBackgroundColor As System.Drawing.Color = CalculateIDEBackgroundColor()

#End Region

#Region " Form Events "
        ''' <summary>
        ''' The constructor does not call LoadColors, so the list stays empty until ColorType or one
        ''' of the color arrays is assigned.
        ''' </summary>
        Public Sub New()
            'This call is required by the Windows Form Designer.
            InitializeComponent()
        End Sub

#End Region


#Region "SelectedColorChanged"
        Public Event SelectedColorChanged(ByVal SelectedColor As System.Drawing.Color)

        ''' <summary>
        ''' Known and system items are parsed from the item text, while custom items look up the
        ''' same index in CustomColorColors because their text is only a label. The color is stored
        ''' before the event is raised, so handlers that read SelectedColor see the new value.
        ''' </summary>
        Private Sub cboColor_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboColor.SelectedIndexChanged
            Select Case ColorType
                Case ColorEnum.KnownColor
                    m_SelectedColor = System.Drawing.Color.FromName(cboColor.Text)
                Case ColorEnum.CustomColor
                    m_SelectedColor = System.Drawing.Color.FromName(CustomColorColors(cboColor.SelectedIndex))
                Case ColorEnum.SystemColor
                    m_SelectedColor = System.Drawing.Color.FromName(cboColor.Text)
            End Select
            RaiseEvent SelectedColorChanged(m_SelectedColor)
        End Sub
#End Region

        ''' <summary>
        ''' Item text is drawn and centered with cboColor.Font, so the inner combo box follows this
        ''' control's Font.
        ''' </summary>
        Private Sub mkc_ColorPicker_FontChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.FontChanged
            Me.cboColor.Font = Me.Font
        End Sub

        ''' <summary>
        ''' The drawing and selection handlers use this field to decide which array an item index
        ''' refers to.
        ''' </summary>
        Private m_ColorEnum As ColorEnum = ColorEnum.KnownColor


        <System.ComponentModel.Description("Gets and sets the type of color shown in list."), System.ComponentModel.Category("Display")> _
        Public Property ColorType As ColorEnum
            Get
                Return m_ColorEnum
            End Get
            Set(value As ColorEnum)
                ' Stored before the reload, since the handlers choose the array by this field.
                m_ColorEnum = value
                LoadColors(value)
            End Set
        End Property

        Private m_SelectedColor As System.Drawing.Color

        <System.ComponentModel.Description("Gets and sets the currently selected color."), System.ComponentModel.Category("Display")> _
        Public Property SelectedColor As System.Drawing.Color
            Get
                Return m_SelectedColor
            End Get
            Set(value As System.Drawing.Color)
                ' Setting SelectedIndex below raises SelectedIndexChanged when the index changes,
                ' and that handler overwrites this value with the color rebuilt from the chosen
                ' item.
                m_SelectedColor = value
                Dim i As Integer
                ' Custom entries are matched against the color strings, not the shown names,
                ' ignoring case. With the defaults, Color.Blue matches "Blue" at index 2, so
                ' "Cat3" is selected. If nothing matches, i keeps its default of 0 and the first
                ' entry is selected.
                If ColorType = ColorEnum.CustomColor Then
                    Dim index As Integer = 0
                    For Each color As Object In CustomColorColors
                        If color.ToString.ToUpper = m_SelectedColor.Name.ToUpper Then
                            i = index
                            Exit For
                        End If
                        index = index + 1
                    Next color
                Else
                    ' FindStringExact ignores case and returns -1 when no item matches, which
                    ' clears the selection. A color built from ARGB values has a hex Name, so it
                    ' never matches an item.
                    i = Me.cboColor.FindStringExact(m_SelectedColor.Name)
                End If
                ' Change the selected index..
                Me.cboColor.SelectedIndex = i
            End Set
        End Property

        <System.ComponentModel.Description("Gets and sets the focus style."), System.ComponentModel.Category("Display")> _
        Public Property FocusStyle As FocusStyleEnum
            Get
                Return m_FocusStyle
            End Get
            Set(value As FocusStyleEnum)
                m_FocusStyle = value

                ' When the focus style is IDE then the Backgroundcolor will be different when items is selected.
                ' Calculate the "IDEBackgroundColor"
                If m_FocusStyle = FocusStyleEnum.IDE Then
                    ' Only the IDE style uses the blend, so it is recomputed only on switching to
                    ' IDE, picking up any system color change since construction.
                    IDEBackgroundColor = CalculateIDEBackgroundColor()
                End If
            End Set
        End Property

#Region " DrawItem "
        Private Sub cboColor_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cboColor.DrawItem

            ' An index of -1 means there is no item to draw, for example when the list is empty.
            If e.Index = -1 Then Exit Sub ' Something wrong with item index...

            ' Test if color item has focus
            Dim HasFocus As Boolean
            ' ComboBoxEdit marks the selected item shown in the closed box. It is drawn
            ' unhighlighted even while focused, so only rows in the open list get the highlight.
            If (e.State And System.Windows.Forms.DrawItemState.ComboBoxEdit) <> 0 Then
                ' Draw OFF focus
                DrawHighlight(False, e.Graphics, e.Bounds)
                HasFocus = False
            ElseIf (e.State And System.Windows.Forms.DrawItemState.Focus) <> 0 Then
                ' Draw Normal focus
                DrawHighlight(True, e.Graphics, e.Bounds)
                HasFocus = True
            Else
                ' Draw OFF focus
                DrawHighlight(False, e.Graphics, e.Bounds)
                HasFocus = False
            End If

            ColorItem(e.Graphics, e.Bounds, e.Index, m_ColorEnum, HasFocus)
        End Sub


        ''' <summary>
        ''' Replaces all items with the names of the chosen list. For custom colors only the names
        ''' are added, and their colors are looked up by index when drawing and selecting. An empty
        ''' array has an upper bound of -1, so the loop adds nothing.
        ''' </summary>
        Private Sub LoadColors(ByVal ColorEnum As ColorEnum)
            ' Clear the old items out first
            Dim index, ColorUpperBound As Integer
            Dim ColorList() As String

            If ColorEnum = ColorEnum.KnownColor Then
                ColorList = Me.KnownColors
            ElseIf ColorEnum = ColorEnum.CustomColor Then
                ColorList = Me.CustomColorNames
            Else
                ColorList = System_Color
            End If

            ColorUpperBound = ColorList.GetUpperBound(0)
            Me.cboColor.Items.Clear()
            For index = 0 To ColorUpperBound
                Me.cboColor.Items.Add(ColorList(index))
            Next
        End Sub

        Private Sub ColorItem(ByVal ItemGraphics As System.Drawing.Graphics, _
                              ByVal ItemRectangle As System.Drawing.Rectangle, _
                              ByVal ItemIndex As Integer, _
                              ByVal ColorEnum As ColorEnum, _
                              ByVal HasFocus As Boolean)
            Dim ColorName As String = String.Empty
            Dim ColorValue As String = String.Empty

            ' In IDE style the text stays MenuText over the blended fill; only a focused row in
            ' Normal style switches to HighlightText to contrast with the Highlight fill.
            Dim sb As New System.Drawing.SolidBrush(System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.MenuText))
            If m_FocusStyle = FocusStyleEnum.Normal And HasFocus Then
                sb.Color = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.HighlightText)
            End If

            Select Case ColorEnum
                Case ColorEnum.KnownColor
                    ColorName = KnownColors(ItemIndex)
                    ColorValue = KnownColors(ItemIndex)
                Case ColorEnum.CustomColor
                    ColorName = CustomColorNames(ItemIndex)
                    ColorValue = CustomColorColors(ItemIndex)
                Case ColorEnum.SystemColor
                    ColorName = System_Color(ItemIndex)
                    ColorValue = System_Color(ItemIndex)
            End Select

            Dim sb2 As New System.Drawing.SolidBrush(System.Drawing.Color.FromName(ColorValue))
            Dim p As New System.Drawing.Pen(System.Drawing.Color.Black, 1)

            With ItemGraphics
                ' The swatch is 20 pixels wide, inset 2 pixels from the row's left and top and 4
                ' pixels shorter than the row, and the 21-wide black frame sits one pixel further
                ' out. The name starts 28 pixels in and is centered vertically: a 16-pixel row
                ' with a 13-pixel font puts the text at Top + 1.5.
                .FillRectangle(sb2, ItemRectangle.Left + 2, ItemRectangle.Top + 2, 20, ItemRectangle.Height - 4)
                .DrawRectangle(p, New System.Drawing.Rectangle(ItemRectangle.Left + 1, ItemRectangle.Top + 1, 21, ItemRectangle.Height - 3))
                .DrawString(ColorName, Me.cboColor.Font, sb, ItemRectangle.Left + 28, ItemRectangle.Top + (ItemRectangle.Height - cboColor.Font.GetHeight) / 2)
            End With
            ' The brushes and pen are created for every item drawn, so each is disposed before
            ' returning.
            sb.Dispose()
            sb2.Dispose()
            p.Dispose()
        End Sub

        Private Sub DrawHighlight(ByVal IsSelected As Boolean, _
                                  ByVal ItemGraphics As System.Drawing.Graphics, _
                                  ByVal ItemRectangle As System.Drawing.Rectangle)
            If Not IsSelected Then
                ' SystemBrushes.Window is a shared brush, so it is not disposed here, unlike the
                ' brushes this method creates.
                ItemGraphics.FillRectangle(System.Drawing.SystemBrushes.Window, ItemRectangle.Left, ItemRectangle.Top, ItemRectangle.Width, ItemRectangle.Height)
            Else
                Dim HighlightPen As New System.Drawing.Pen(System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Highlight))
                Dim HighlightBrush As New System.Drawing.SolidBrush(System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Highlight))

                ' When the focus style is IDE then the Backgroundcolor will be different when items is selected.
                ' "IDEBackgroundColor" have to be calculated before we can use it.
                If m_FocusStyle = FocusStyleEnum.IDE Then HighlightBrush.Color = IDEBackgroundColor

                ItemGraphics.FillRectangle(HighlightBrush, ItemRectangle.Left, ItemRectangle.Top, ItemRectangle.Width, ItemRectangle.Height)

                ' The outline is one pixel smaller because DrawRectangle also paints the right and
                ' bottom edge pixels, which would otherwise fall outside the row.
                ItemGraphics.DrawRectangle(HighlightPen, ItemRectangle.Left, ItemRectangle.Top, ItemRectangle.Width - 1, ItemRectangle.Height - 1)

                HighlightPen.Dispose()
                HighlightBrush.Dispose()
            End If
        End Sub
#End Region

        ''' <summary>
        ''' Blends Highlight and Window as opaque colors, weighting each channel by 70/255 and
        ''' 185/255. For example, a Highlight red of 0 and a Window red of 255 give 0 + 255 ×
        ''' 185/255 = 185. The weights sum to one, so each result fits in a Byte, and the Double
        ''' result is rounded when it is stored.
        ''' </summary>
        Private Function CalculateIDEBackgroundColor() As Drawing.Color
            '* Calculate the new color values (mix of the highlight color and the window color)
            Dim bPercent As Integer = 70
            Dim bPercent2 As Integer = 255 - bPercent

            Dim c1 As System.Drawing.Color
            c1 = System.Drawing.Color.FromArgb(255, System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Highlight))

            Dim c2 As System.Drawing.Color
            c2 = System.Drawing.Color.FromArgb(255, System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Window))

            Dim MyR As Byte = (c1.R * bPercent / 255) + (c2.R * CSng(bPercent2 / 255))
            ' MyG holds the blue blend and MyB the green blend; the Return passes them in that
            ' crossed order, so green and blue each land in their own channel.
            Dim MyG As Byte = (c1.B * bPercent / 255) + (c2.B * CSng(bPercent2 / 255))
            Dim MyB As Byte = (c1.G * bPercent / 255) + (c2.G * CSng(bPercent2 / 255))

            Return System.Drawing.Color.FromArgb(255, MyR, MyB, MyG)
        End Function
    End Class
End Namespace
