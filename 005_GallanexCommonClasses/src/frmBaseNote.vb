' Shows a fading desktop note window that the user can drag by almost any control, resize from its
' edges or corner, dock, and drive through a context menu whose bulk commands are raised as shared
' events. The constructor sizes the note from preferences, places it at the bottom right of the
' primary screen and wires the form and edge-grabber mouse handlers, while OnControlAdded wires
' the drag handlers onto added controls. Fading runs as a timer chain: tmrStarter starts tmrHide,
' which lowers the opacity until the form closes, and tmrShow raises the opacity and then hands
' over to tmrHide. The shared fields dragging, resizing and start_point link each MouseDown to the
' MouseMove handlers that follow. Any drag or resize first calls StickWindow, which stops the
' chain and makes the note fully opaque.
Option Explicit On 
Option Strict Off

Imports Gallanex.Common.Utilities
Imports Act.Framework.Entity
Imports Gallanex.Common.UI.ImpactControls
Imports System.Runtime.InteropServices
Imports Janus.Windows.UI.CommandBars

''' <summary>
''' Each note instance keeps its own drag, resize and fade state, but the menu events below are
''' Shared, so one subscriber hears them from every note.
''' </summary>
Public Class frmBaseNote

#Region "Shading and Shadow Enum"

    'set the GradientMode to whatever you like

    Public Enum GradientModes
        ''' <summary>
        ''' Values are gradient angles in degrees, handed straight to grpBackground through
        ''' GradientMode; reading an angle that is not listed gives an unnamed enum value.
        ''' </summary>
        Solid = -1
        DiaganolTop = 45
        DiaganolBottom = 135
        HorizontalTop = 90
        HorizontalBottom = 270
        VerticalLeft = 0
        VerticalRight = 180
    End Enum

    ''' <summary>
    ''' The setter only keeps the lblSlide glyph and the dock-all menu caption and shortcut in step
    ''' with the state; it never moves the form.
    ''' </summary>
    Public Property isDocked() As Boolean
        Get
            Return Me._isDocked
        End Get
        Set(ByVal value As Boolean)
            Me._isDocked = value
            If value = True Then
                lblSlide.Text = Chr(223)
                mnuNote_DockAll.Text = "Undock All"
                mnuNote_DockAll.Shortcut = System.Windows.Forms.Shortcut.AltLeftArrow
            Else
                lblSlide.Text = Chr(224)
                mnuNote_DockAll.Text = "Dock All"
                mnuNote_DockAll.Shortcut = System.Windows.Forms.Shortcut.AltRightArrow
            End If
        End Set
    End Property

    ''' <summary>
    ''' The field is Friend, so code elsewhere in the assembly can change it without the setter, and
    ''' then the glyph and menu text are not updated.
    ''' </summary>
    Friend _isDocked As Boolean = False

    ''' <summary>
    ''' This delegate shadows System.EventHandler inside the class, so the events below use this
    ''' signature.
    ''' </summary>
    Public Delegate Sub EventHandler(ByVal sender As Object, ByVal e As System.EventArgs)

    'button click
    Public Shared Event btnCloseClick As EventHandler
    ''' <summary>
    ''' Shared events keep a reference to each subscribed handler until RemoveHandler is called,
    ''' independent of any single form's lifetime.
    ''' </summary>
    Public Shared Event btnUnDockAllClick As EventHandler
    Public Shared Event btnDockAllClick As EventHandler
    Public Shared Event btnHideAllClick As EventHandler
    Public Shared Event btnShowAllClick As EventHandler

    ''' <summary>
    ''' Tracked so that leaving the menu bar hides the buttons only while the note is inactive.
    ''' </summary>
    Private Property isActive As Boolean = False

    Private janusSuperTip1 As New Janus.Windows.Common.JanusSuperTip

#End Region

    ''' <summary>
    ''' Read only in the constructor, for the default note size.
    ''' </summary>
    Private PreferencesSNFA As Preferences_SmartNotes
    ''' <summary>
    ''' The caller owns the returned GDI region handle; lblResizer_MouseMove releases it with
    ''' DeleteObject once Region.FromHrgn has built the managed region from it.
    ''' </summary>
    <DllImport("Gdi32.dll")> _
    Private Shared Function CreateRoundRectRgn(ByVal nLeftRect As Integer, ByVal nTopRect As Integer, _
     ByVal nRightRect As Integer, ByVal nBottomRect As Integer, _
     ByVal nWidthEllipse As Integer, ByVal nHeightEllipse As Integer) As IntPtr
    End Function

    <DllImport("Gdi32.dll")> _
    Private Shared Function DeleteObject(ByVal hObject As IntPtr) As Boolean
    End Function

