' A borderless note window with rounded corners, a gradient background, and its own mouse-driven
' dragging and resizing. Drag handlers are attached to child controls as they are added, unless
' they are excluded by name. Resizing handlers change the bounds from the cursor position, and the
' main corner resizer also rebuilds the rounded window region. Fade timers run the note through
' fade-in, fade-out and close. Context-menu commands are raised as Shared events, so a single
' subscriber hears the dock, hide, show and close commands from every note instance.
Imports Gallanex.Common.Utilities
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Public Class frmBaseNote

#Region "Declarations"
    Private janusSuperTip1 As Janus.Windows.Common.JanusSuperTip

    Dim PreferencesSNFA As Preferences_SmartNotes
    Private MinimumWidth As Integer
    Private MinimumHeight As Integer
    Private dragging As Boolean
    Private resizing As Boolean
    Private start_point As System.Drawing.Point
    ''' <summary>
    ''' This delegate shadows System.EventHandler inside the class, and the events below use it.
    ''' </summary>
    Public Delegate Sub EventHandler(ByVal sender As System.Object, ByVal e As System.EventArgs)
    ''' <summary>
    ''' These events are Shared, so a handler added once receives the command from any note. The
    ''' sender argument is the command manager, not the note.
    ''' </summary>
    Public Shared Event btnCloseClick As EventHandler
    Public Shared Event btnUnDockAllClick As EventHandler
    Public Shared Event btnDockAllClick As EventHandler
    Public Shared Event btnHideAllClick As EventHandler
    Public Shared Event btnShowAllClick As EventHandler
    ''' <summary>
    ''' This window class style bit is OR'd into CreateParams only when the OS reports drop-shadow
    ''' support.
    ''' </summary>
    Private Const CS_DROPSHADOW As Integer = &H20000

    Private ShowLocation As Point
    Private ShowSize As Point
    Private ShowHidden As Boolean
    Private Shared nShowTime As Integer = 50
    Private Shared nHideTime As Integer = 0

    Friend _isDocked As Boolean
    Friend _Tempheight As Integer
    Friend _Tempwidth As Integer
    Friend _TempX As Integer
    Friend _TempY As Integer
    Private _NoteRTF As String
    Private _Color1 As Color
    Private _Color2 As Color
    Private _draggable As Boolean
    Private _testMode As Boolean
    Private exclude_list As String
    ''' <summary>
    ''' Returns a GDI region handle that the caller owns and must release with DeleteObject.
    ''' </summary>
    <DllImport("Gdi32.dll")> _
Private Shared Function CreateRoundRectRgn( _
   ByVal nLeftRect As Integer, _
   ByVal nTopRect As Integer, _
   ByVal nRightRect As Integer, _
   ByVal nBottomRect As Integer, _
   ByVal nWidthEllipse As Integer, _
   ByVal nHeightEllipse As Integer _
) As IntPtr
    End Function
    <DllImport("Gdi32.dll")> _
Private Shared Function DeleteObject(ByVal hObject As IntPtr) As Boolean
    End Function
#End Region

    Public Sub New()
        InitializeComponent()
        ' Wired here rather than with Handles, so the corner resizer's MouseDown starts a resize
        ' as soon as the form is constructed.
        AddHandler lblResizeMe.MouseDown, AddressOf lblResizer_MouseDown
    End Sub

