' Provides two owner-drawn Windows Forms menu item classes inside ACTMenusStyles: an item that
' paints an icon or check mark in a 24-pixel left gutter beside its text, and a separator item.
' Each constructor sets OwnerDraw, so the menu calls OnMeasureItem to size the item and then
' OnDrawItem on each repaint. Both steps use the same font and tab settings, so the measured width
' matches the drawn text. Selected items get a translucent blue highlight with a solid blue
' border; unselected items get a control-colored gutter beside a white body or a thin line. Each
' item owns its font, and the icon item also owns its icon, and releases them in Dispose.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Reflection


Public Class ACTMenusStyles

#Region "Icon Menu Item"
    ''' <summary>
    ''' Menu item that draws its own icon, or a check mark when checked, to the left of its text.
    ''' </summary>
    Public Class IconMenuItem
        Inherits Windows.Forms.MenuItem
        ''' <summary>
        ''' Owned by the item and disposed in Dispose, so an icon handed in here should not be
        ''' shared with another item or disposed elsewhere while the menu is shown.
        ''' </summary>
        Private m_Icon As Icon = Nothing
        ''' <summary>
        ''' Used for both measuring and drawing, so changing it changes the item width and the text
        ''' rendering together.
        ''' </summary>
        Private m_Font As Font = New Font("Tahoma", 8, FontStyle.Regular, GraphicsUnit.Point, CType(204, Byte))
        Private m_Checked As Boolean = False
        ''' <summary>
        ''' Free-form strings exposed through TagString and Field; nothing in this class reads them.
        ''' </summary>
        Private m_Tag As String
        Private m_Field As String
        Public Sub New(ByVal text As String, ByVal icon As Icon, ByVal onClick As EventHandler, ByVal shortcut As Shortcut)
            MyBase.New(text, onClick, shortcut)
            Me.OwnerDraw = True 'set owner draw

            Me.m_Icon = icon 'Set icon.

        End Sub
        ''' <summary>
        ''' Releases the font and icon only when called with disposing True, then lets the base
        ''' MenuItem clean up.
        ''' </summary>
        Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                If Me.m_Font IsNot Nothing Then
                    Me.m_Font.Dispose()
                    Me.m_Font = Nothing
                End If
                If Me.m_Icon IsNot Nothing Then
                    Me.m_Icon.Dispose()
                    Me.m_Icon = Nothing
                End If
            End If
            MyBase.Dispose(disposing)
        End Sub

        Public Property Icon() As Icon
            Get
                Return Me.m_Icon
            End Get
            Set(ByVal Value As Icon)
                Me.m_Icon = Value
            End Set
        End Property

        ''' <summary>
        ''' Wraps the base Checked flag; OnDrawItem reads it to draw the check icon in place of the
        ''' item's own icon.
        ''' </summary>
        Public Property isChecked() As Boolean
            Get
                Return Checked
            End Get
            Set(ByVal value As Boolean)
                Checked = value
            End Set
        End Property

        Public Property TagString() As String
            Get
                Return Me.m_Tag
            End Get
            Set(ByVal value As String)
                Me.m_Tag = value
            End Set
        End Property
        Public Property Field() As String
            Get
                Return Me.m_Field
            End Get
            Set(ByVal value As String)
                Me.m_Field = value
            End Set
        End Property




        ''' <summary>
        ''' Height is fixed at 22 pixels, and width is the text width plus 20. For example, text
        ''' measuring 80.4 pixels becomes 80 after conversion to Integer, giving a width of 100.
        ''' </summary>
        Protected Overloads Overrides Sub OnMeasureItem(ByVal e As System.Windows.Forms.MeasureItemEventArgs)
            Dim sf As StringFormat = New StringFormat
            sf.HotkeyPrefix = HotkeyPrefix.Show
            ' Tab characters align from an offset of 60, the same setting OnDrawItem uses.
            sf.SetTabStops(60, New Single(0) {})
            MyBase.OnMeasureItem(e)

            e.ItemHeight = 22
            ' A layout width of 10000 keeps the text on one line while it is measured.
            e.ItemWidth = CType(e.Graphics.MeasureString(Me.GetRealText, Me.m_Font, 10000, sf).Width, Integer) + 20
            sf.Dispose()
            sf = Nothing

        End Sub

        ''' <summary>
        ''' Builds the text, a tab, and the shortcut's display name (such as Ctrl+S) from the Keys
        ''' type converter.
        ''' </summary>
        Private Function AppendShortcut() As String
            Dim s As String = Me.Text
            If (Me.ShowShortcut And (Me.Shortcut <> Shortcut.None)) Then
                Dim keys As Keys = CType(Me.Shortcut, Keys)
                s = (s + Convert.ToChar(9) + TypeDescriptor.GetConverter(GetType(Keys)).ConvertToString(keys))
            End If
            Return s
        End Function

        ''' <summary>
        ''' Paints the whole item white first, then draws either the selected highlight or the
        ''' gutter, and finally the text. Any exception is swallowed, so a failed paint leaves the
        ''' item partly drawn rather than reaching the menu.
        ''' </summary>
        Protected Overloads Overrides Sub OnDrawItem(ByVal e As DrawItemEventArgs)
            Dim b As Brush
            Dim disposeBrush As Boolean = False
            Try
                MyBase.OnDrawItem(e)
                'draw background
                b = New SolidBrush(Color.White)
                e.Graphics.FillRectangle(b, e.Bounds)
                b.Dispose()

                'draw icon
                If (e.State And DrawItemState.Selected) Then
                    'draw rectangle
                    Dim rIcon2 As Rectangle = e.Bounds
                    rIcon2.Width = 24
                    Dim atm As Rectangle = e.Bounds

                    ' Highlight box: for bounds 22 pixels tall at Y 0, it starts at Y 3 and is 18
                    ' pixels tall, and it is 2 pixels narrower than the item.
                    Dim test As Rectangle = e.Bounds
                    test.Y = test.Y + 3
                    test.Width = test.Width - 2

                    test.Height = test.Height - 4
                    ' New brushes are flagged for disposal. System brushes are shared and must
                    ' never be disposed.
                    disposeBrush = True

                    ' Alpha 100 lets the white background show through, giving a light blue fill.
                    b = New SolidBrush(Color.FromArgb(100, 122, 150, 222))
                    e.Graphics.FillRectangle(b, test)
                    Using p As New Pen(Color.FromArgb(0, 0, 255))
                        e.Graphics.DrawRectangle(p, test)
                    End Using
                    ' The check mark takes priority over the item's icon. It is loaded from
                    ' resources on each paint and disposed right after drawing.
                    If (Me.isChecked = True) Then
                        Using chk As Icon = GetEmbeddedIcon("MenuChecked.ico")
                            ' An offset of 5,5 places the icon inside the 24-pixel gutter.
                            e.Graphics.DrawIcon(chk, e.Bounds.Left + 5, e.Bounds.Top + 5)
                        End Using
                    Else
                        If Me.m_Icon IsNot Nothing Then
                            e.Graphics.DrawIcon(Me.m_Icon, e.Bounds.Left + 5, e.Bounds.Top + 5)
                        End If
                    End If

                Else
                    ' Unselected layout: a 24-pixel gutter in the control color, with the white
                    ' body starting 24 pixels in.
                    Dim rIconBack As Rectangle = e.Bounds
                    rIconBack.Width = 24

                    Dim rBack As Rectangle = e.Bounds
                    rBack.X = rBack.X + 24

                    e.Graphics.FillRectangle(SystemBrushes.Control, rIconBack)
                    If (Me.isChecked = True) Then
                        Using chk As Icon = GetEmbeddedIcon("MenuChecked.ico")
                            e.Graphics.DrawIcon(chk, e.Bounds.Left + 5, e.Bounds.Top + 5)
                        End Using
                    Else
                        If Me.m_Icon IsNot Nothing Then
                            e.Graphics.DrawIcon(Me.m_Icon, e.Bounds.Left + 5, e.Bounds.Top + 5)
                        End If
                    End If
                    b = SystemBrushes.Menu
                    b = New SolidBrush(Color.White)
                    disposeBrush = True
                    e.Graphics.FillRectangle(b, rBack)

                End If
                ' Only brushes created here are disposed; the flag keeps shared system brushes out
                ' of Dispose.
                If (disposeBrush) Then
                    b.Dispose()
                End If
                b = Nothing
                'draw text
                Dim sf As StringFormat = New StringFormat
                sf.HotkeyPrefix = HotkeyPrefix.Show
                sf.SetTabStops(60, New Single(0) {})
                b = New SolidBrush(Color.Black)
                ' Text starts 27 pixels in to clear the gutter and icon, with the same
                ' StringFormat used when measuring.
                e.Graphics.DrawString(Me.GetRealText, Me.m_Font, b, e.Bounds.Left + 27, e.Bounds.Top + 5, sf)
                b.Dispose()
                b = Nothing
                sf.Dispose()
                sf = Nothing
            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' Returns the item's Text as is; no shortcut name is added, so measured and drawn text
        ''' show no key name.
        ''' </summary>
        Private Function GetRealText() As String
            Try
                Dim s As String = Me.Text
                If (Me.ShowShortcut And (Me.Shortcut <> Shortcut.None)) Then
                    Dim keys As Keys = CType(Me.Shortcut, Keys)
                End If
                Return s
            Catch ex As Exception
            End Try
            Return Me.Text
        End Function

        ''' <summary>
        ''' Loads an icon from this assembly's embedded resources. The assembly name and a dot are
        ''' prefixed, then everything through the first dot is cut. An assembly named A gives
        ''' A.MenuChecked.ico and then MenuChecked.ico; an assembly named A.B gives
        ''' B.MenuChecked.ico.
        ''' </summary>
        Public Shared Function GetEmbeddedIcon(ByVal strName As String) As Icon
            Dim strANDName As String = String.Empty
            strANDName = Assembly.GetExecutingAssembly.GetName.Name + "." + strName
            ' The resource stream is closed when the Using block ends, after the Icon has been
            ' constructed from it.
            Using s As System.IO.Stream = Assembly.GetExecutingAssembly.GetManifestResourceStream(strANDName.Substring(strANDName.IndexOf(".") + 1))
                Return New Icon(s)
            End Using
        End Function

    End Class
#End Region

#Region "Seperator Menu Item"
    ''' <summary>
    ''' Owner-drawn separator line for menus built from these item classes.
    ''' </summary>
    Public Class SeperatorMenuItem
        Inherits Windows.Forms.MenuItem

        Private m_Font As Font = New Font("Microsoft Sans Serif", 8)


        ''' <summary>
        ''' The text argument is ignored; the base item always gets "-" as its text.
        ''' </summary>
        Public Sub New(ByVal text As String)
            MyBase.New("-")
            Me.OwnerDraw = True
        End Sub
        Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso Me.m_Font IsNot Nothing Then
                Me.m_Font.Dispose()
                Me.m_Font = Nothing
            End If
            MyBase.Dispose(disposing)
        End Sub
        Protected Overloads Overrides Sub OnMeasureItem(ByVal e As System.Windows.Forms.MeasureItemEventArgs)
            Dim sf As StringFormat = New StringFormat
            sf.HotkeyPrefix = HotkeyPrefix.Show
            sf.SetTabStops(60, New Single(0) {})
            MyBase.OnMeasureItem(e)

            ' A fixed 5-pixel height keeps the separator thin. Width comes from measuring the
            ' underscore string returned by GetRealText, plus 10.
            e.ItemHeight = 5
            e.ItemWidth = CType(e.Graphics.MeasureString(Me.GetRealText, Me.m_Font, 10000, sf).Width, Integer) + 10
            sf.Dispose()
            sf = Nothing
        End Sub

        Private Function AppendShortcut() As String
            Dim s As String = Me.Text
            If (Me.ShowShortcut And (Me.Shortcut <> Shortcut.None)) Then
                Dim keys As Keys = CType(Me.Shortcut, Keys)
                s = (s + Convert.ToChar(9) + TypeDescriptor.GetConverter(GetType(Keys)).ConvertToString(keys))
            End If
            Return s
        End Function

        Protected Overloads Overrides Sub OnDrawItem(ByVal e As DrawItemEventArgs)
            Dim b As Brush
            Dim disposeBrush As Boolean = False
            Try
                MyBase.OnDrawItem(e)
                ' Selected: draws the same translucent box and blue border as IconMenuItem.
                If (e.State And DrawItemState.Selected) Then
                    'draw rectangle
                    Dim rIcon2 As Rectangle = e.Bounds
                    rIcon2.Width = 24
                    Dim atm As Rectangle = e.Bounds

                    Dim test As Rectangle = e.Bounds
                    test.Y = test.Y + 3
                    test.Width = test.Width - 2

                    test.Height = test.Height - 4
                    disposeBrush = True

                    b = New SolidBrush(Color.FromArgb(100, 122, 150, 222))
                    e.Graphics.FillRectangle(b, test)
                    Using p As New Pen(Color.FromArgb(0, 0, 255))
                        e.Graphics.DrawRectangle(p, test)
                    End Using

                Else
                    ' Unselected: a 24-pixel control-colored gutter, plus a gray line starting 28
                    ' pixels in and 3 pixels down.
                    Dim ra As Rectangle = e.Bounds
                    ra.Width = 24
                    Dim rb As Rectangle = e.Bounds
                    rb.X = rb.X + 28
                    rb.Y = rb.Y + 3
                    e.Graphics.FillRectangle(SystemBrushes.Control, ra)
                    b = SystemBrushes.Menu
                    Using p As New Pen(Color.FromArgb(172, 168, 153))
                        e.Graphics.DrawLine(p, rb.X, rb.Y, rb.X + rb.Width, rb.Y)
                    End Using

                End If
                If (disposeBrush) Then
                    b.Dispose()
                End If
                b = Nothing
                'draw text
                Dim sf As StringFormat = New StringFormat
                sf.HotkeyPrefix = HotkeyPrefix.Show
                sf.SetTabStops(60, New Single(0) {})
                b = New SolidBrush(Color.Black)
                ' Draws the underscore string at the same offset as the icon item's text.
                e.Graphics.DrawString(Me.GetRealText, Me.m_Font, b, e.Bounds.Left + 27, e.Bounds.Top + 5, sf)
                b.Dispose()
                b = Nothing
                sf.Dispose()
                sf = Nothing
            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' Returns a fixed run of 20 underscores whatever Text holds; Text is returned only if an
        ''' exception occurs first.
        ''' </summary>
        Private Function GetRealText() As String
            Try
                Dim s As String = Me.Text
                If (Me.ShowShortcut And (Me.Shortcut <> Shortcut.None)) Then
                    Dim keys As Keys = CType(Me.Shortcut, Keys)
                End If
                Return "____________________"  'create a seperator line
            Catch ex As Exception
            End Try
            Return Me.Text
        End Function

    End Class
#End Region

End Class
