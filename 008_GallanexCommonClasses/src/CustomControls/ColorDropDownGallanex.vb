' Owner-drawn colour drop-down that fills an inner combo box from one of three string lists,
' chosen by ColorType. The lists are known colour names, system colour names, or custom display
' names paired by index with the colour names in CustomColorColors. LoadColors rebuilds the items
' whenever ColorType or any list changes. DrawItem paints each row's background through
' DrawHighlight and then a swatch and label through ColorItem. Choosing an item turns its colour
' name into a Color with Color.FromName, stores it and raises SelectedColorChanged, while the
' SelectedColor setter works backwards by finding the matching item and selecting it. The IDE
' focus style fills the focused row with a blend of the system Highlight and Window colours made
' by CalculateIDEBackgroundColor.
Imports System
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Drawing
Namespace CustomControls
<ToolboxBitmap(GetType(ComboBox))> _
Partial Public Class ColorDropDownGallanex


#Region "Declarations"

    ''Color properties

    Private _KnownColors() As String = Split("White,RosyBrown,PaleVioletRed,Crimson,Pink,LightPink", ",")
    ''' <summary>
    ''' Each string here is both the row label and the name passed to Color.FromName for that row's
    ''' swatch and selected colour.
    ''' </summary>
    Private System_Color() As String = Split("ActiveBorder,ActiveCaption,ActiveCaptionText,AppWorkspace,Control,ControlDark,ControlDarkDark,ControlLight,ControlLightLight,ControlText,Desktop,GrayText,HighLight,HighLightText,HotTrack,InactiveBorder,InactiveCaption,InactiveCaptionText,Info,InfoText,Menu,MenuText,ScrollBar,Window,WindowFrame,WindowText", ",")
    ''' <summary>
    ''' Display names for the CustomColor list. Entry i is painted with entry i of
    ''' _CustomColorColors, so that array needs at least as many entries as this one.
    ''' </summary>
    Private _CustomColorNames() As String = Split("Cat1,Cat2,Cat3", ",")
    Private _CustomColorColors() As String = Split("White,Pink,Blue", ",")

    Public Enum ColorEnum As Byte
        KnownColor
        SystemColor
        CustomColor
    End Enum

    ''' <summary>
    ''' Computed once when the control is built. Only assigning FocusStyle to IDE recomputes it, so
    ''' system colour changes made after that are not picked up until the next such assignment.
    ''' </summary>
    Private IDEBackgroundColor As Color = CalculateIDEBackgroundColor()
    Private m_ColorEnum As ColorEnum = ColorEnum.KnownColor
    ''' <summary>
    ''' Set either from the chosen item or directly by the SelectedColor setter, so it can hold a
    ''' colour that matches no item.
    ''' </summary>
    Private m_SelectedColor As Color

    ''Focus style
    Public Enum FocusStyleEnum As Byte
        IDE
        Normal
    End Enum

    Private m_FocusStyle As FocusStyleEnum = FocusStyleEnum.IDE

#End Region