#Region "Properties"
    ''' <summary>
    ''' Docking state drives the slide label, the dock-all menu text and its shortcut, and the
    ''' choice between dock and undock events in the command handler.
    ''' </summary>
    Public Property isDocked() As Boolean
        Get
            Return _isDocked
        End Get
        Set(ByVal value As Boolean)
            _isDocked = value
            If value = True Then
                ' The label shows one of two glyph characters depending on the state; the other
                ' branch uses the neighbouring character code.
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
    ''' Lets MouseLeave on the menu bar leave the buttons visible while the form has focus.
    ''' </summary>
    Private Property isActive() As Boolean
        Get
            Return _isActive
        End Get
        Set(ByVal value As Boolean)
            _isActive = value
        End Set
    End Property
    Private _isActive As Boolean
    Property Tempheight() As Integer
        Get
            Return _Tempheight
        End Get
        Set(ByVal value As Integer)
            _Tempheight = value
        End Set
    End Property
    Property TempWidth() As Integer
        Get
            Return _Tempwidth
        End Get
        Set(ByVal value As Integer)
            _Tempwidth = value
        End Set
    End Property
    Property TempX() As Integer
        Get
            Return _TempX
        End Get
        Set(ByVal value As Integer)
            _TempX = value
        End Set
    End Property
    Property TempY() As Integer
        Get
            Return _TempY
        End Get
        Set(ByVal value As Integer)
            _TempY = value
        End Set
    End Property
    ''' <summary>
    ''' Test mode swaps the window chrome: OK/Cancel appear, the close and slide labels hide, and
    ''' the note editor is disabled.
    ''' </summary>
    Property TestMode() As Boolean
        Get
            Return _testMode
        End Get
        Set(ByVal value As Boolean)
            _testMode = value
            uiBtnCancel.Visible = value
            uiBtnOK.Visible = value
            lblClose.Visible = Not value
            lblSlide.Visible = Not value
            Note_NoDrag.Enabled = Not value


        End Set
    End Property

    ''' <summary>
    ''' Trimmed on read. OnControlAdded tests it with IndexOf, which is a substring match, so a
    ''' control whose name appears anywhere in the list is excluded. For example, the list
    ''' "lblClose,lblSlide" excludes both of those labels.
    ''' </summary>
    Property ExcludeList() As String
        Get
            Return exclude_list.Trim()
        End Get
        Set(ByVal value As String)
            exclude_list = value
        End Set
    End Property

    ''' <summary>
    ''' Read by OnControlAdded only when a control is added. Controls added while this is False get
    ''' no drag handlers, even if it is set to True later.
    ''' </summary>
    Property Draggable() As Boolean
        Get
            Return _draggable
        End Get
        Set(ByVal value As Boolean)
            _draggable = value
        End Set
    End Property
    ''' <summary>
    ''' Typed Object but stored in a String field, so an assigned value goes through a late-bound
    ''' conversion to String. It is pushed into the editor once, on Load.
    ''' </summary>
    Property NoteRTF() As Object
        Get
            Return _NoteRTF
        End Get
        Set(ByVal value As Object)
            _NoteRTF = value
        End Set
    End Property
    Property FooterText() As String
        Get
            Return lblFooter.Text
        End Get
        Set(ByVal value As String)
            lblFooter.Text = value
        End Set
    End Property
    ''' <summary>
    ''' The values are gradient angles in degrees, written straight to BackColorGradientAngle. Solid
    ''' uses -1. Reading back an angle that is not listed yields an enum value with no name.
    ''' </summary>
    Public Enum GradientModes
        Solid = -1
        DiaganolTop = 45
        DiaganolBottom = 135
        HorizontalTop = 90
        HorizontalBottom = 270
        VerticalLeft = 0
        VerticalRight = 180
    End Enum
    Public Property GradientMode() As GradientModes
        Get
            Return CType(grpBackground.Style.BackColorGradientAngle, GradientModes)
        End Get

        Set(ByVal value As GradientModes)
            grpBackground.Style.BackColorGradientAngle = CInt(value)
        End Set
    End Property

    ''' <summary>
    ''' Color1 is the gradient start. Color2 is the gradient end and is also used for the menu bar
    ''' and bottom resize strip, so they match the far edge.
    ''' </summary>
    Public Sub BackColorGradient(ByVal Color1 As Color, ByVal Color2 As Color)

        grpBackground.Style.BackColor = Color1
        grpBackground.Style.BackColor2 = Color2
        pnlMenubar.BackColor = Color2
        ResizeMeButton_Bottom.BackColor = Color2

    End Sub
    ''' <summary>
    ''' Each integer is a packed 32-bit ARGB value with alpha in the top byte. For example,
    ''' &amp;HFF0000FF gives opaque blue.
    ''' </summary>
    Public Sub BackColorGradient(ByVal Color1 As Integer, ByVal Color2 As Integer)
        grpBackground.Style.BackColor = System.Drawing.Color.FromArgb(Color1)
        grpBackground.Style.BackColor2 = System.Drawing.Color.FromArgb(Color2)
        pnlMenubar.BackColor = System.Drawing.Color.FromArgb(Color2)
        ResizeMeButton_Bottom.BackColor = System.Drawing.Color.FromArgb(Color2)
    End Sub
#End Region

#Region "Events"
    ''' <summary>
    ''' Recursively attaches the form's drag handlers to each eligible control and its descendants.
    ''' A control is skipped, along with its whole subtree, when Draggable is False, its name is in
    ''' ExcludeList, or its name contains "NODRAG" in any case. That keeps the note editor usable
    ''' for text selection.
    ''' </summary>
    Protected Overrides Sub OnControlAdded(ByVal e As System.Windows.Forms.ControlEventArgs)
        If Draggable = True AndAlso ExcludeList.IndexOf(e.Control.Name) = -1 AndAlso e.Control.Name.ToString.ToUpper.Contains("NODRAG") = False Then
            AddHandler e.Control.MouseDown, AddressOf Form_MouseDown
            AddHandler e.Control.MouseUp, AddressOf Form_MouseUp
            AddHandler e.Control.MouseMove, AddressOf Form_MouseMove

            'set the mousemove handlers on all children
            If e.Control.HasChildren Then
                For Each ctlChild As Control In e.Control.Controls
                    ' The recursive call also reaches MyBase.OnControlAdded, so the form's
                    ' ControlAdded event is raised for each visited child as well.
                    OnControlAdded(New ControlEventArgs(ctlChild))
                Next
            End If
        End If
        MyBase.OnControlAdded(e)
    End Sub


    Private Sub frmBaseNote_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' TextRTF may reject the stored text. The exception is swallowed, so the note opens
            ' without that content.
            Note_NoDrag.TextRTF = NoteRTF
        Catch ex As Exception
            'Error reading RTF from list. 
        End Try
    End Sub
    ''' <summary>
    ''' Read by WinForms when the window handle is created, so the shadow style is fixed for the
    ''' window's lifetime.
    ''' </summary>
    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            If OSFeature.IsPresent(SystemParameter.DropShadow) Then
                cp.ClassStyle = cp.ClassStyle Or CS_DROPSHADOW
            End If
            Return cp
        End Get
    End Property
    Private Sub frmDeactivate(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SetButtonVisibleState(False)
        isActive = False


    End Sub
    Private Sub frmActivated(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SetButtonVisibleState(True)
        isActive = True
    End Sub
    ''' <summary>
    ''' Hovering the menu bar reveals the buttons, and leaving hides them again unless the note is
    ''' active.
    ''' </summary>
    Private Sub pnlMenuBar4Hover_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pnlMenubar.MouseHover
        SetButtonVisibleState(True)
    End Sub
    Private Sub pnlMenuBar4Hover_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pnlMenubar.MouseLeave
        If Not isActive Then SetButtonVisibleState(False)

    End Sub
    Private Sub SetButtonVisibleState(ByVal VisState As Boolean)
        Try
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "Entrance Code"

    ''' <summary>
    ''' Fade-out: each tick lowers opacity by 0.01, so about 100 ticks pass from full opacity to
    ''' zero. At zero the timer stops and the window closes.
    ''' </summary>
    Private Sub tmrHide_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrHide.Tick
        If Me.Opacity > 0 Then
            Me.Opacity -= 0.01
        Else
            tmrHide.Stop()
            CloseWindow()
        End If
    End Sub
    ''' <summary>
    ''' Fade-in stops at 0.99, not 1.0, and then hands over directly to the fade-out timer. Starting
    ''' at 0 this takes about 99 ticks.
    ''' </summary>
    Private Sub tmrShow_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrShow.Tick
        If Me.Opacity < 0.99 Then
            Me.Opacity += 0.01
        Else
            tmrShow.Stop()
            tmrHide.Start()
        End If
    End Sub
    ''' <summary>
    ''' This timer does not stop itself; it starts the fade-out on each tick.
    ''' </summary>
    Private Sub tmrStarter_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrStarter.Tick
        Me.tmrHide.Start()
    End Sub
    ''' <summary>
    ''' All three timers are stopped first, so no tick can fire against a closing form. Exceptions
    ''' from closing are swallowed.
    ''' </summary>
    Private Sub CloseWindow()
        Try
            tmrHide.Stop()
            tmrShow.Stop()
            tmrStarter.Stop()
            Me.Close()
            Me.Close()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Cancels any fade in progress and pins the note at full opacity.
    ''' </summary>
    Private Sub StickWindow()
        Try
            tmrHide.Stop()
            tmrShow.Stop()
            tmrStarter.Stop()
            Me.Opacity = 1
        Catch ex As Exception
        End Try
    End Sub
    Private Sub lblClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblClose.Click
        Me.Close()
    End Sub
    Private Sub lblClose_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblClose.MouseHover
        Dim t As New Janus.Windows.Common.SuperTipSettings
        t.Text = "Close this note (ALT+Left)"
        janusSuperTip1.Show(t, Me.lblClose)
    End Sub
#End Region

#Region "Move & Resize Controls"
    Private Sub lblResizer_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblResizeMe.MouseUp
        resizing = False
    End Sub
    ''' <summary>
    ''' Sizes the form so its bottom-right corner sits 10 px beyond the cursor. For example, with
    ''' Left 100 and cursor X 400 the width becomes 310. Width and height are then clamped to the
    ''' minimums.
    ''' </summary>
    Private Sub lblResizer_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblResizeMe.MouseMove
        If resizing Then
            Me.SetBounds(Me.Location.X, Me.Location.Y, Control.MousePosition.X - Me.Left + 10, Control.MousePosition.Y - Me.Top + 10)
            If Me.Width < MinimumWidth Then Me.Width = Me.MinimumWidth
            If Me.Height < MinimumHeight Then Me.Height = MinimumHeight
            'clip my normal form to the rounded one
            Try
                ' The rounded region is rebuilt with a 5 px corner ellipse on every move, because
                ' a region made for the old size would clip or leave gaps at the new size.
                Dim hRgn As IntPtr = CreateRoundRectRgn(0, 0, Me.Width, Me.Height, 5, 5)
                Dim oldRegion As System.Drawing.Region = Me.Region
                Try
                    ' Region.FromHrgn copies the GDI region, so the handle is deleted in Finally
                    ' even if the assignment fails. The previous Region is disposed only after it
                    ' has been replaced.
                    Me.Region = System.Drawing.Region.FromHrgn(hRgn)
                Finally
                    DeleteObject(hRgn)
                End Try
                If oldRegion IsNot Nothing Then oldRegion.Dispose()
            Catch ex As Exception
            End Try
            ' Resizing forces the editor and footer visible again if something had hidden them.
            If Not Note_NoDrag.Visible Then
                Note_NoDrag.Visible = True
                lblFooter.Visible = True
            End If
            Me.Refresh()
        End If
    End Sub
    Private Sub Form_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        dragging = False
    End Sub
    ''' <summary>
    ''' Moves the form so the offset start_point stays under the cursor. For example, with the
    ''' screen point at (500,300) and start_point (20,10), the location becomes (480,290). The move
    ''' is ignored while a resize is in progress.
    ''' </summary>
    Private Sub Form_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            If dragging And Not resizing Then
                Dim win_point As System.Drawing.Point = New System.Drawing.Point(e.X, e.Y)
                Dim screen_point As System.Drawing.Point = Me.PointToScreen(win_point)
                Me.Location = New System.Drawing.Point(screen_point.X - start_point.X, screen_point.Y - start_point.Y)
            End If
        Catch ex As Exception

            Call Utilities.LogError.Write(ex, "Form_MouseMove")

        End Try

    End Sub
    Private Sub lblRoller_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call FormHelpers.RollUpForm(sender, e)
    End Sub
    ''' <summary>
    ''' Docking is delegated to FormHelpers with the form itself. The isDocked setter is what
    ''' updates this label.
    ''' </summary>
    Private Sub lblSlide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblSlide.Click
        If isDocked Then
            Call FormHelpers.UnDockForm(Me, e)
        Else
            Call FormHelpers.DockForm(Me, e)
        End If
    End Sub

    Private Sub lblSlide_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblSlide.MouseHover
        Dim t As New Janus.Windows.Common.SuperTipSettings
        If isDocked Then
            t.Text = "Undock this note (ALT+Right)"
        Else
            t.Text = "Dock this note (ALT+Right)"
        End If
        janusSuperTip1.Show(t, Me.lblSlide)
    End Sub
    Private Sub ResizeMeButton_Top_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        resizing = False
    End Sub
    ''' <summary>
    ''' Dragging the top edge keeps the bottom fixed: the new top is the cursor Y minus 10, and the
    ''' height grows by the distance the top moved. For example, with Top 200, Height 300 and cursor
    ''' Y 150, the top becomes 140 and the height 360. A result below MinimumHeight leaves the
    ''' bounds unchanged instead of clamping.
    ''' </summary>
    Private Sub ResizeMeButton_Top_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If resizing = True Then
            Dim MouseX As Integer = Control.MousePosition.X
            Dim MouseY As Integer = Control.MousePosition.Y
            Dim new_height As Integer = Me.Height + (Me.Bounds.Y - (MouseY - 10))
            If new_height >= MinimumHeight Then
                Me.SetBounds(Me.Bounds.X, MouseY - 10, Me.Width, new_height)
            End If
        End If
    End Sub
    Private Sub ResizeMeButton_Bottom_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        resizing = False
    End Sub
    ''' <summary>
    ''' The bottom edge follows the cursor plus 10 px, clamped up to MinimumHeight.
    ''' </summary>
    Private Sub ResizeMeButton_Bottom_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If resizing = True Then
            Dim new_height As Integer = Control.MousePosition.Y - Me.Top + 10
            If new_height < MinimumHeight Then
                new_height = MinimumHeight
            End If
            Me.SetBounds(Me.Location.X, Me.Location.Y, Me.Width, new_height)
        End If
    End Sub
    Private Sub ResizeMeButton_Left_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        resizing = False
    End Sub
    ''' <summary>
    ''' This mirrors the top-edge logic horizontally: the right edge stays fixed, and a width under
    ''' MinimumWidth is ignored rather than clamped.
    ''' </summary>
    Private Sub ResizeMeButton_Left_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If resizing = True Then
            Dim MouseX As Integer = Control.MousePosition.X
            Dim MouseY As Integer = Control.MousePosition.Y
            Dim new_width As Integer = Me.Width + (Me.Bounds.X - (MouseX - 10))
            If new_width >= MinimumWidth Then
                Me.SetBounds(MouseX - 10, Me.Bounds.Y, new_width, Me.Height)
            End If
        End If
    End Sub

    Private Sub ResizeMeButton_Right_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        resizing = False
    End Sub

    ''' <summary>
    ''' The right edge follows the cursor plus 10 px, clamped up to MinimumWidth.
    ''' </summary>
    Private Sub ResizeMeButton_Right_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If resizing = True Then
            Dim new_width As Integer = Control.MousePosition.X - Me.Left + 10
            If new_width < MinimumWidth Then
                new_width = MinimumWidth
            End If
            Me.SetBounds(Me.Location.X, Me.Location.Y, new_width, Me.Height)
        End If
    End Sub

#End Region
#Region "ContextMenus Command Bars"
    ''' <summary>
    ''' Clears dragging so the click that opens the menu cannot leave a drag active. In test mode no
    ''' menu is shown.
    ''' </summary>
    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try
            dragging = False

            If Not TestMode Then
                ' The sender's location, height and size are read late-bound, so this depends on
                ' sender being a control. The menu is placed using the sender's left position and
                ' its bottom edge.
                UiContextMenu1.Show(CType(sender, Control), New Drawing.Point(sender.location.x, sender.height + sender.location.y))
            End If
        Catch ex As Exception
            Call Utilities.LogError.Write(ex, "Label1_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Commands are identified by comparing key strings against the menu items' keys. Unmatched
    ''' keys do nothing apart from resetting dragging.
    ''' </summary>
    Private Sub UiCommandBar1_CommandClick(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles UiCommandManager1.CommandClick

        Try
            dragging = False
            Dim Command As String = e.Command.Key.ToString
            ' One menu item serves both directions; the current isDocked state decides which
            ' Shared event is raised.
            If Command = mnuNote_DockAll.Key.ToString Then
                If isDocked Then
                    RaiseEvent btnUnDockAllClick(sender, e)
                Else
                    RaiseEvent btnDockAllClick(sender, e)
                End If
            ElseIf Command = mnuNote_HideAll.Key.ToString Then
                RaiseEvent btnHideAllClick(sender, e)
            ElseIf Command = mnuNote_ShowAll.Key.ToString Then
                RaiseEvent btnShowAllClick(sender, e)
            ElseIf Command = mnuNote_Close.Key.ToString Then
                ' Subscribers are notified before this note sets DialogResult OK and closes
                ' itself.
                RaiseEvent btnCloseClick(sender, e)
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()

            End If

        Catch ex As Exception
            Call Utilities.LogError.Write(ex, "UiCommandBar1_CommandClick")
        End Try

    End Sub
#End Region
End Class