#Region "Constants"

    'Shadow behind winform's border
    Private Const CS_DROPSHADOW As Integer = &H20000

    'Timer interval for showing up and hiding, to fade in / out
    Private Shared nShowTime As Integer = 50
    Private Shared nHideTime As Integer = 0

#End Region

#Region "Minimum Size"

    ''' <summary>
    ''' The bottom, right and corner resizers clamp to these minimums, while the top and left
    ''' resizers ignore a move that would go below them.
    ''' </summary>
    Private MinimumWidth As Integer = 30
    Private MinimumHeight As Integer = 60

#End Region

#Region "Private variables / Objects"

    ''' <summary>
    ''' Form_MouseMove moves the form only while dragging is set and resizing is clear.
    ''' </summary>
    Private dragging As Boolean = False
    Private resizing As Boolean = False
    ''' <summary>
    ''' The cursor offset inside the control that got MouseDown, in that control's coordinates.
    ''' </summary>
    Private start_point As New Point(0, 0)
    Private ShowLocation As New Point(0, 0)
    Private ShowSize As New Point(0, 0)
    Private ShowHidden As Boolean = False
    ''' <summary>
    ''' These fields back the Temp properties below and are not applied to the form's bounds here.
    ''' </summary>
    Friend _Tempheight As Integer = 0
    Friend _Tempwidth As Integer = 0
    Friend _TempX As Integer = 0
    Friend _TempY As Integer = 0
    ''' <summary>
    ''' Copied into the editor only in frmBaseNote_Load, so a change after loading does not reach
    ''' the editor.
    ''' </summary>
    Private _NoteRTF As String = String.Empty
    Private _Color1 As Color = Color.AliceBlue
    Private _Color2 As Color = Color.LightBlue
    Private _draggable As Boolean = True
    Private _testMode As Boolean = False
    ''' <summary>
    ''' Searched with IndexOf for each control name, so a name that is any substring of this list,
    ''' such as "lbl", is also excluded.
    ''' </summary>
    Private exclude_list As String = "lblResizer"

#End Region

#Region "Delay Timers Ticks"

    ''' <summary>
    ''' Each tick takes 0.01 off the opacity, so a fully opaque note needs about 100 ticks to reach
    ''' zero before the timers stop and the form closes.
    ''' </summary>
    Private Sub tmrHide_Tick( _
    ByVal sender As Object, _
    ByVal e As System.EventArgs) _
    Handles tmrHide.Tick
        If Me.Opacity > 0 Then
            Me.Opacity -= 1 / 100
        Else
            tmrHide.Stop()
            CloseWindow()
        End If
    End Sub

    ''' <summary>
    ''' The fade-in stops at 0.99 and starts tmrHide at once, so a shown note starts fading out
    ''' right away unless StickWindow runs.
    ''' </summary>
    Private Sub tmrShow_Tick( _
    ByVal sender As Object, _
    ByVal e As System.EventArgs) _
    Handles tmrShow.Tick
        If Me.Opacity < 0.99 Then
            Me.Opacity += 1 / 100
        Else
            tmrShow.Stop()
            tmrHide.Start()
        End If
    End Sub

    ''' <summary>
    ''' Starts the fade-out once the delay set in the constructor has passed.
    ''' </summary>
    Private Sub tmrStarter_Tick( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs) _
    Handles tmrStarter.Tick
        tmrHide.Start()
    End Sub

#End Region

#Region "Close/Stick Window"

    ' Stops the timers and closes the window
    Private Sub CloseWindow()
        ' The timers are stopped first so that no tick reaches a form that is closing.
        Try
            tmrHide.Stop()
            tmrShow.Stop()
            tmrStarter.Stop()
            Me.Close()
            Me.Close()
        Catch ex As Exception
            'Do Nothing
        End Try
    End Sub

    ' Prevents the window from close (stick out)
    Private Sub StickWindow()
        ' After this runs, no handler in this class starts a timer again, so a note the user has
        ' touched stays visible and fully opaque.
        Try
            tmrHide.Stop()
            tmrShow.Stop()
            tmrStarter.Stop()
            Me.Opacity = 1
        Catch ex As Exception
            'Do Nothing
        End Try
    End Sub