#Region "Code"

    ''Routine for holding current selected index
    Public ReadOnly Property SelectedIndex() As Integer
        Get
            Return cboColor.SelectedIndex
        End Get
    End Property


    ''Routine for holding current selected item
    Public ReadOnly Property SelectedItem() As Object
        Get
            Return cboColor.SelectedItem
        End Get
    End Property


    ''Routine for holding current selected text
    Public ReadOnly Property SelectedText() As String
        Get
            Return cboColor.Text
        End Get
    End Property


    ''Routine for holding current selected value
    Public ReadOnly Property SelectedValue() As Object
        Get
            Return cboColor.SelectedValue
        End Get
    End Property


    ''Custom color's names
    Public Property CustomColorNames() As String()
        Get
            Return _CustomColorNames
        End Get
        Set(ByVal Value As String())
            ' This reloads the list for the current ColorType.
            _CustomColorNames = Value
            ' Reloads the list for the current ColorType even when that type does not show this
            ' array, and the reload clears the items either way.
            LoadColors(m_ColorEnum)
        End Set
    End Property


    ''Custom color's color
    Public Property CustomColorColors() As String()
        Get
            Return _CustomColorColors
        End Get
        Set(ByVal Value As String())
            _CustomColorColors = Value
            LoadColors(m_ColorEnum)
        End Set
    End Property


    ''Known colors
    Public Property KnownColors() As String()
        Get
            Return _KnownColors
        End Get
        Set(ByVal Value As String())
            _KnownColors = Value
            LoadColors(m_ColorEnum)
        End Set
    End Property


    Public Sub New()

        ''Initialize components
        InitializeComponent()
        ' The list can only be filled after InitializeComponent has created cboColor. The starting
        ' type is KnownColor.
        LoadColors(m_ColorEnum)

    End Sub

    ' Raise an event when the color has been changed.
    Public Event SelectedColorChanged(ByVal SelectedColor As Color)


    ''Text for the selected color
    Private Sub cboColor_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboColor.SelectedIndexChanged

        ' Known and system rows carry their colour name as text, so the text converts directly.
        ' Custom rows carry a display name, so the index looks up the paired colour name instead.
        ' For example, index 2 of the default lists shows Cat3 and yields Blue.
        Select Case ColorType
            Case ColorEnum.KnownColor
                m_SelectedColor = Color.FromName(cboColor.Text)
            Case ColorEnum.CustomColor
                m_SelectedColor = Color.FromName(CustomColorColors(cboColor.SelectedIndex))
            Case ColorEnum.SystemColor
                m_SelectedColor = Color.FromName(cboColor.Text)
        End Select

        ' Raise the event.
        RaiseEvent SelectedColorChanged(m_SelectedColor)

    End Sub

    ''Set the font
    Private Sub mkc_ColorPicker_FontChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.FontChanged
        ' Item text is drawn and vertically centred using cboColor's font, so that font must
        ' follow the control's font.
        cboColor.Font = Me.Font
    End Sub

    ''Enumerator of ColorType
    <Description("Gets and sets the type of color shown in list."), Category("Display")> _
    Public Property ColorType() As ColorEnum
        Get
            Return m_ColorEnum
        End Get
        Set(ByVal value As ColorEnum)
            m_ColorEnum = value
            LoadColors(value)
        End Set
    End Property


    ''Get and set the select color
    <Category("Display"), Description("Gets and sets the currently selected color.")> _
    Public Property SelectedColor() As Color
        Get
            Return m_SelectedColor
        End Get
        Set(ByVal value As Color)
            m_SelectedColor = value
            ' Index starts at 0, so a custom colour with no match in CustomColorColors selects the
            ' first item.
            Dim Index As Integer

            ''Get the index of the desired color
            If ColorType = ColorEnum.CustomColor Then
                Dim CurrIndex As Integer = 0
                Dim item As Object
                For Each item In CustomColorColors
                    ' The comparison ignores case and uses the colour's Name. For example,
                    ' Color.Pink has the Name Pink, which matches index 1 of the default custom
                    ' list.
                    If item.ToString.ToUpper = m_SelectedColor.Name.ToUpper Then
                        Index = CurrIndex
                        Exit For
                    End If
                    CurrIndex = CurrIndex + 1
                Next item
            Else
                ' FindStringExact ignores case and returns -1 when nothing matches. A colour built
                ' from ARGB values has a hex Name such as ffff0000, so it matches no item.
                Index = cboColor.FindStringExact(m_SelectedColor.Name)
            End If

            ''Set the index
            cboColor.SelectedIndex = Index
            ' Selecting an index can raise SelectedIndexChanged, which rewrites m_SelectedColor
            ' from the item. When nothing matched, the requested colour is put back so the getter
            ' returns what was set.
            If Index = -1 Then m_SelectedColor = value

        End Set
    End Property


    ''Get and set the type of focus
    <Category("Display"), Description("Gets and sets the focus style.")> _
    Public Property FocusStyle() As FocusStyleEnum
        Get
            Return m_FocusStyle
        End Get
        Set(ByVal value As FocusStyleEnum)
            m_FocusStyle = value
            ' Recomputes the blend from the current system colours each time the IDE style is
            ' assigned.
            If m_FocusStyle = FocusStyleEnum.IDE Then IDEBackgroundColor = CalculateIDEBackgroundColor()
        End Set
    End Property


    ''Event handler for drawing the combo box
    Private Sub cboColor_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cboColor.DrawItem

        Dim HasFocus As Boolean

        ''Make sure we did not get the -1 index
        If e.Index = -1 Then

            ' Index -1 means there is no item to draw, so nothing is painted.
            Exit Sub

        Else

            ''Find out if we were called to draw the selected text
            If (e.State And DrawItemState.ComboBoxEdit) <> 0 Then

                ' ComboBoxEdit marks the edit area of the closed box, which is always drawn
                ' without the highlight.
                DrawHighlight(False, e.Graphics, e.Bounds)

                HasFocus = False

            Else

                ''Determine state of control
                If (e.State And DrawItemState.Focus) <> 0 Then

                    DrawHighlight(True, e.Graphics, e.Bounds)

                    HasFocus = True

                Else

                    DrawHighlight(False, e.Graphics, e.Bounds)

                    HasFocus = False

                End If
            End If

            ' The swatch and text are drawn after the background so they sit on top of it.
            ColorItem(e.Graphics, e.Bounds, e.Index, m_ColorEnum, HasFocus)

        End If

    End Sub


    ''Load the colors
    Private Sub LoadColors(ByVal ColorEnum As ColorEnum)
        Dim ColorArray() As String
        Dim Cnt As Integer


        ' Any type other than KnownColor or CustomColor loads the system colour list.
        If ColorEnum = ColorEnum.KnownColor Then

            ''Get array of known colors
            ColorArray = KnownColors

        ElseIf ColorEnum = ColorEnum.CustomColor Then

            ''Get Array of custom colors
            ColorArray = CustomColorNames

        Else

            ''Get Array of system colors
            ColorArray = System_Color

        End If


        ''Get count of the array
        Cnt = ColorArray.GetUpperBound(0)

        ''Clear combo
        cboColor.Items.Clear()

        ''Reload the combo with proper color set
        For I As Integer = 0 To Cnt
            ' Cnt is the last index, so an empty array gives -1 and leaves the list empty. The
            ' items are plain strings, which cboColor.Text and FindStringExact then work on.
            cboColor.Items.Add(ColorArray(I))
        Next

    End Sub

    Private Sub ColorItem(ByVal ItemGraphics As Graphics, ByVal ItemRectangle As Rectangle, ByVal ItemIndex As Integer, ByVal ColorEnum As ColorEnum, ByVal HasFocus As Boolean)

        ' Uses MenuText by default. Only the Normal style with focus switches to HighlightText,
        ' because the IDE style puts a mostly Window-coloured blend under the text.
        Dim TextBrush As New SolidBrush(Color.FromKnownColor(KnownColor.MenuText))

        Dim ItemText As String = String.Empty

        Dim ItemColor As String = String.Empty
        Dim ColorBrush As SolidBrush
        Dim BorderPen As Pen

        ''if we are not highlighted then there is no reason to force the
        ''highlight color to change.
        If m_FocusStyle = FocusStyleEnum.Normal And HasFocus Then
            TextBrush.Color = Color.FromKnownColor(KnownColor.HighlightText)
        End If

        ''Set the color
        Select Case ColorEnum

            Case ColorEnum.KnownColor
                ItemText = KnownColors(ItemIndex)
                ItemColor = KnownColors(ItemIndex)

            Case ColorEnum.CustomColor
                ItemText = CustomColorNames(ItemIndex)
                ' ItemIndex comes from the list LoadColors built from CustomColorNames, so
                ' CustomColorColors must be at least that long.
                ItemColor = CustomColorColors(ItemIndex)

            Case ColorEnum.SystemColor
                ItemText = System_Color(ItemIndex)
                ItemColor = System_Color(ItemIndex)

        End Select

        ColorBrush = New SolidBrush(Color.FromName(ItemColor))

        BorderPen = New Pen(Color.Black, 1.0!)

        ''Draw objects in the combo
        ItemGraphics.FillRectangle(ColorBrush, ItemRectangle.Left + 2, ItemRectangle.Top + 2, 20, ItemRectangle.Height - 4)

        ' The swatch fills 20 pixels starting at Left+2. DrawRectangle covers width+1 pixels, so a
        ' 21-wide border starting at Left+1 ends at Left+22 and frames the swatch with a one-pixel
        ' line.
        ItemGraphics.DrawRectangle(BorderPen, New Rectangle(ItemRectangle.Left + 1, ItemRectangle.Top + 1, 21, ItemRectangle.Height - 3))

        ' Text starts 28 pixels in, past the swatch, and is centred vertically. For example, a
        ' 16-pixel row with a 13-pixel font height starts the text 1.5 pixels below Top.
        ItemGraphics.DrawString(ItemText, cboColor.Font, TextBrush, ItemRectangle.Left + 28, ItemRectangle.Top + ((ItemRectangle.Height - cboColor.Font.GetHeight) / 2))

        ''Dispose of brush and pens
        TextBrush.Dispose()
        ColorBrush.Dispose()
        BorderPen.Dispose()

    End Sub


    Private Sub DrawHighlight(ByVal IsSelected As Boolean, _
                                 ByVal ItemGraphics As Graphics, _
                                 ByVal ItemRectangle As Rectangle)

        Dim HighlightBrush As SolidBrush
        Dim BorderPen As Pen


        If Not IsSelected Then

            ' Unselected rows are cleared to the window colour so that any earlier highlight is
            ' painted over.
            ItemGraphics.FillRectangle(SystemBrushes.Window, ItemRectangle.Left, ItemRectangle.Top, ItemRectangle.Width, ItemRectangle.Height)

        Else

            ''Create the pen and brush to draw the focus rectangle
            BorderPen = New Pen(Color.FromKnownColor(KnownColor.Highlight))
            HighlightBrush = New SolidBrush(Color.FromKnownColor(KnownColor.Highlight))

            ''Determine system
            If m_FocusStyle = FocusStyleEnum.IDE Then

                ''Define the focus color
                HighlightBrush.Color = IDEBackgroundColor

            End If

            ItemGraphics.FillRectangle(HighlightBrush, ItemRectangle.Left, ItemRectangle.Top, ItemRectangle.Width, ItemRectangle.Height)
            ' Width-1 and Height-1 keep the one-pixel border inside the item bounds, because
            ' DrawRectangle draws one pixel past the given size.
            ItemGraphics.DrawRectangle(BorderPen, ItemRectangle.Left, ItemRectangle.Top, ItemRectangle.Width - 1, ItemRectangle.Height - 1)

            ''Dispose of objects
            BorderPen.Dispose()
            HighlightBrush.Dispose()

        End If

    End Sub


    Private Function CalculateIDEBackgroundColor() As Color

        Dim IDEBackColor As Color
        ' This is the Highlight colour's weight out of 255, and the Window colour gets the
        ' remaining 185/255.
        Dim PercentOfBlue As Integer = 70

        Dim ForeColor As Color = Color.FromArgb(255, Color.FromKnownColor(KnownColor.Highlight))
        Dim BackColor As Color = Color.FromArgb(255, Color.FromKnownColor(KnownColor.Window))

        ' Each channel is a weighted average, so the result stays within 0 to 255 and CByte cannot
        ' overflow. For example, Highlight (0,120,215) over a white Window gives R 185, G 218
        ' (217.9 rounded) and B 244.
        Dim Red As Byte = CByte(CSng(ForeColor.R * PercentOfBlue / 255 + BackColor.R * CSng((255 - PercentOfBlue) / 255)))
        Dim Blue As Byte = CByte(CSng(ForeColor.B * PercentOfBlue / 255 + BackColor.B * CSng((255 - PercentOfBlue) / 255)))
        Dim Green As Byte = CByte(CSng(ForeColor.G * PercentOfBlue / 255 + BackColor.G * CSng((255 - PercentOfBlue) / 255)))

        IDEBackColor = Color.FromArgb(255, Red, Green, Blue)

        Return IDEBackColor

    End Function
#End Region

End Class
End Namespace
