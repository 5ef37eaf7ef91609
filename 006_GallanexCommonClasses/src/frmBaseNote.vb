' Implements a rich-text note window. It fades out on timers, can be dragged with the mouse, and
' can be resized from its edges. The constructor sizes the window from preferences, places it near
' the bottom-right of the primary screen and wires the mouse handlers for the form and the four
' edge handles. Load then copies NoteRTF into the editor. tmrStarter starts tmrHide, which lowers
' the opacity until the form closes, and tmrShow raises the opacity and then hands over to
' tmrHide. Every left-button press on the form and every press on a resize handle calls
' StickWindow, which cancels the fade. The dragging, resizing and start_point fields are shared
' across all the mouse handlers, so a drag and a resize never move the form together.
Option Explicit On

Imports System.Runtime.InteropServices
Imports Janus.Windows.Common
Imports DevComponents
Imports Gallanex.Common.Utilities
Public Class frmBaseNote
    Inherits Form

#Region " Fields "

    ''' <summary>
    ''' One tooltip component is shared by the hover handlers of lblClose and lblSlide, and each
    ''' hover builds new settings for it.
    ''' </summary>
    Private janusSuperTip1 As New JanusSuperTip

    ''' <summary>
    ''' lblSlide_Click and lblSlide_MouseHover read this flag to choose between undocking and
    ''' docking.
    ''' </summary>
    Friend _isDocked As Boolean = False
    ''' <summary>
    ''' Supplies the SmartNote.DefaultHeight and SmartNote.DefaultWidth values read once in the
    ''' constructor.
    ''' </summary>
    Private PreferencesSNFA As Preferences_SmartNotes
    ''' <summary>
    ''' Returns a GDI region handle that the caller must free, and lblResizer_MouseMove deletes it
    ''' with DeleteObject right after Region.FromHrgn has built the managed region.
    ''' </summary>
    Private Declare Function CreateRoundRectRgn Lib "Gdi32.dll" _
           (ByVal nLeftRect As Integer, _
            ByVal nTopRect As Integer, _
            ByVal nRightRect As Integer, _
            ByVal nBottomRect As Integer, _
            ByVal nWidthEllipse As Integer, _
            ByVal nHeightEllipse As Integer) As IntPtr
    Private Declare Function DeleteObject Lib "Gdi32.dll" (ByVal hObject As IntPtr) As Boolean

    ''' <summary>
    ''' These are size floors for resizing. The bottom, right and corner handlers clamp to them,
    ''' while the top and left handlers ignore any move that would go below them.
    ''' </summary>
    Dim MinimumWidth As Integer = 30
    Dim MinimumHeight As Integer = 60

    ''' <summary>
    ''' dragging and resizing are set on mouse down and cleared on mouse up. Form_MouseMove moves
    ''' the form only while dragging is True and resizing is False.
    ''' </summary>
    Private dragging As Boolean = False
    Private resizing As Boolean = False
    ''' <summary>
    ''' Holds the press position in client coordinates. Form_MouseMove subtracts it from the
    ''' cursor's screen position so the grabbed point stays under the pointer.
    ''' </summary>
    Dim start_point As Point = New Point(0, 0)
    Dim ShowLocation As New Point(0, 0)
    Dim ShowSize As New Point(0, 0)
    Dim ShowHidden As Boolean = False
    Private Shared nShowTime As Integer = 50
    Private Shared nHideTime As Integer = 0
    Friend _Tempheight As Integer = 0
    Friend _Tempwidth As Integer = 0
    Friend _TempX As Integer = 0
    Friend _TempY As Integer = 0
    ''' <summary>
    ''' frmBaseNote_Load is the only place that copies this into the editor, so it must be set
    ''' before the form loads.
    ''' </summary>
    Private _NoteRTF As String = String.Empty
    Dim _Color1 As Color = Color.AliceBlue
    Dim _Color2 As Color = Color.LightBlue
    ''' <summary>
    ''' A window class style bit that CreateParams ORs in when the OS reports drop-shadow support.
    ''' </summary>
    Private Const CS_DROPSHADOW As Integer = 131072
    Private _draggable As Boolean = True
    Private _testMode As Boolean = False
    Private exclude_list As String = "lblResizer"
    ''' <summary>
    ''' This is True between the Activated and Deactivate events. The menu-bar MouseLeave handler
    ''' hides the buttons only when the form is not active.
    ''' </summary>
    Private _isActive As Boolean
#End Region


#Region " Properties "

    Public Property isDocked() As Boolean
        Get
            Return _isDocked
        End Get
        Set(ByVal Value As Boolean)
            _isDocked = Value
        End Set
    End Property
    Private Property isActive() As Boolean
        Get
            Return _isActive
        End Get
        Set(ByVal Value As Boolean)
            _isActive = Value
        End Set
    End Property
    Public Property Tempheight() As Integer
        Get
            Return _Tempheight
        End Get
        Set(ByVal Value As Integer)
            _Tempheight = Value
        End Set
    End Property

    Public Property TempWidth() As Integer
        Get
            Return _Tempwidth
        End Get
        Set(ByVal Value As Integer)
            _Tempwidth = Value
        End Set
    End Property

    Public Property TempX() As Integer
        Get
            Return _TempX
        End Get
        Set(ByVal Value As Integer)
            _TempX = Value
        End Set
    End Property

    Public Property TempY() As Integer
        Get
            Return _TempY
        End Get
        Set(ByVal Value As Integer)
            _TempY = Value
        End Set
    End Property

    ''' <summary>
    ''' Test mode shows the OK and Cancel buttons and hides the close and slide controls. It also
    ''' disables the editor, and clearing the flag reverses every one of these changes.
    ''' </summary>
    Public Property TestMode() As Boolean
        Get
            Return _testMode
        End Get
        Set(ByVal Value As Boolean)
            _testMode = Value
            Me.uiBtnCancel.Visible = Value
            Me.uiBtnOK.Visible = Value
            Me.lblClose.Visible = Not Value
            Me.btnClose.Visible = Not Value
            Me.lblSlide.Visible = Not Value
            Me.RichEditControl1.Enabled = Not Value
        End Set
    End Property

    ''' <summary>
    ''' The setter stores the value raw, and only the getter trims it.
    ''' </summary>
    Public Property ExcludeList() As String
        Get
            Return Me.exclude_list.Trim
        End Get
        Set(ByVal Value As String)
            Me.exclude_list = Value
        End Set
    End Property

    Public Property Draggable() As Boolean
        Get
            Return _draggable
        End Get
        Set(ByVal Value As Boolean)
            _draggable = Value
        End Set
    End Property

    ''' <summary>
    ''' The value is stored in a String field, so any object passed in is converted to String on
    ''' assignment, and callers should pass RTF text.
    ''' </summary>
    Public Property NoteRTF() As Object
        Get
            Return _NoteRTF
        End Get
        Set(ByVal Value As Object)
            _NoteRTF = Value
        End Set
    End Property

    Public Property FooterText() As String
        Get
            Return lblFooter.Text
        End Get
        Set(ByVal astrText As String)
            lblFooter.Text = astrText
        End Set
    End Property

    ''' <summary>
    ''' Each value is an angle in degrees that is passed unchanged to BackColorGradientAngle, with
    ''' -1 used for Solid.
    ''' </summary>
    Public Enum GradientModes As Integer
        Solid = -1
        DiaganolTop = 45
        DiaganolBottom = 135
        HorizontalTop = 90
        HorizontalBottom = 270
        VerticalLeft = 0
        VerticalRight = 180
    End Enum

    ''' <summary>
    ''' The getter casts the stored angle back, so an angle set elsewhere that matches no member
    ''' comes back as an unnamed enum value.
    ''' </summary>
    Public Property GradientMode() As GradientModes
        Get
            Return CType(Me.grpBackground.Style.BackColorGradientAngle, GradientModes)
        End Get
        Set(ByVal GradientModeValue As GradientModes)
            Me.grpBackground.Style.BackColorGradientAngle = GradientModeValue
        End Set
    End Property
    ''' <summary>
    ''' Color2 also paints the menu bar and the bottom resize handle, so they match the end colour
    ''' of the gradient.
    ''' </summary>
    Public Sub BackColorGradient(ByVal Color1 As System.Drawing.Color, ByVal Color2 As System.Drawing.Color)
        'Update both panel control and background panel back-color
        Me.grpBackground.Style.BackColor = Color1
        Me.grpBackground.Style.BackColor2 = Color2
        Me.pnlMenubar.BackColor = Color2
        Me.ResizeMeButton_Bottom.BackColor = Color2
    End Sub

    ''' <summary>
    ''' Each Int32 is read as ARGB by Color.FromArgb, so &amp;HFF0000FF is opaque blue, while plain
    ''' 255 has an alpha of zero and draws as fully transparent blue.
    ''' </summary>
    Public Sub BackColorGradient(ByVal Color1 As Int32, ByVal Color2 As Int32)
        'Update both panel control and background panel back-color
        Me.grpBackground.Style.BackColor = Color.FromArgb(Color1)
        Me.grpBackground.Style.BackColor2 = Color.FromArgb(Color2)
        Me.pnlMenubar.BackColor = Color.FromArgb(Color2)
        Me.ResizeMeButton_Bottom.BackColor = Color.FromArgb(Color2)
    End Sub


    ''' <summary>
    ''' Reads and writes the editor view's background as an ARGB integer through ToArgb and
    ''' FromArgb.
    ''' </summary>
    Public Property RTFBackColorInt As Int32
        Get
            Return Me.RichEditControl1.ActiveView.BackColor.ToArgb
        End Get
        Set(ByVal Value As Int32)
            Me.RichEditControl1.ActiveView.BackColor = Color.FromArgb(Value)
        End Set
    End Property

    Public Property RTFBackColorColor() As System.Drawing.Color
        Get
            Return Me.RichEditControl1.ActiveView.BackColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            Me.RichEditControl1.ActiveView.BackColor = Value
        End Set
    End Property