#End Region

#Region "Button Click Handle"


    ''' <summary>
    ''' Closes directly, without raising btnCloseClick or setting DialogResult as the menu's close
    ''' command does.
    ''' </summary>
    Private Sub lblClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblClose.Click
        Me.Close()
    End Sub

    Private Sub lblClose_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblClose.MouseHover
        Dim c As New Janus.Windows.Common.SuperTipSettings
        c.Text = "Close this note (ALT+Left)"
        janusSuperTip1.Show(c, lblClose)
    End Sub

    ''' <summary>
    ''' The corner grip sets resizing, which also blocks Form_MouseMove from moving the form if the
    ''' grip carries drag handlers.
    ''' </summary>
    Private Sub lblResizer_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblResizeMe.MouseDown
        resizing = True
        start_point = New Point(e.X, e.Y)
        StickWindow()
    End Sub

    Private Sub lblResizer_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblResizeMe.MouseUp
        resizing = False
    End Sub

    ''' <summary>
    ''' The size comes from the screen cursor, not from e, so the corner follows the pointer with 10
    ''' pixels to spare; with Left 100 and cursor X 350 the new width is 260.
    ''' </summary>
    Private Sub lblResizer_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblResizeMe.MouseMove
        If resizing Then
            Me.SetBounds(Me.Location.X, Me.Location.Y, _
            Control.MousePosition.X - Me.Left + 10, _
            Control.MousePosition.Y - Me.Top + 10)
            If Me.Width < MinimumWidth Then Me.Width = MinimumWidth
            If Me.Height < MinimumHeight Then Me.Height = MinimumHeight
            ' After each size change, the rounded clip region with 5-pixel corners is rebuilt, and
            ' the old Region is disposed only after the new one is assigned.
            Try
                Dim hRgn As IntPtr = CreateRoundRectRgn(0, 0, Me.Width, Me.Height, 5, 5)
                Dim oldRegion As Region = Me.Region
                Try
                    Me.Region = Region.FromHrgn(hRgn)
                Finally
                    DeleteObject(hRgn)
                End Try
                If oldRegion IsNot Nothing Then oldRegion.Dispose()
            Catch ex As Exception
                'no op
            End Try
            If Note_NoDrag.Visible = False Then
                Note_NoDrag.Visible = True
                lblFooter.Visible = True
            End If
            Me.Refresh()
        End If
    End Sub

#End Region

#Region "Move Window"

    ''' <summary>
    ''' Records where the click fell inside the sender. A right click cancels any drag and opens the
    ''' context menu there, unless TestMode is on. Any other button starts a drag and sticks the
    ''' note.
    ''' </summary>
    Private Sub Form_MouseDown( _
ByVal sender As Object, _
ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            start_point = New Point(e.X, e.Y)
            If (e.Button = Windows.Forms.MouseButtons.Right) Then
                dragging = False
                If TestMode = False Then _
                UiContextMenu1.Show(CType(sender, Control), New Point(e.X, e.Y))
            Else
                dragging = True
                StickWindow()
            End If

        Catch ex As Exception
            LogError.Write(ex, "Form_MouseDown")
        End Try
    End Sub

    Private Sub Form_MouseUp( _
    ByVal sender As Object, _
    ByVal e As System.Windows.Forms.MouseEventArgs)
        dragging = False
    End Sub

    ''' <summary>
    ''' The form moves by the cursor's travel since MouseDown. With start (20,10) and the cursor at
    ''' (25,12) on a client origin at screen (500,300), the location becomes (505,302). This works
    ''' for child controls because only the difference from start_point counts.
    ''' </summary>
    Private Sub Form_MouseMove( _
    ByVal sender As Object, _
    ByVal e As System.Windows.Forms.MouseEventArgs)

        Try
            ' If an edge grabber also carries the drag handlers, both flags are set on MouseDown,
            ' and this check makes the resize win.
            If dragging And Not resizing Then
                Dim mouse_location As New Point( _
                    e.X, e.Y)
                Dim point_on_screen As Point = _
                    Me.PointToScreen(mouse_location)
                Dim form_origin As New _
                 Point(point_on_screen.X - start_point.X, _
                     point_on_screen.Y - start_point.Y)
                Me.Location = form_origin
            End If
        Catch ex As Exception
            LogError.Write(ex, "Form_MouseMove")
        End Try
    End Sub

