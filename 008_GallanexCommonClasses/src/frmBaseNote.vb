' A borderless note window that shows rich text on a gradient background, which the user can move
' by dragging its child controls and resize from edge handles. OnControlAdded attaches the drag
' mouse handlers to each added control and its children. The move and resize handlers share the
' dragging, resizing and start_point state, so a move is ignored while a resize is under way.
' Timer handlers fade the window by stepping Opacity, and CloseWindow and StickWindow stop all
' three timers. Menu commands become Shared events, so one subscriber hears commands from every
' note instance.
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
#Region " Imports "

#End Region
Public Class frmBaseNote
    ''' <summary>
    ''' Window class style bit that CreateParams ORs into the class style to ask the OS for a drop
    ''' shadow.
    ''' </summary>
    Private Const CS_DROPSHADOW As Integer = &H20000
    Private janusSuperTip1 As Janus.Windows.Common.JanusSuperTip
    Private PreferencesSNFA As Preferences_SmartNotes

    Private MinimumWidth As Integer
    Private MinimumHeight As Integer
    ''' <summary>
    ''' Cleared by the mouse-up handlers; Form_MouseMove moves the window only while dragging is
    ''' True and resizing is False.
    ''' </summary>
    Private dragging, resizing As Boolean
    ''' <summary>
    ''' Client-space offset of the grab point, subtracted from the cursor's screen position to get
    ''' the new Location.
    ''' </summary>
    Private start_point As Point

    Private ShowLocation As Point, ShowSize As Point
    Private ShowHidden As Boolean
    ''' <summary>
    ''' Backing fields for the Temp* properties, Friend so code in the same assembly can read and
    ''' write them directly.
    ''' </summary>
    Friend _Tempheight As Integer, _Tempwidth As Integer, _TempX As Integer, _TempY As Integer
    Friend _isDocked As Boolean
    ''' <summary>
    ''' The returned GDI region handle belongs to the caller and must be released with DeleteObject,
    ''' because Region.FromHrgn does not take ownership of it.
    ''' </summary>
    Private Declare Function CreateRoundRectRgn Lib "Gdi32.dll" (ByVal nLeftRect As Integer, ByVal nTopRect As Integer, ByVal nRightRect As Integer, ByVal nBottomRect As Integer, ByVal nWidthEllipse As Integer, ByVal nHeightEllipse As Integer) As IntPtr
    Private Declare Function DeleteObject Lib "Gdi32.dll" (ByVal hObject As IntPtr) As Boolean
    Private _NoteRTF As String
    Private _Color1 As System.Drawing.Color
    Private _Color2 As System.Drawing.Color
    Private _draggable As Boolean
    Private _testMode As Boolean
    Private exclude_list As String

    Private Shared nShowTime As Integer = 50
    Private Shared nHideTime As Integer = 0
    ''' <summary>
    ''' Shadows System.EventHandler inside this class; every Shared event below uses this signature.
    ''' </summary>
    Public Delegate Sub EventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    ''' <summary>
    ''' Shared events: a handler added once receives clicks from every note, and stays referenced
    ''' until it is removed.
    ''' </summary>
    Public Shared Event btnCloseClick As EventHandler
    Public Shared Event btnUnDockAllClick As EventHandler
    Public Shared Event btnDockAllClick As EventHandler
    Public Shared Event btnHideAllClick As EventHandler
    Public Shared Event btnShowAllClick As EventHandler
    ''' <summary>
    ''' Values are angles in degrees passed straight to the background's BackColorGradientAngle;
    ''' Solid is -1 rather than an angle.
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

    Public Sub New()
        InitializeComponent()
        ' Mouse-down on the resize grip is wired here, after InitializeComponent has created the
        ' label; its up and move events are wired with Handles.
        AddHandler lblResizeMe.MouseDown, AddressOf lblResizer_MouseDown
    End Sub

    Public Property isDocked() As Boolean
        Get
            Return Me._isDocked
        End Get
        Set(ByVal value As Boolean)
            Me._isDocked = value
            ' The slide glyph, the Dock All caption and its shortcut change together, so they
            ' always reflect the current docked state.
            If value Then
                lblSlide.Text = Chr(223)
                Me.mnuNote_DockAll.Text = "Undock All"
                Me.mnuNote_DockAll.Shortcut = Shortcut.AltLeftArrow
            Else
                lblSlide.Text = Chr(224)
                Me.mnuNote_DockAll.Text = "Dock All"
                Me.mnuNote_DockAll.Shortcut = Shortcut.AltRightArrow
            End If
        End Set
    End Property

    ''' <summary>
    ''' Set by the activate and deactivate handlers; MouseLeave reads it to keep the buttons shown
    ''' while the window is active.
    ''' </summary>
    Private Property isActive() As Boolean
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
            Return _TempX
        End Get
        Set(ByVal value As Integer)
            _TempX = value
        End Set
    End Property
    Public Property TempY() As Integer
        Get
            Return _TempY
        End Get
        Set(ByVal value As Integer)
            _TempY = value
        End Set
    End Property
    ''' <summary>
    ''' True shows OK and Cancel, hides the close and slide labels and disables the note body;
    ''' Label1_Click also skips its menu in this mode.
    ''' </summary>
    Public Property TestMode() As Boolean 'True if user is allowed to select a new location
        Get
            Return _testMode
        End Get
        Set(ByVal value As Boolean)
            _testMode = value
            If value Then
                uiBtnCancel.Visible = True
                Me.uiBtnOK.Visible = True

                Me.lblClose.Visible = False
                Me.lblSlide.Visible = False

                Note_NoDrag.Enabled = False
            Else
                Me.uiBtnCancel.Visible = False
                Me.uiBtnOK.Visible = False

                Me.lblClose.Visible = True
                Me.lblSlide.Visible = True

                Note_NoDrag.Enabled = True
            End If

        End Set
    End Property
    Public Property ExcludeList() As String
        Get
            ' Must be set before any control is added while Draggable is True, because Trim is
            ' called on the stored value.
            Return exclude_list.Trim
        End Get
        Set(ByVal Value As String)
            exclude_list = Value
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
    ''' Stored in a String field and copied into the note control only in frmBaseNote_Load, so it
    ''' must be set before the form loads.
    ''' </summary>
    Public Property NoteRTF() As Object
        Get
            Return Me._NoteRTF
        End Get
        Set(ByVal Value As Object)
            Me._NoteRTF = Value
        End Set
    End Property
    Public Property FooterText() As String
        Get
            Return Me.lblFooter.Text
        End Get
        Set(ByVal value As String)
            Me.lblFooter.Text = value
        End Set
    End Property
    Public Property GradientMode() As GradientModes
        Get
            Return grpBackground.Style.BackColorGradientAngle
        End Get
        Set(ByVal value As GradientModes)
            grpBackground.Style.BackColorGradientAngle = value
        End Set
    End Property
    ''' <summary>
    ''' Color2 also paints the menu bar and the bottom resize handle, so they match the end colour
    ''' of the gradient.
    ''' </summary>
    Public Sub BackColorGradient(ByVal Color1 As Color, ByVal Color2 As Color)
        grpBackground.Style.BackColor = Color1
        grpBackground.Style.BackColor2 = Color2

        Me.pnlMenuBar.BackColor = Color2
        Me.ResizeMeButton_Bottom.BackColor = Color2

    End Sub
    ''' <summary>
    ''' Integer overload taking packed ARGB values, for example &amp;HFF00FF00 for opaque green; a
    ''' value with a zero alpha byte gives a fully transparent colour.
    ''' </summary>
    Public Sub BackColorGradient(ByVal Color1 As Integer, ByVal Color2 As Integer)
        grpBackground.Style.BackColor = Color.FromArgb(Color1)
        grpBackground.Style.BackColor2 = Color.FromArgb(Color2)
        Me.pnlMenuBar.BackColor = Color.FromArgb(Color2)
        Me.ResizeMeButton_Bottom.BackColor = Color.FromArgb(Color2)

    End Sub


#Region "Resize and move window"

    ''' <summary>
    ''' Only controls added while Draggable is True get drag handlers; setting Draggable later does
    ''' not revisit existing controls. IndexOf is a substring search, so a list containing
    ''' "lblFooter" also excludes a control named "lbl". Names containing "NODRAG" in any case are
    ''' skipped. Children are walked through synthetic event args, so the recursion also raises
    ''' ControlAdded for nested controls.
    ''' </summary>
    Protected Overrides Sub OnControlAdded(ByVal e As System.Windows.Forms.ControlEventArgs)
        If Me.Draggable Then
            If Me.ExcludeList.IndexOf(e.Control.Name) = -1 _
                AndAlso (e.Control.Name.ToString.ToUpper.Contains("NODRAG") = False) Then
                AddHandler e.Control.MouseDown, AddressOf Form_MouseDown
                AddHandler e.Control.MouseUp, AddressOf Form_MouseUp
                AddHandler e.Control.MouseMove, AddressOf Form_MouseMove
                If e.Control.HasChildren Then
                    For Each ctrl As System.Windows.Forms.Control In e.Control.Controls
                        OnControlAdded(New System.Windows.Forms.ControlEventArgs(ctrl))
                    Next
                End If

            End If
        End If
        ' Called after wiring, so ControlAdded subscribers see a control whose drag handlers are
        ' already attached.
        MyBase.OnControlAdded(e)
    End Sub
    Private Sub frmBaseNote_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' If assigning the RTF throws, the form still loads, and the note control keeps whatever
        ' text it already had.
        Try

            Me.Note_NoDrag.TextRTF = NoteRTF

        Catch ex As Exception

        End Try

    End Sub

    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            ' Triggers drop shadow
            Dim cp As CreateParams = MyBase.CreateParams
            ' Adds the shadow style only where the OS reports drop-shadow support.
            If OSFeature.IsPresent(SystemParameter.DropShadow) Then
                cp.ClassStyle = cp.ClassStyle Or CS_DROPSHADOW
            End If
            Return cp
        End Get
    End Property
    Private Sub frmDeactivate(ByVal sender As Object, ByVal e As System.EventArgs)
        SetButtonVisibleState(False)
        ' Clearing isActive lets a later MouseLeave on the menu bar hide the buttons again.
        isActive = False
    End Sub

    Private Sub frmActivated(ByVal sender As Object, ByVal e As System.EventArgs)
        SetButtonVisibleState(True)
        isActive = True
    End Sub

    Private Sub pnlMenuBar4Hover_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pnlMenubar.MouseHover
        SetButtonVisibleState(True)
    End Sub

    Private Sub pnlMenuBar4Hover_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlMenubar.MouseLeave
        ' Hover always shows the buttons; leaving hides them only when the window is not active.
        If (Not isActive) Then SetButtonVisibleState(False)
    End Sub
    Private Sub SetButtonVisibleState(ByVal VisState As Boolean)
        Try

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Each tick lowers Opacity by 0.01, so a fade from 1 to 0 takes about 100 ticks. The tick
    ''' after Opacity reaches 0 stops the timer and closes the window.
    ''' </summary>
    Private Sub tmrHide_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrHide.Tick

        If Opacity > 0 Then
            Opacity -= 0.01
        Else
            tmrHide.Stop()
            CloseWindow()
        End If

    End Sub

    ''' <summary>
    ''' Fades in to 0.99 and then starts tmrHide, so the note fades straight back out unless
    ''' StickWindow stops the timers first.
    ''' </summary>
    Private Sub tmrShow_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrShow.Tick

        If Opacity < 0.99 Then
            Opacity += 0.01
        Else
            tmrShow.Stop()
            tmrHide.Start()

        End If
    End Sub

    Private Sub tmrStarter_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrStarter.Tick
        ' Calling Start again while tmrHide is already running has no further effect.
        tmrHide.Start()
    End Sub

    Private Sub CloseWindow()
        Try
            ' All three timers stop before Close, so no tick runs against a form that is closing.
            tmrHide.Stop()
            tmrShow.Stop()
            tmrStarter.Stop()
            Me.Close()
            Close()
        Catch ex As Exception
            'Nothing to do.
        End Try
    End Sub

    Private Sub StickWindow()

        Try
            tmrHide.Stop()
            tmrShow.Stop()
            tmrStarter.Stop()
            ' Pins the note at full opacity once the fade timers are stopped.
            Opacity = 1
        Catch ex As Exception

        End Try
    End Sub


    Private Sub lblClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblClose.Click
        Me.Close()

    End Sub

    Private Sub lblClose_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblClose.MouseHover
        Dim sp As New Janus.Windows.Common.SuperTipSettings
        sp.Text = "Close this note (ALT+Left)"
        Me.janusSuperTip1.Show(sp, Me.lblClose)

    End Sub


    Private Sub lblResizer_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblResizeMe.MouseUp
        resizing = False
    End Sub

    Private Sub lblResizer_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblResizeMe.MouseMove
        If resizing Then
            ' Width is the cursor's screen X minus Left plus 10, and height is worked out the same
            ' way; for example, Left 100 and cursor X 350 give a width of 260, before the minimum
            ' clamps below.
            Me.SetBounds(Me.Location.X, Me.Location.Y, MousePosition.X - Me.Left + 10, MousePosition.Y - Me.Top + 10)
            If Me.Width < MinimumWidth Then Me.Width = MinimumWidth
            If Me.Height < MinimumHeight Then Me.Height = MinimumHeight
            Try

                ' The rounded region with 5-pixel corners is rebuilt on each resize so the clip
                ' follows the new size. The old region is disposed only after the new one has
                ' replaced it.
                Dim hRgn As IntPtr = CreateRoundRectRgn(0, 0, Me.Width, Me.Height, 5, 5)
                Dim oldRegion As Region = Me.Region
                Try
                    Me.Region = Region.FromHrgn(hRgn)
                Finally
                    DeleteObject(hRgn)
                End Try
                If oldRegion IsNot Nothing Then oldRegion.Dispose()
            Catch ex As Exception
            End Try


            ' Resizing makes the note body and the footer visible again if they were hidden.
            If Not Note_NoDrag.Visible Then
                Note_NoDrag.Visible = True
                lblFooter.Visible = True
            End If
            Refresh()
        End If
    End Sub

    Private Sub Form_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
        dragging = False
    End Sub

    Private Sub Form_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        Try

            If dragging And Not resizing Then
                Dim current_point As Point = New Point(e.X, e.Y)
                Dim location_point As Drawing.Point = PointToScreen(current_point)
                ' Subtracting start_point keeps the grabbed point under the cursor while the
                ' window moves.
                Location = New Point(location_point.X - start_point.X, location_point.Y - start_point.Y)
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "Form_MouseMove")
        End Try

    End Sub

    Private Sub lblRoller_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        FormHelpers.RollUpForm(sender, e)
    End Sub

    Private Sub lblSlide_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblSlide.Click
        ' Picks the FormHelpers call from this note's current docked state.
        If Me.isDocked Then
            FormHelpers.UnDockForm(Me, e)
        Else
            FormHelpers.DockForm(Me, e)
        End If

    End Sub

    Private Sub lblSlide_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblSlide.MouseHover
        Dim sp As New Janus.Windows.Common.SuperTipSettings
        ' The tooltip text follows the docked state, so it describes the action the next click
        ' will take.
        If Me.isDocked Then
            sp.Text = "Undock this note (ALT+Right)"
        Else
            sp.Text = "Dock this note (ALT+Right)"
        End If
        Me.janusSuperTip1.Show(sp, Me.lblSlide)

    End Sub


    Private Sub ResizeMeButton_Top_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        resizing = False
    End Sub

    Private Sub ResizeMeButton_Top_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If resizing Then
            Dim tempX As Integer = MousePosition.X
            Dim tempY As Integer = MousePosition.Y
            ' The top edge goes to cursor Y minus 10, and the height grows by however far the top
            ' moves up; for example, Y 200, Height 300 and cursor Y 160 give a top of 150 and a
            ' height of 350. Below MinimumHeight the move is dropped, not clamped.
            Dim NewHeight As Integer = Me.Height + (Me.Bounds.Y - (tempY - 10))
            If NewHeight >= MinimumHeight Then
                Me.SetBounds(Me.Bounds.X, (tempY - 10), Me.Width, NewHeight)

            End If
        End If
    End Sub

    Private Sub ResizeMeButton_Bottom_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        resizing = False
    End Sub

    Private Sub ResizeMeButton_Bottom_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If resizing Then
            ' Height is the cursor's Y minus Top plus 10, clamped to MinimumHeight.
            Dim tempY As Integer = MousePosition.Y - Me.Top + 10
            If tempY < MinimumHeight Then tempY = MinimumHeight
            Me.SetBounds(Me.Location.X, Me.Location.Y, Me.Width, tempY)
        End If
    End Sub

    Private Sub ResizeMeButton_Left_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        resizing = False
    End Sub

    Private Sub ResizeMeButton_Left_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If resizing Then
            Dim tempX As Integer = MousePosition.X
            Dim tempY As Integer = MousePosition.Y
            ' Mirrors the top handle horizontally; for example, X 100, Width 250 and cursor X 80
            ' give a left edge of 70 and a width of 280. Widths below MinimumWidth are ignored.
            Dim NewWidth As Integer = Me.Width + (Me.Bounds.X - (tempX - 10))
            If NewWidth >= MinimumWidth Then
                Me.SetBounds(tempX - 10, Me.Bounds.Y, NewWidth, Me.Height)
            End If
        End If
    End Sub

    Private Sub ResizeMeButton_Right_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        resizing = False
    End Sub

    Private Sub ResizeMeButton_Right_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If resizing Then
            ' Width is the cursor's X minus Left plus 10, clamped to MinimumWidth.
            Dim tempX As Integer = MousePosition.X - Me.Left + 10
            If tempX < MinimumWidth Then tempX = MinimumWidth
            Me.SetBounds(Me.Location.X, Me.Location.Y, tempX, Me.Height)
        End If
    End Sub

    Private Sub Label1_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Clearing dragging stops the click from turning into a window move.
            dragging = False
            If Not TestMode Then
                ' Sender is late-bound here; the menu opens just below the clicked control, using
                ' its Location and Height.
                UiContextMenu1.Show(sender, New Point(sender.location.x, sender.height + sender.location.y))
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "Label1_Click")
            'Nothing to do.
        End Try

    End Sub

    Private Sub UiCommandBar1_CommandClick(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles UiCommandManager1.CommandClick


        Try
            ' Clearing dragging stops a menu click from leaving the window in move mode.
            dragging = False

            Select Case e.Command.Key.ToString
                ' Dock All raises the undock or dock event depending on this note's own state, and
                ' every subscriber of the Shared event receives it.
                Case mnuNote_DockAll.Key.ToString
                    If Me.isDocked Then
                        RaiseEvent btnUnDockAllClick(sender, e)
                    Else
                        RaiseEvent btnDockAllClick(sender, e)
                    End If
                Case mnuNote_HideAll.Key.ToString
                    RaiseEvent btnHideAllClick(sender, e)
                Case mnuNote_ShowAll.Key.ToString
                    RaiseEvent btnShowAllClick(sender, e)
                Case mnuNote_Close.Key.ToString
                    RaiseEvent btnCloseClick(sender, e)
                    ' DialogResult is set to OK before closing, so a caller that used ShowDialog
                    ' sees OK after btnCloseClick has been raised.
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                    Me.Close()

            End Select
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "UiCommandBar1_CommandClick")

        End Try

    End Sub


#End Region
End Class
