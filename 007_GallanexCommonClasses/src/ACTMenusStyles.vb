' Provides owner-drawn WinForms menu entries through two nested MenuItem subclasses. IconMenuItem
' paints a left strip holding a check mark or icon, followed by the item text. SeperatorMenuItem
' paints a thin horizontal rule. Each constructor sets OwnerDraw, so WinForms calls OnMeasureItem
' to size the entry and then OnDrawItem whenever it is painted. Both methods take their text from
' GetRealText and use the same font and StringFormat settings, so the measured width matches what
' is drawn. The font each item creates is released in Dispose, along with the icon for
' IconMenuItem.
Imports System.ComponentModel

Public Class ACTMenusStyles

    ''' <summary>
    ''' Menu Item with an Icon!
    ''' </summary>
    Public Class IconMenuItem
        Inherits System.Windows.Forms.MenuItem

        ''' <summary>
        ''' Drawn in the strip when the item is not checked; Dispose disposes it, so the item takes
        ''' ownership of the Icon passed to the constructor or to the Icon property.
        ''' </summary>
        Private m_Icon As Icon
        Private m_Font As Font
        Private m_Checked As Boolean
        ''' <summary>
        ''' Stored and returned by TagString only; the sizing and drawing code never reads it.
        ''' </summary>
        Private m_Tag As String
        ''' <summary>
        ''' Stored and returned by Field only; like TagString, it has no effect on how the item
        ''' looks.
        ''' </summary>
        Private m_Field As String

        Public Sub New(ByVal text As String, ByVal icon As Icon, ByVal onClick As EventHandler, ByVal shortcut As Shortcut)
            MyBase.New(text, onClick, shortcut)
            ' OwnerDraw makes WinForms raise MeasureItem and DrawItem, so the two overrides below
            ' take over sizing and painting; without it the default text-only rendering would be
            ' used.
            Me.OwnerDraw = True
            ' The font is created per item, used by both measuring and drawing, and disposed in
            ' Dispose.
            m_Font = New Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
            m_Checked = False
            m_Icon = icon
        End Sub

        ''' <summary>
        ''' Releases the font and icon only on an explicit dispose (disposing True), then lets the
        ''' base MenuItem clean up.
        ''' </summary>
        Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                If m_Font IsNot Nothing Then
                    m_Font.Dispose()
                    m_Font = Nothing
                End If
                If m_Icon IsNot Nothing Then
                    m_Icon.Dispose()
                    m_Icon = Nothing
                End If
            End If
            MyBase.Dispose(disposing)
        End Sub

        Public Property Icon() As Icon
            Get
                Return m_Icon
            End Get
            Set(ByVal value As Icon)
                m_Icon = value
            End Set
        End Property
        ''' <summary>
        ''' Wraps the base Checked property; OnDrawItem tests it to draw the embedded check icon in
        ''' place of m_Icon.
        ''' </summary>
        Public Property isChecked() As Boolean
            Get
                Return Me.Checked
            End Get
            Set(ByVal value As Boolean)
                Me.Checked = value
            End Set
        End Property
        Public Property TagString() As String
            Get
                Return m_Tag
            End Get
            Set(ByVal value As String)
                m_Tag = value
            End Set
        End Property
        Public Property Field() As String
            Get
                Return m_Field
            End Get
            Set(ByVal value As String)
                m_Field = value
            End Set
        End Property

        ''' <summary>
        ''' Determine the size that the image will be drawn at
        ''' </summary>
        Protected Overrides Sub OnMeasureItem(ByVal e As MeasureItemEventArgs)

            ' HotkeyPrefix.Show keeps '&' from being measured as a character, and the tab stops
            ' match OnDrawItem, so the measured width agrees with the painted text.
            Dim format As System.Drawing.StringFormat = New System.Drawing.StringFormat
            format.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.Show
            format.SetTabStops(60, New Single() {0})

            MyBase.OnMeasureItem(e)
            ' Fixed 22-pixel height; OnDrawItem places the icon and text 5 pixels below the top of
            ' the bounds.
            e.ItemHeight = 22
            ' Width is the measured text width plus 20 pixels, so text measuring 80.4 pixels gives
            ' an ItemWidth of 100; the 10000 layout width keeps ordinary menu text on one line.
            e.ItemWidth = CInt(e.Graphics.MeasureString(GetRealText, m_Font, 10000, format).Width) + 20
            format.Dispose()
            format = Nothing
        End Sub

        ''' <summary>
        ''' The real menu text
        ''' </summary>
        Private Function AppendShortcut() As String
            ' Builds Text, a tab and the shortcut's display name from the Keys TypeConverter, so
            ' Shortcut.CtrlO yields "Open", a tab, then "Ctrl+O"; the tab lines up with the
            ' 60-pixel tab stop.
            Dim RealText As String = Me.Text
            If Me.ShowShortcut And Me.Shortcut <> Shortcut.None Then
                Dim key As Keys = CType(Me.Shortcut, System.Windows.Forms.Keys)
                RealText += CType(Convert.ToChar(Keys.Tab), String) + TypeDescriptor.GetConverter(GetType(Keys)).ConvertToString(key)
            End If
            Return RealText
        End Function

        ''' <summary>
        ''' Handles the actual rendering of our ImageMenuItems
        ''' </summary>
        Protected Overrides Sub OnDrawItem(ByVal e As DrawItemEventArgs)

            ' Any exception while painting is swallowed, so a failed draw leaves the item partly
            ' painted rather than breaking the menu.
            Try
                Dim isSelected As Boolean
                MyBase.OnDrawItem(e)

                ' Clears the whole item to white first so a highlight from an earlier selected
                ' paint does not remain.
                Dim brush As Brush = New SolidBrush(Color.White)
                e.Graphics.FillRectangle(brush, e.Bounds)
                brush.Dispose()

                ' For a selected item, the highlight is inset from the bounds: bounds 0,0,150,22
                ' give a rectangle at 0,3 of size 148x18, filled translucent blue (alpha 100) and
                ' outlined in solid blue.
                If (e.State And DrawItemState.Selected) <> 0 Then
                    Dim itemRect As Rectangle = e.Bounds
                    Dim selectionRect As Rectangle
                    Dim imageRect As Rectangle

                    itemRect.Width = 24
                    selectionRect = e.Bounds
                    imageRect = e.Bounds
                    imageRect.Y += 3
                    imageRect.Width -= 2
                    imageRect.Height -= 4
                    isSelected = True

                    brush = New SolidBrush(Color.FromArgb(100, 122, 150, 222))
                    e.Graphics.FillRectangle(brush, imageRect)
                    Using p As New Pen(Color.FromArgb(0, 0, 255))
                        e.Graphics.DrawRectangle(p, imageRect)
                    End Using

                    ' A checked item shows the check icon instead of its own icon; the check icon
                    ' is loaded from resources on each paint and disposed by Using.
                    If Me.isChecked Then
                        Using chk As Icon = IconMenuItem.GetEmbeddedIcon("MenuChecked.ico")
                            e.Graphics.DrawIcon(chk, e.Bounds.Left + 5, e.Bounds.Top + 5)
                        End Using
                    ElseIf (m_Icon IsNot Nothing) Then
                        e.Graphics.DrawIcon(m_Icon, e.Bounds.Left + 5, e.Bounds.Top + 5)
                    End If

                Else
                    ' When not selected, a 24-pixel strip on the left is filled with the Control
                    ' colour behind the icon, and the area from X+24 onward is filled white.
                    Dim itemRect As Rectangle = e.Bounds
                    Dim imageRect As Rectangle
                    itemRect.Width = 24

                    imageRect = e.Bounds
                    imageRect.X += 24

                    e.Graphics.FillRectangle(SystemBrushes.Control, itemRect)
                    If Me.isChecked Then
                        Using chk As Icon = IconMenuItem.GetEmbeddedIcon("MenuChecked.ico")
                            e.Graphics.DrawIcon(chk, e.Bounds.Left + 5, e.Bounds.Top + 5)
                        End Using
                    ElseIf (m_Icon IsNot Nothing) Then
                        e.Graphics.DrawIcon(m_Icon, e.Bounds.Left + 5, e.Bounds.Top + 5)
                    End If
                    brush = SystemBrushes.Menu
                    brush = New SolidBrush(Color.White)
                    e.Graphics.FillRectangle(brush, imageRect)
                    brush.Dispose()

                End If
                If isSelected = True Then
                    brush.Dispose()
                End If
                brush = Nothing


                ' Same format as OnMeasureItem; text starts at Left+27, just past the 24-pixel
                ' icon strip.
                Dim format As StringFormat = New StringFormat()
                format.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.Show
                format.SetTabStops(60, New Single() {0})

                Dim textBrush As Brush = New SolidBrush(Color.Black)
                e.Graphics.DrawString(GetRealText, m_Font, textBrush, e.Bounds.Left + 27, e.Bounds.Top + 5, format)

                textBrush.Dispose()
                textBrush = Nothing

                format.Dispose()
                format = Nothing
            Catch ex As Exception

            End Try

        End Sub

        ''' <summary>
        ''' Get's the clean version of our menu text without the Shortcut
        ''' </summary>
        Private Function GetRealText() As String
            Try

                Dim RealText As String = Me.Text
                If Me.ShowShortcut And Me.Shortcut <> Shortcut.None Then
                    Dim key As Keys = CType(Me.Shortcut, System.Windows.Forms.Keys)
                End If
                Return RealText

            Catch ex As Exception
            End Try

            Return Me.Text
        End Function

        ''' <summary>
        ''' Gets an icon of embedded resource within this assembly
        ''' </summary>
        Public Shared Function GetEmbeddedIcon(ByVal strName As String) As Icon
            Dim sIcon As String = String.Empty
            sIcon = Reflection.Assembly.GetExecutingAssembly.GetName.Name + "." + strName
            Using s As System.IO.Stream = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(sIcon.Substring(sIcon.IndexOf(".") + 1))
                Return New Icon(s)
            End Using
        End Function

    End Class
    ''' <summary>
    ''' Separator drawn as a gray line; it uses the same owner-draw cycle as IconMenuItem.
    ''' </summary>
    Public Class SeperatorMenuItem
        Inherits System.Windows.Forms.MenuItem

        Private m_Font As Font

        Public Sub New(ByVal text As String)
            ' The base item always gets "-" as its text, whatever is passed in.
            MyBase.New("-")
            Me.OwnerDraw = True
            m_Font = New Font("Microsoft Sans Serif", 8.0!)
        End Sub

        Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso m_Font IsNot Nothing Then
                m_Font.Dispose()
                m_Font = Nothing
            End If
            MyBase.Dispose(disposing)
        End Sub

        ''' <summary>
        ''' Determine the size that the image will be drawn at
        ''' </summary>
        Protected Overrides Sub OnMeasureItem(ByVal e As MeasureItemEventArgs)

            Dim format As StringFormat = New StringFormat()
            format.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.Show
            format.SetTabStops(60, New Single() {0})

            MyBase.OnMeasureItem(e)
            ' A fixed 5-pixel height keeps the separator thin. The width comes from GetRealText's
            ' fixed underscore string plus 10 pixels, so it does not depend on Text.
            e.ItemHeight = 5
            e.ItemWidth = CInt(e.Graphics.MeasureString(GetRealText, m_Font, 10000, format).Width) + 10
            format.Dispose()
            format = Nothing

        End Sub

        ''' <summary>
        ''' The real menu text
        ''' </summary>
        Private Function AppendShortcut() As String
            Dim RealText As String = Me.Text
            If Me.ShowShortcut And Me.Shortcut <> Shortcut.None Then
                Dim key As Keys = CType(Me.Shortcut, System.Windows.Forms.Keys)
                RealText += CType(Convert.ToChar(Keys.Tab), String) + TypeDescriptor.GetConverter(GetType(Keys)).ConvertToString(key)
            End If
            Return RealText
        End Function

        ''' <summary>
        ''' Handles the actual rendering of our ImageMenuItems
        ''' </summary>
        Protected Overrides Sub OnDrawItem(ByVal e As DrawItemEventArgs)

            Try
                MyBase.OnDrawItem(e)
                Dim isSelected As Boolean
                Dim brush As Brush

                ' The selected look uses the same inset translucent highlight and blue border as
                ' IconMenuItem.
                If (e.State And DrawItemState.Selected) <> 0 Then

                    Dim itemRect As Rectangle = e.Bounds
                    Dim selectionRect As Rectangle
                    Dim imageRect As Rectangle
                    itemRect.Width = 24
                    selectionRect = e.Bounds
                    imageRect = e.Bounds
                    imageRect.Y += 3
                    imageRect.Width -= 2
                    imageRect.Height -= 4
                    isSelected = True
                    brush = New SolidBrush(Color.FromArgb(100, 122, 150, 222))
                    e.Graphics.FillRectangle(brush, imageRect)
                    Using p As New Pen(Color.FromArgb(0, 0, 255))
                        e.Graphics.DrawRectangle(p, imageRect)
                    End Using
                Else
                    ' When not selected, the left 24-pixel strip is filled, and a 1-pixel gray
                    ' line runs from X+28, Y+3 for the full bounds width. Bounds 0,0,150,5 give a
                    ' line from (28,3) to (178,3).
                    Dim itemRect As Rectangle = e.Bounds
                    Dim imageRect As Rectangle
                    itemRect.Width = 24

                    imageRect = e.Bounds
                    imageRect.X += 28
                    imageRect.Y += 3

                    e.Graphics.FillRectangle(SystemBrushes.Control, itemRect)
                    brush = SystemBrushes.Menu

                    Using p As New Pen(Color.FromArgb(172, 168, 153))
                        e.Graphics.DrawLine(p, imageRect.X, imageRect.Y, imageRect.X + imageRect.Width, imageRect.Y)
                    End Using
                End If
                If isSelected = True Then
                    brush.Dispose()
                End If
                brush = Nothing


                Dim format As StringFormat = New StringFormat()
                format.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.Show
                format.SetTabStops(60, New Single() {0})

                Dim textBrush As Brush = New SolidBrush(Color.Black)
                e.Graphics.DrawString(GetRealText, m_Font, textBrush, e.Bounds.Left + 27, e.Bounds.Top + 5, format)

                textBrush.Dispose()
                textBrush = Nothing

                format.Dispose()
                format = Nothing
            Catch ex As Exception

            End Try
        End Sub

        ''' <summary>
        ''' Get's the clean version of our menu text without the Shortcut
        ''' </summary>
        Private Function GetRealText() As String
            Try

                Dim RealText As String = Me.Text
                If Me.ShowShortcut And Me.Shortcut <> Shortcut.None Then
                    Dim key As Keys = CType(Me.Shortcut, System.Windows.Forms.Keys)
                End If
                ' Always returns the fixed underscore string, so both measuring and drawing ignore
                ' the item's Text; the Me.Text fallback below is reached only if the Try block
                ' throws.
                Return "____________________"
            Catch ex As Exception
            End Try

            Return Me.Text
        End Function
    End Class

End Class