#End Region

#Region "Roll Up / Unroll"

    Private Sub lblRoller_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        FormHelpers.RollUpForm(sender, e)
    End Sub

#End Region

#Region "Slider"

    ''' <summary>
    ''' This handler only chooses which helper to call from the current state and does not change
    ''' isDocked itself.
    ''' </summary>
    Private Sub lblSlide_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblSlide.Click
        If Me.isDocked Then
            FormHelpers.UnDockForm(Me, e)
        Else
            FormHelpers.DockForm(Me, e)
        End If
    End Sub


    ''' <summary>
    ''' The tooltip text follows the current docked state.
    ''' </summary>
    Private Sub lblSlide_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblSlide.MouseHover
        Dim c As New Janus.Windows.Common.SuperTipSettings
        If isDocked Then
            c.Text = "Undock this note (ALT+Right)"
        Else
            c.Text = "Dock this note (ALT+Right)"
        End If

        janusSuperTip1.Show(c, lblSlide)

    End Sub

#End Region

#Region "border grabber - resizing"

    ''' <summary>
    ''' The four edge-grabber handler sets are attached with AddHandler in the constructor.
    ''' </summary>
    Private Sub ResizeMeButton_Top_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        resizing = True
        start_point = New Point(e.X, e.Y)
        StickWindow()
    End Sub

    Private Sub ResizeMeButton_Top_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        resizing = False
    End Sub

    ''' <summary>
    ''' The top edge goes to 10 pixels above the cursor, and the height grows by how far the top
    ''' moved. With top 200, height 300 and cursor Y 150, the new top is 140 and the height is 360.
    ''' Below MinimumHeight nothing changes.
    ''' </summary>
    Private Sub ResizeMeButton_Top_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If resizing Then
            Dim Mouse_X As Integer = Control.MousePosition.X
            Dim Mouse_Y As Integer = Control.MousePosition.Y

            Dim New_Height As Integer = (Me.Height + (Me.Bounds.Y - (Mouse_Y - 10)))
            If New_Height >= MinimumHeight Then
                Me.SetBounds(Me.Bounds.X, _
                    Mouse_Y - 10, _
                    Me.Width, _
                    New_Height)
            End If
        End If
    End Sub

    Private Sub ResizeMeButton_Bottom_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        resizing = True
        start_point = New Point(e.X, e.Y)
        StickWindow()
    End Sub

    Private Sub ResizeMeButton_Bottom_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        resizing = False
    End Sub

    ''' <summary>
    ''' Height is the cursor's distance from the top plus 10, clamped to MinimumHeight; the top and
    ''' width stay fixed.
    ''' </summary>
    Private Sub ResizeMeButton_Bottom_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If resizing Then
            Dim New_Height As Integer = Control.MousePosition.Y - Me.Top + 10

            If New_Height < MinimumHeight Then New_Height = MinimumHeight

            Me.SetBounds(Me.Location.X, Me.Location.Y, _
            Me.Width, New_Height)

        End If
    End Sub

    Private Sub ResizeMeButton_Left_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        resizing = True
        start_point = New Point(e.X, e.Y)
        StickWindow()
    End Sub

    Private Sub ResizeMeButton_Left_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        resizing = False
    End Sub

    ''' <summary>
    ''' Works like the top grabber on the other axis. With left 400, width 250 and cursor X 300, the
    ''' new left is 290 and the width is 360. Widths below MinimumWidth are ignored, not clamped.
    ''' </summary>
    Private Sub ResizeMeButton_Left_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If resizing Then
            Dim Mouse_X As Integer = Control.MousePosition.X
            Dim Mouse_Y As Integer = Control.MousePosition.Y

            Dim New_Width As Integer = (Me.Width + (Me.Bounds.X - (Mouse_X - 10)))
            If New_Width >= MinimumWidth Then
                Me.SetBounds(Mouse_X - 10, _
                    Me.Bounds.Y, _
                    New_Width, _
                    Me.Height)
            End If
        End If
    End Sub

    Private Sub ResizeMeButton_Right_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        resizing = True
        start_point = New Point(e.X, e.Y)
        StickWindow()
    End Sub

    Private Sub ResizeMeButton_Right_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        resizing = False
    End Sub

    ''' <summary>
    ''' Width is the cursor's distance from the left edge plus 10, clamped to MinimumWidth.
    ''' </summary>
    Private Sub ResizeMeButton_Right_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If resizing Then
            Dim Mouse_X As Integer = Control.MousePosition.X - Me.Left + 10

            If Mouse_X < MinimumWidth Then Mouse_X = MinimumWidth

            Me.SetBounds(Me.Location.X, Me.Location.Y, _
            Mouse_X, Me.Height)

        End If
    End Sub