#End Region
    ''' <summary>
    ''' Declaring this delegate inside the class hides System.EventHandler for the events below.
    ''' </summary>
    Public Delegate Sub EventHandler(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' These events are Shared, so subscribers attach to the class itself and not to a single note.
    ''' </summary>
    Public Shared Event btnCloseClick As EventHandler
    Public Shared Event btnUnDockAllClick As EventHandler
    Public Shared Event btnDockAllClick As EventHandler
    Public Shared Event btnHideAllClick As EventHandler
    Public Shared Event btnShowAllClick As EventHandler

#Region " Methods "

    ''' <summary>
    ''' nDelayFade is in seconds. A value from 1 to 999 becomes the tmrStarter interval in
    ''' milliseconds (for example, 5 gives 5000), and any other value stops tmrStarter.
    ''' </summary>
    Public Sub New(ByVal nDelayFade As Integer, ByVal Preferences As Preferences_SmartNotes)
        MyBase.New()
        InitializeComponent()
        Me.PreferencesSNFA = Preferences
        If nDelayFade > 0 And nDelayFade < 1000 Then tmrStarter.Interval = nDelayFade * 1000 Else : tmrStarter.Stop()
        ' Both fade timers begin disabled, so nothing changes the opacity until tmrStarter ticks
        ' or another caller starts them.
        tmrHide.Enabled = False
        tmrShow.Enabled = False
        ' If a preference value is not numeric, Convert throws and the designer size stays. A bad
        ' height also skips the width, because both reads are in the same Try.
        Try
            If Me.PreferencesSNFA.GetValue("SmartNote.DefaultHeight") <> String.Empty Then
                Me.Height = Convert.ToInt32(Me.PreferencesSNFA.GetValue("SmartNote.DefaultHeight"))
            End If
            If Me.PreferencesSNFA.GetValue("SmartNote.DefaultWidth") <> String.Empty Then
                Me.Width = Convert.ToInt32(Me.PreferencesSNFA.GetValue("SmartNote.DefaultWidth"))
            End If
            Me.lblSlide.Text = Chr(224)
        Catch ex As Exception
        End Try
        ' Set again outside the Try, so the glyph is applied even when reading the preferences
        ' fails.
        Me.lblSlide.Text = Chr(224)
        ' Puts the right edge flush with the primary screen and the bottom 50 pixels above the
        ' screen bottom. For example, a 300x200 note on a 1920x1080 screen lands at (1620, 830).
        Me.Location = New Point(Screen.PrimaryScreen.Bounds.Width - Me.Width, Screen.PrimaryScreen.Bounds.Height - Me.Height - 50)

        ' These handlers are attached here with AddHandler and not with Handles clauses.
        AddHandler Me.MouseDown, AddressOf Form_MouseDown
        AddHandler Me.MouseUp, AddressOf Form_MouseUp
        AddHandler Me.MouseMove, AddressOf Form_MouseMove

        AddHandler ResizeMeButton_Top.MouseDown, AddressOf ResizeMeButton_Top_MouseDown
        AddHandler ResizeMeButton_Top.MouseUp, AddressOf ResizeMeButton_Top_MouseUp
        AddHandler ResizeMeButton_Top.MouseMove, AddressOf ResizeMeButton_Top_MouseMove

        AddHandler ResizeMeButton_Bottom.MouseDown, AddressOf ResizeMeButton_Bottom_MouseDown
        AddHandler ResizeMeButton_Bottom.MouseUp, AddressOf ResizeMeButton_Bottom_MouseUp
        AddHandler ResizeMeButton_Bottom.MouseMove, AddressOf ResizeMeButton_Bottom_MouseMove

        AddHandler ResizeMeButton_Left.MouseDown, AddressOf ResizeMeButton_Left_MouseDown
        AddHandler ResizeMeButton_Left.MouseUp, AddressOf ResizeMeButton_Left_MouseUp
        AddHandler ResizeMeButton_Left.MouseMove, AddressOf ResizeMeButton_Left_MouseMove

        AddHandler ResizeMeButton_Right.MouseDown, AddressOf ResizeMeButton_Right_MouseDown
        AddHandler ResizeMeButton_Right.MouseUp, AddressOf ResizeMeButton_Right_MouseUp
        AddHandler ResizeMeButton_Right.MouseMove, AddressOf ResizeMeButton_Right_MouseMove

        ' Starts the editor view with a transparent background, and the RTFBackColor properties
        ' can change it later.
        RichEditControl1.ActiveView.BackColor = Color.Transparent
    End Sub
    ''' <summary>
    ''' An exception from invalid RTF is swallowed, which leaves the editor's existing content in
    ''' place.
    ''' </summary>
    Private Sub frmBaseNote_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Me.RichEditControl1.RtfText = Me.NoteRTF
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' CreateParams is read when the window handle is created, so the drop-shadow choice is fixed
    ''' at that moment.
    ''' </summary>
    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            If (OSFeature.IsPresent(SystemParameter.DropShadow)) Then
                cp.ClassStyle = cp.ClassStyle Or CS_DROPSHADOW
            End If
            Return cp
        End Get
    End Property

    Private Sub frmDeactivate(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles MyBase.Deactivate
        SetButtonVisibleState(False)
        isActive = False
    End Sub

    Private Sub frmActivated(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles MyBase.Activated
        SetButtonVisibleState(True)
        isActive = True
    End Sub

    Private Sub pnlMenuBar4Hover_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlMenubar.MouseHover
        SetButtonVisibleState(True)
    End Sub

    ''' <summary>
    ''' Hovering shows the buttons, but leaving hides them only when the form is not active, so an
    ''' active note keeps them visible.
    ''' </summary>
    Private Sub pnlMenuBar4Hover_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlMenubar.MouseLeave
        If Not isActive Then
            SetButtonVisibleState(False)
        End If
    End Sub

    Private Sub SetButtonVisibleState(ByVal VisState As Boolean)
        Try

        Catch ex As Exception

        End Try


    End Sub


    ''' <summary>
    ''' Each tick lowers the opacity by 0.01, so a fully opaque note takes about 100 ticks to fade.
    ''' At zero the timer stops and the window closes.
    ''' </summary>
    Private Sub tmrHide_Tick(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles tmrHide.Tick
        If Me.Opacity > 0.0# Then
            Me.Opacity = Me.Opacity - 0.01
        Else
            Me.tmrHide.Stop()
            CloseWindow()
        End If
    End Sub

    ''' <summary>
    ''' Raises the opacity by 0.01 per tick until it reaches 0.99 and then starts tmrHide, so a
    ''' fade-in always leads into a fade-out unless StickWindow stops it.
    ''' </summary>
    Private Sub tmrShow_Tick(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles tmrShow.Tick
        If Me.Opacity < 0.99 Then
            Me.Opacity = Me.Opacity + 0.01
        Else
            Me.tmrShow.Stop()
            Me.tmrHide.Start()
        End If
    End Sub

    ''' <summary>
    ''' tmrStarter does not stop itself, and calling Start on a tmrHide that is already running
    ''' leaves it running.
    ''' </summary>
    Private Sub tmrStarter_Tick(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles tmrStarter.Tick
        Me.tmrHide.Start()
    End Sub

    ''' <summary>
    ''' Stops all three timers before closing, so no later tick acts on a closed form. Exceptions
    ''' from closing are swallowed.
    ''' </summary>
    Private Sub CloseWindow()
        Try
            Me.tmrHide.Stop()
            Me.tmrShow.Stop()
            Me.tmrStarter.Stop()

            Me.Close()
            Me.Close()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Cancels any fade in progress and restores full opacity. Every drag or resize press calls
    ''' this, so the user's interaction keeps the note on screen.
    ''' </summary>
    Private Sub StickWindow()
        Try
            Me.tmrHide.Stop()
            Me.tmrShow.Stop()
            Me.tmrStarter.Stop()
            Me.Opacity = 1.0
        Catch ex As Exception

        End Try

    End Sub

#End Region

    Private Sub lblClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblClose.Click
        Me.Close()
    End Sub

    Private Sub lblClose_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblClose.MouseHover
        Dim objSuperTipSettings As New SuperTipSettings
        objSuperTipSettings.Text = "Close this note (ALT+Left)"
        janusSuperTip1.Show(objSuperTipSettings, Me.lblClose)
    End Sub

    ''' <summary>
    ''' Starts a corner resize from lblResizeMe and freezes the fade.
    ''' </summary>
    Private Sub lblResizer_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblResizeMe.MouseDown
        resizing = True
        start_point = New Point(e.X, e.Y)
        StickWindow()
    End Sub

    Private Sub lblResizer_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblResizeMe.MouseUp
        resizing = False
    End Sub

    ''' <summary>
    ''' Sets the size so the bottom-right corner follows the cursor plus 10 pixels, then clamps it
    ''' to the minimums. For example, a form with Left 100 and the cursor at x 400 becomes 310 wide.
    ''' The form's region is then rebuilt with 5-pixel rounded corners, the old region is disposed
    ''' only after the new one is assigned, and the editor and footer are made visible again if they
    ''' were hidden.
    ''' </summary>
    Private Sub lblResizer_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblResizeMe.MouseMove
        If resizing Then
            Me.SetBounds(Me.Location.X, Me.Location.Y, MousePosition.X - Me.Left + 10, MousePosition.Y - Me.Top + 10)
            If Me.Width < Me.MinimumWidth Then Me.Width = Me.MinimumWidth
            If Me.Height < Me.MinimumHeight Then Me.Height = Me.MinimumHeight
            Try
                Dim hRgn As IntPtr = CreateRoundRectRgn(0, 0, Me.Width, Me.Height, 5, 5)
                Dim oldRegion As System.Drawing.Region = Me.Region
                Try
                    Me.Region = System.Drawing.Region.FromHrgn(hRgn)
                Finally
                    DeleteObject(hRgn)
                End Try
                If oldRegion IsNot Nothing Then oldRegion.Dispose()
            Catch ex As Exception

            End Try
            If Not RichEditControl1.Visible Then
                RichEditControl1.Visible = True
                lblFooter.Visible = True
            End If
            Refresh()
        End If
    End Sub

    ''' <summary>
    ''' A right-button press records the point but neither starts a drag nor stops the fade. Any
    ''' other button does both.
    ''' </summary>
    Private Sub Form_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            start_point = New Point(e.X, e.Y)
            If e.Button = Windows.Forms.MouseButtons.Right Then
                dragging = False
            Else
                dragging = True
                StickWindow()
            End If
        Catch ex As Exception
            Utilities.LogError.Write(ex, "Form_MouseDown")
        End Try
    End Sub

    Private Sub Form_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        dragging = False
    End Sub
    ''' <summary>
    ''' For example, with the form at (100, 200) and a press at client (20, 5), moving the cursor to
    ''' client (25, 5) gives the screen point (125, 205). Subtracting the press point gives the new
    ''' location (105, 200).
    ''' </summary>
    Private Sub Form_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            If dragging = True And resizing = False Then
                ' Place Form at current mouse pointer location
                Dim mMovePoint As Point = New Point(e.X, e.Y)
                Dim RelativePoint As Point = Me.PointToScreen(mMovePoint)
                Dim pMovePoint As Point = New Point(RelativePoint.X - start_point.X, RelativePoint.Y - start_point.Y)
                Me.Location = pMovePoint
            End If
        Catch ex As Exception
            Utilities.LogError.Write(ex, "Form_MouseMove")
        End Try
    End Sub
    ''' <summary>
    ''' Forwards the label's sender and event args to FormHelpers.RollUpForm, and no Handles clause
    ''' wires it in the code shown.
    ''' </summary>
    Private Sub lblRoller_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        FormHelpers.RollUpForm(sender, e)

    End Sub

    ''' <summary>
    ''' The isDocked flag chooses between FormHelpers.UnDockForm and FormHelpers.DockForm, and the
    ''' tooltip text in lblSlide_MouseHover follows the same flag.
    ''' </summary>
    Private Sub lblSlide_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblSlide.Click
        If isDocked Then
            FormHelpers.UnDockForm(Me, e)
        Else
            FormHelpers.DockForm(Me, e)
        End If
    End Sub
    Private Sub lblSlide_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblSlide.MouseHover
        Dim objSuperTipSettings As New SuperTipSettings
        If isDocked Then
            objSuperTipSettings.Text = "Undock this note (ALT+Right)"
        Else
            objSuperTipSettings.Text = "Dock this note (ALT+Right)"
        End If

        janusSuperTip1.Show(objSuperTipSettings, Me.lblSlide)
    End Sub

    Private Sub ResizeMeButton_Top_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        resizing = True
        start_point = New Point(e.X, e.Y)
        StickWindow()
    End Sub
    Private Sub ResizeMeButton_Top_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        resizing = False
    End Sub
    ''' <summary>
    ''' The new top is the cursor y minus 10, and the height grows by as much as the top moved up.
    ''' For example, with Top 300, Height 200 and the cursor at y 250, the new top is 240 and the
    ''' height is 260. A move that would go below MinimumHeight is ignored, so the edge simply
    ''' stops.
    ''' </summary>
    Private Sub ResizeMeButton_Top_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If resizing Then
            Dim x As Integer = MousePosition.X
            Dim y As Integer = MousePosition.Y
            Dim NewHeight As Integer = Me.Height + (Me.Bounds.Y - (y - 10))
            If Not NewHeight < Me.MinimumHeight Then
                Me.SetBounds(Me.Bounds.X, y - 10, Me.Width, NewHeight)
            End If
        End If
    End Sub
    Private Sub ResizeMeButton_Bottom_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        resizing = True
        start_point = New Point(e.X, e.Y)
        StickWindow()
    End Sub
    Private Sub ResizeMeButton_Bottom_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        resizing = False
    End Sub
    ''' <summary>
    ''' The height follows the cursor plus 10 pixels, is clamped up to MinimumHeight, and the top
    ''' edge stays fixed.
    ''' </summary>
    Private Sub ResizeMeButton_Bottom_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If resizing Then
            Dim NewHeight As Integer = MousePosition.Y - Me.Top + 10
            If NewHeight < Me.MinimumHeight Then NewHeight = Me.MinimumHeight
            Me.SetBounds(Me.Location.X, Me.Location.Y, Me.Width, NewHeight)
        End If
    End Sub

    Private Sub ResizeMeButton_Left_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        resizing = True
        start_point = New Point(e.X, e.Y)
        StickWindow()
    End Sub
    Private Sub ResizeMeButton_Left_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        resizing = False
    End Sub
    ''' <summary>
    ''' Works like the top handle on the x axis. For example, with Left 200, Width 300 and the
    ''' cursor at x 150, the new left is 140 and the width is 360. Moves below MinimumWidth are
    ''' ignored.
    ''' </summary>
    Private Sub ResizeMeButton_Left_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If resizing Then
            Dim x As Integer = MousePosition.X
            Dim y As Integer = MousePosition.Y
            Dim NewWidth As Integer = Me.Width + (Me.Bounds.X - (x - 10))
            If Not NewWidth < Me.MinimumWidth Then
                Me.SetBounds(x - 10, Me.Bounds.Y, NewWidth, Me.Height)
            End If
        End If
    End Sub

    Private Sub ResizeMeButton_Right_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        resizing = True
        start_point = New Point(e.X, e.Y)
        StickWindow()
    End Sub
    Private Sub ResizeMeButton_Right_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        resizing = False
    End Sub
    ''' <summary>
    ''' The width follows the cursor plus 10 pixels, is clamped up to MinimumWidth, and the left
    ''' edge stays fixed.
    ''' </summary>
    Private Sub ResizeMeButton_Right_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If resizing Then
            Dim NewWidth As Integer = MousePosition.X - Me.Left + 10
            If NewWidth < Me.MinimumWidth Then NewWidth = Me.MinimumWidth
            Me.SetBounds(Me.Location.X, Me.Location.Y, NewWidth, Me.Height)
        End If
    End Sub

    ''' <summary>
    ''' Only clears the dragging flag, and no Handles clause wires it in the code shown.
    ''' </summary>
    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            dragging = False
        Catch ex As Exception
            Utilities.LogError.Write(ex, "Label1_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Closes the note directly, the same as lblClose.
    ''' </summary>
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