#End Region

    ''' <summary>
    ''' These four properties pass straight through to the Friend _Temp fields with no checks.
    ''' </summary>
    Public Property Tempheight() As Integer
        Get
            Return Me._Tempheight
        End Get
        Set(ByVal value As Integer)
            Me._Tempheight = value
        End Set
    End Property

    Public Property TempWidth() As Integer
        Get
            Return Me._Tempwidth
        End Get
        Set(ByVal value As Integer)
            Me._Tempwidth = value
        End Set
    End Property

    Public Property TempX() As Integer
        Get
            Return Me._TempX
        End Get
        Set(ByVal value As Integer)
            Me._TempX = value
        End Set
    End Property

    Public Property TempY() As Integer
        Get
            Return Me._TempY
        End Get
        Set(ByVal value As Integer)
            Me._TempY = value
        End Set
    End Property

    ''' <summary>
    ''' Opens the context menu at the label's own left edge and bottom. The point is given relative
    ''' to the label, so a label at (5,3) with height 16 asks for (5,19). The late-bound sender
    ''' access needs Option Strict Off.
    ''' </summary>
    Private Sub Label1_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            dragging = False
            If TestMode = False Then _
            UiContextMenu1.Show(CType(sender, Control), New Point(sender.location.x, sender.height + sender.location.y))
        Catch ex As Exception
            LogError.Write(ex, "Label1_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Turns a context-menu command into an action, and clears dragging so the mouse-up lost to the
    ''' menu cannot leave a drag running.
    ''' </summary>
    Private Sub UiCommandBar1_CommandClick(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles UiCommandManager1.CommandClick

        Dim tmpkey As String

        Try
            dragging = False

            tmpkey = e.Command.Key.ToString
            ' The first matching key wins, and an unmatched key does nothing.
            Select Case True
                Case tmpkey = mnuNote_DockAll.Key.ToString
                    ' The direction of the bulk dock command follows the docked state of the note
                    ' whose menu was used.
                    If Me.isDocked Then
                        RaiseEvent btnUnDockAllClick(sender, e)
                    Else
                        RaiseEvent btnDockAllClick(sender, e)
                    End If
                Case tmpkey = mnuNote_HideAll.Key.ToString
                    RaiseEvent btnHideAllClick(sender, e)
                Case tmpkey = mnuNote_ShowAll.Key.ToString
                    RaiseEvent btnShowAllClick(sender, e)
                Case tmpkey = mnuNote_Close.Key.ToString
                    RaiseEvent btnCloseClick(sender, e)
                    ' Close raises the shared event before closing, so subscribers see the note
                    ' while it is still open.
                    Me.DialogResult = DialogResult.OK
                    Me.Close()
            End Select
        Catch ex As Exception
            LogError.Write(ex, "UiCommandBar1_CommandClick")
        End Try

    End Sub

    ''' <summary>
    ''' nDelayFade is in seconds and is accepted only from 1 to 999. For example, 5 sets the starter
    ''' interval to 5000 ms, and any other value stops the starter. The fade timers stay disabled,
    ''' so only the starter can begin the fade.
    ''' </summary>
    Public Sub New(ByVal nDelayFade As Integer, ByVal Preferences As Preferences_SmartNotes)
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        PreferencesSNFA = Preferences
        ' Add any initialization after the InitializeComponent() call.
        If nDelayFade > 0 And nDelayFade < 1000 Then
            Me.tmrStarter.Interval = nDelayFade * 1000
        Else
            tmrStarter.Stop()
        End If
        tmrHide.Enabled = False
        tmrShow.Enabled = False

        Try
            ' A value that is not numeric throws, and the Catch then skips the width as well; the
            ' glyph is set again after the Try for that reason.
            If PreferencesSNFA.GetValue("SmartNote.DefaultHeight") <> String.Empty Then Me.Height = Convert.ToInt32(PreferencesSNFA.GetValue("SmartNote.DefaultHeight"))
            If PreferencesSNFA.GetValue("SmartNote.DefaultWidth") <> String.Empty Then Me.Width = Convert.ToInt32(PreferencesSNFA.GetValue("SmartNote.DefaultWidth"))
            lblSlide.Text = Chr(224)
        Catch ex As Exception
        End Try

        'Set the label to open close.
        lblSlide.Text = Chr(224)

        ' Uses the full bounds of the primary screen. On a 1920x1080 screen a 250x300 note lands
        ' at (1670,730).
        Me.Location = New Point(Screen.PrimaryScreen.Bounds.Width - Me.Width, Screen.PrimaryScreen.Bounds.Height - Me.Height - 50)

        'Set the events
        AddHandler Me.MouseDown, AddressOf Form_MouseDown
        ' These form-level handlers cover clicks on the bare form; child controls get the same
        ' handlers through OnControlAdded.
        AddHandler Me.MouseUp, AddressOf Form_MouseUp
        AddHandler Me.MouseMove, AddressOf Form_MouseMove

        'Border Grabber
        AddHandler ResizeMeButton_Top.MouseDown, AddressOf ResizeMeButton_Top_MouseDown
        ' The edge grabbers get resize handlers here, and those take over from dragging through
        ' the resizing flag.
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

        ' The editor is made transparent and its toolbar hidden, so it blends into the gradient.
        Note_NoDrag.BackColor = Color.Transparent
        Note_NoDrag.ShowToolbar = False

    End Sub

    ''' <summary>
    ''' Bad RTF is ignored here so that the note still opens, with an empty editor.
    ''' </summary>
    Private Sub frmBaseNote_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Note_NoDrag.TextRTF = NoteRTF
        Catch ex As Exception

        End Try
    End Sub

    Public Property FooterText() As String
        Get
            Return lblFooter.Text
        End Get
        Set(ByVal value As String)
            lblFooter.Text = value
        End Set
    End Property

    ''' <summary>
    ''' The getter trims the list, but the setter stores it as given.
    ''' </summary>
    Public Property ExcludeList() As String
        Get
            Return Me.exclude_list.Trim
        End Get
        Set(ByVal value As String)
            exclude_list = value
        End Set
    End Property

    Public Property Draggable() As Boolean
        Get
            Return Me._draggable
        End Get
        Set(ByVal value As Boolean)
            Me._draggable = value
        End Set
    End Property

    ''' <summary>
    ''' The untyped property is Object under Option Strict Off, and the value is later assigned to
    ''' the editor's TextRTF.
    ''' </summary>
    Public Property NoteRTF()
        Get
            Return Me._NoteRTF
        End Get
        Set(ByVal value)
            _NoteRTF = value
        End Set
    End Property

    ''' <summary>
    ''' The mode is stored only as the angle on grpBackground's style, with no separate field.
    ''' </summary>
    Public Property GradientMode() As GradientModes
        Get
            Return CType(Me.grpBackground.Style.BackColorGradientAngle, GradientModes)
        End Get
        Set(ByVal value As GradientModes)
            Me.grpBackground.Style.BackColorGradientAngle = value
        End Set
    End Property

    ''' <summary>
    ''' The second color is also given to the menu bar and the bottom grabber so they match the
    ''' gradient's end.
    ''' </summary>
    Public Sub BackColorGradient( _
    ByVal Color1 As Color, _
    ByVal Color2 As Color)
        Me.grpBackground.Style.BackColor = Color1
        Me.grpBackground.Style.BackColor2 = Color2
        pnlMenubar.BackColor = Color2
        ResizeMeButton_Bottom.BackColor = Color2
    End Sub

    ''' <summary>
    ''' The integers are ARGB, so a plain RGB value with no alpha byte gives a fully transparent
    ''' color.
    ''' </summary>
    Public Sub BackColorGradient( _
    ByVal Color1 As Integer, _
    ByVal Color2 As Integer)
        Me.grpBackground.Style.BackColor = Color.FromArgb(Color1)
        Me.grpBackground.Style.BackColor2 = Color.FromArgb(Color2)
        pnlMenubar.BackColor = Color.FromArgb(Color2)
        ResizeMeButton_Bottom.BackColor = Color.FromArgb(Color2)
    End Sub

    ''' <summary>
    ''' Round-trips through ToArgb and FromArgb, so the alpha byte is kept.
    ''' </summary>
    Public Property RTFBackColorInt() As Integer
        Get
            Return Me.Note_NoDrag.BackColor.ToArgb
        End Get
        Set(ByVal value As Integer)
            Me.Note_NoDrag.BackColor = Color.FromArgb(value)
        End Set
    End Property
    Public Property RTFBackColorColor() As Color
        Get
            Return Me.Note_NoDrag.BackColor
        End Get
        Set(ByVal value As Color)
            Me.Note_NoDrag.BackColor = value
        End Set
    End Property

    ''' <summary>
    ''' Test mode swaps the close and slide labels for OK and Cancel buttons and disables the
    ''' editor. Form_MouseDown and Label1_Click also check it before showing the context menu.
    ''' </summary>
    Public Property TestMode() As Boolean
        Get
            Return Me._testMode
        End Get
        Set(ByVal value As Boolean)
            Me._testMode = value
            Me.uiBtnCancel.Visible = value
            Me.uiBtnOK.Visible = value
            Me.lblClose.Visible = Not (value)
            Me.lblSlide.Visible = Not (value)
            Me.Note_NoDrag.Enabled = Not (value)
        End Set
    End Property

    ''' <summary>
    ''' Adds the drag handlers to each added control and then, through recursion, to its children. A
    ''' control is skipped, together with its whole subtree, when Draggable is off, when its name is
    ''' found in ExcludeList, or when its name contains NODRAG in any case, which keeps the editor
    ''' usable. Draggable is checked only as each control arrives.
    ''' </summary>
    Protected Overrides Sub OnControlAdded(ByVal e As System.Windows.Forms.ControlEventArgs)
        Dim cntr As Control
        If Me.Draggable Then
            If Me.ExcludeList.IndexOf(e.Control.Name) = -1 Then
                If Not e.Control.Name.ToString.ToUpper.Contains("NODRAG") Then
                    'Add some events here
                    AddHandler e.Control.MouseDown, AddressOf Form_MouseDown
                    AddHandler e.Control.MouseUp, AddressOf Form_MouseUp
                    AddHandler e.Control.MouseMove, AddressOf Form_MouseMove
                    If e.Control.HasChildren Then
                        For Each cntr In e.Control.Controls
                            ' Each recursive call also runs MyBase.OnControlAdded, so the form's
                            ' ControlAdded event fires for nested children too.
                            Me.OnControlAdded(New ControlEventArgs(cntr))
                        Next
                    End If
                End If
            End If
        End If
        MyBase.OnControlAdded(e)
    End Sub

    ''' <summary>
    ''' The drop-shadow class style is added only where the OS supports it; CreateParams is read
    ''' when the handle is created.
    ''' </summary>
    Protected Overrides ReadOnly Property CreateParams() As System.Windows.Forms.CreateParams
        Get
            Dim tempParameters As CreateParams = MyBase.CreateParams
            If OSFeature.IsPresent(SystemParameter.DropShadow) Then
                tempParameters.ClassStyle = tempParameters.ClassStyle Or CS_DROPSHADOW
            End If
            Return tempParameters
        End Get
    End Property

    ''' <summary>
    ''' Deactivation hides the buttons and clears isActive, which the menu-bar MouseLeave handler
    ''' checks.
    ''' </summary>
    Private Sub frmDeactivate(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Deactivate
        SetButtonVisibleState(False)
        isActive = False
    End Sub

    Private Sub frmActivated(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Activated
        SetButtonVisibleState(True)
        isActive = True
    End Sub
    Private Sub pnlMenuBar4Hover_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles pnlMenubar.MouseHover
        SetButtonVisibleState(True)
    End Sub

    ''' <summary>
    ''' While the note is active, its buttons stay visible after the pointer leaves the menu bar.
    ''' </summary>
    Private Sub pnlMenuBar4Hover_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles pnlMenubar.MouseLeave
        If Not isActive Then SetButtonVisibleState(False)
    End Sub

    Private Sub SetButtonVisibleState(ByVal VisState As Boolean)
        Try
        Catch ex As Exception

        End Try

    End Sub

End Class
