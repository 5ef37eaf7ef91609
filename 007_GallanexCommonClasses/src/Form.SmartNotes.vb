Imports Gallanex.Common.Classes.FormHelpers
Imports Act.BackOffice

Partial Public Class frmSubEntityItemEditSmartNotes
    Inherits System.Windows.Forms.Form

#Region "MEMBER LEVEL VARIABLES"
#End Region

#Region "PROPERTIES"

#Region "FORMS DOCKING COLLECTION"
    Private WithEvents pnlMenuBarRight As CustomControls.PanelGallanex

#End Region

#Region "TempWidth"
    Public Property TempWidth() As Integer
        Get
            Return _Tempwidth
        End Get
        Set(value As Integer)
            _Tempwidth = value
        End Set
    End Property
#End Region

#Region "TempX"
    Public Property TempX() As Integer
        Get
            Return _TempX
        End Get
        Set(value As Integer)
            _TempX = value
        End Set
    End Property
#End Region

#Region "TempY"
    Public Property TempY() As Integer
        Get
            Return _TempY
        End Get
        Set(value As Integer)
            _TempY = value
        End Set
    End Property
#End Region

#Region "TESTMODE"
    Public Property TestMode() As Boolean
        Get
            Return _testMode
        End Get
        Set(value As Boolean)
            _testMode = value
        End Set
    End Property
#End Region

#Region "EXCLUDE LIST"
    Public Property ExcludeList() As String
        Get
            ' The stored value is kept untrimmed; only the value read back is trimmed.
            Return exclude_list.Trim
        End Get
        Set(value As String)
            exclude_list = value
        End Set
    End Property
#End Region

#Region "DRAGGABLE"
    Public Property Draggable() As Boolean
        Get
            Return _draggable
        End Get
        Set(value As Boolean)
            _draggable = value
        End Set
    End Property
#End Region

#Region "NOTERTF"
    Public Property NoteRTF()
        Get
            Return _NoteRTF
        End Get
        Set(value)
            _NoteRTF = value
        End Set
    End Property
#End Region

#End Region

    Protected Overrides Sub OnControlAdded(e As System.Windows.Forms.ControlEventArgs)
        ' ExcludeList is searched as one string, so a name found anywhere in it, even inside a
        ' longer name, is left unhooked. Names containing "NODRAG" in any case are skipped too.
        ' Children are only visited when their parent qualifies, and only controls added after
        ' Draggable is set get hooked.
        If Draggable AndAlso ExcludeList.IndexOf(e.Control.Name) = -1 AndAlso Not e.Control.Name.ToString().ToUpper().Contains("NODRAG") Then
            AddHandler e.Control.MouseDown, AddressOf Me.Form_MouseDown
            AddHandler e.Control.MouseUp, AddressOf Me.Form_MouseUp
            AddHandler e.Control.MouseMove, AddressOf Me.Form_MouseMove
            If e.Control.HasChildren Then
                For Each ctl As Control In e.Control.Controls
                    OnControlAdded(New System.Windows.Forms.ControlEventArgs(ctl))
                Next
            End If
        End If

        MyBase.OnControlAdded(e)
    End Sub

#Region "INITIALIZATION"
    Public Sub SmartNotesNew(ByVal nDelayFade As Integer, Preferences As Preferences_SmartNotes)
        ' set local pointer
        PreferencesSMT = Preferences

        ' set start timer interval
        If nDelayFade > 0 And nDelayFade < 1000 Then
            nDelayFade *= 1000
            tmrStarter.Interval = nDelayFade
        Else
            tmrStarter.Stop()
        End If

        ' free these for now
        ' we play around with timers
        ' during initialization so
        ' we dont want these yet
        tmrHide.Enabled = False
        ' The fade timers are left off here; the starter tick is what begins the hide.
        tmrShow.Enabled = False

        ' wrapper
        Try
            ' check for saved height preference
            If PreferencesSMT.GetValue("SmartNote.DefaultHeight") <> String.Empty Then
                ' Both sizes share one Try, so a non-numeric height skips the width as well and
                ' the form keeps its designer size.
                Me.Height = Convert.ToInt32(PreferencesSMT.GetValue("SmartNote.DefaultHeight"))
            End If
            ' check for saved width preference
            If PreferencesSMT.GetValue("SmartNote.DefaultWidth") <> String.Empty Then
                Me.Width = Convert.ToInt32(PreferencesSMT.GetValue("SmartNote.DefaultWidth"))
            End If
        Catch ex As Exception

        End Try

        '-----------------------------------------------------
        'HOOK MOUSE EVENTS
        '-----------------------------------------------------

        ' hook to mouse drag functionality
        AddHandler MouseDown, AddressOf Me.Form_MouseDown
        ' These handlers are added on every call, so calling this twice would run each drag
        ' handler twice.
        AddHandler MouseUp, AddressOf Me.Form_MouseUp
        AddHandler MouseMove, AddressOf Me.Form_MouseMove


    End Sub


#End Region

#Region "timer functions"

    ' Handles tmrHide.Tick    
    Private Sub tmrHide_Tick(sender As Object, e As System.EventArgs) Handles tmrHide.Tick
        ' Each tick lowers opacity by 0.01, so a fade from fully shown takes about 100 ticks
        ' before the window closes.
        If Me.Opacity > 0 Then Me.Opacity -= 0.01 Else tmrHide.Stop() : CloseWindow()
    End Sub

    ' Handles tmrShow.Tick
    Private Sub tmrShow_Tick(sender As Object, e As System.EventArgs) Handles tmrShow.Tick
        ' Fading in stops at 0.99 and hands over straight to the hide timer, so a shown note
        ' starts fading out at once.
        If Me.Opacity < 0.99 Then Me.Opacity += 0.01 Else tmrShow.Stop() : tmrHide.Start()
    End Sub

    ' Handles tmrStarter.Tick
    Private Sub tmrStarter_Tick(sender As Object, e As System.EventArgs) Handles tmrStarter.Tick
        tmrHide.Start()
    End Sub

#End Region

#Region "reusables"
#Region "STOP THE TIMERS AND ALL SPRING EFFECTS"
    ''' <summary>
    ''' The timers are stopped first so no pending tick runs against a closing form.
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
#End Region

    ''' <summary>
    ''' Stops every fade and forces full opacity, so the note stays on screen until closed.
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

#End Region

#Region "MENU BAR DOCKING ACTIONS"
    ''' <summary>
    ''' Any click on the centre bar ends dragging and refreshes the dock label and shortcut. Only a
    ''' right click opens the menu, placed at the click's X on the bar's top edge.
    ''' </summary>
    Private Sub lblMenu_Click(sender As Object, e As MouseEventArgs) Handles pnlMenuBarCenter.MouseClick
        Dragging = False
        If isDocked Then
            mnuNote_DockAll.Text = "Undock All"
            mnuNote_DockAll.Shortcut = Shortcut.AltLeftArrow
        Else
            mnuNote_DockAll.Text = "Dock All"
            mnuNote_DockAll.Shortcut = Shortcut.AltRightArrow
        End If
        If e.Button = Windows.Forms.MouseButtons.Right Then UiContextMenu1.Show(CType(sender, Windows.Forms.Control), New Point(e.Location.X, 0))
    End Sub
    Private Sub lblSlideButton_Click(sender As Object, e As System.EventArgs)
        If isDocked Then
            UnDockForm(Me, e)
        Else
            DockForm(Me, e)
        End If
    End Sub
    Private Sub lblRollUpButton_Click(sender As Object, e As System.EventArgs)
        RollUpForm(Me, e)
    End Sub
    Private Sub pnlMenuBarLeft_Tooltip_MouseHover() Handles pnlMenuBarLeft.MouseHover
        Dim SuperTipdock As New Janus.Windows.Common.SuperTipSettings
        If isDocked Then
            SuperTipdock.Text = "Undock this note (ALT+Right)"
        Else
            SuperTipdock.Text = "Dock this note (ALT+Right)"
        End If
        janusSuperTip1.Show(SuperTipdock, pnlMenuBarLeft)
    End Sub
    Private Sub pnlMenuBarCenter_Tooltip_MouseHover() Handles pnlMenuBarCenter.MouseHover
        Dim SuperTipdock As New Janus.Windows.Common.SuperTipSettings

        SuperTipdock.Text = "Access the dropdown menu"

        janusSuperTip1.Show(SuperTipdock, pnlMenuBarCenter)
    End Sub
    Private Sub pnlMenuBarRight_Tooltip_MouseHover() Handles pnlMenuBarRight.MouseHover
        Dim SuperTipdock As New Janus.Windows.Common.SuperTipSettings

        SuperTipdock.Text = "Close this note (ALT+Left)"

        janusSuperTip1.Show(SuperTipdock, pnlMenuBarRight)
    End Sub
#End Region

#Region "CLOSING AND RESIZING THE FORM"
    Private Sub lblClose_Click(sender As Object, e As System.EventArgs)
        ' making sure that the form is not dragging when closing
        Dragging = False
        Close()
    End Sub


    Private Sub lblResizer_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        Resizing = False
    End Sub

    Private Sub lblResizer_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs)

        ' check to see if we are active and in resize mode
        If Resizing Then
            ' declare these variables
            Dim newWidth As Integer
            Dim newHeight As Integer

            ' compute the new size from the mouse position
            newWidth = MousePosition.X - Left + 10
            ' The new edge sits 10 pixels past the cursor. With Left at 100 and the mouse at X 400
            ' the width becomes 310.
            newHeight = MousePosition.Y - Top + 10

            ' check to make sure we are not minimizing the form to below minimum width
            ' and height parameters
            If newWidth < MinimumWidth Then newWidth = MinimumWidth
            If newHeight < MinimumHeight Then newHeight = MinimumHeight

            ' make the resizing
            Me.SetBounds(Location.X, Location.Y, newWidth, newHeight)
        End If
    End Sub

#End Region

#Region "BORDERLESS FORM RESIZING OPTIONS"
    Private Sub ResizeMeButton_Top_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        Resizing = (False)
    End Sub

    Private Sub ResizeMeButton_Top_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs)

        ' check to see if we are active and in resize mode
        If Resizing Then
            ' declare these variables
            Dim newWidth As Integer
            Dim newHeight As Integer
            Dim newX As Integer
            Dim newY As Integer

            ' read the mouse position
            newX = MousePosition.X
            newY = MousePosition.Y

            ' The bottom edge stays fixed while the top follows the cursor less 10. With Y 200,
            ' height 300 and the mouse at 150, the top moves to 140 and the height becomes 360.
            newHeight = Height + (Bounds.Y - (newY - 10))

            ' check to make sure we are not minimizing the form to below minimum width
            ' and height parameters

            If newHeight >= MinimumHeight Then SetBounds(Bounds.X, newY - 10, Width, newHeight)
        End If

    End Sub

    Private Sub ResizeMeButton_Bottom_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        Resizing = (False)
    End Sub

    Private Sub ResizeMeButton_Bottom_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs)

        ' check to see if we are active and in resize mode
        If Resizing Then
            ' declare these variables
            Dim newWidth As Integer
            Dim newHeight As Integer

            ' compute the new height from the mouse position
            newHeight = MousePosition.Y - Top + 10

            ' check to make sure we are not minimizing the form to below minimum width
            ' and height parameters

            If newHeight < MinimumHeight Then newHeight = MinimumHeight

            Me.SetBounds(Location.X, Location.Y, Width, newHeight)
        End If

    End Sub


    Private Sub ResizeMeButton_Left_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        Resizing = (False)
    End Sub

    Private Sub ResizeMeButton_Left_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs)

        ' check to see if we are active and in resize mode
        If Resizing Then
            ' declare these variables
            Dim newWidth As Integer
            Dim newHeight As Integer
            Dim newX As Integer
            Dim newY As Integer

            ' read the mouse position
            newX = MousePosition.X
            newY = MousePosition.Y

            ' The right edge stays fixed while the left follows the cursor less 10. With X 100,
            ' width 300 and the mouse at 50, X becomes 40 and the width 360.
            newWidth = Width + (Bounds.X - (newX - 10))

            ' check to make sure we are not minimizing the form to below minimum width
            ' and height parameters

            If newWidth >= MinimumWidth Then SetBounds(newX - 10, Bounds.Y, newWidth, Height)
        End If

    End Sub

    Private Sub ResizeMeButton_Right_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        Resizing = (False)
    End Sub

    Private Sub ResizeMeButton_Right_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs)

        ' check to see if we are active and in resize mode
        If Resizing Then
            ' declare these variables
            Dim newWidth As Integer
            Dim newHeight As Integer

            ' compute the new width from the mouse position
            newWidth = MousePosition.X - Left + 10

            ' check to make sure we are not minimizing the form to below minimum width
            ' and height parameters
            If newWidth < MinimumWidth Then newWidth = MinimumWidth

            Me.SetBounds(Location.X, Location.Y, newWidth, Height)

        End If

    End Sub
#End Region

#Region "DRAG AND DROP FUNCTIONS"
    Private Sub Form_MouseUp(ByVal sender As Object,
           ByVal e As System.Windows.Forms.MouseEventArgs)

        ' set the variables to false
        dragging = False
    End Sub


    Private Sub Form_MouseMove(ByVal sender As Object,
       ByVal e As System.Windows.Forms.MouseEventArgs)

        ' Moving is suppressed while a resize is active so the two never fight over the bounds.
        If (dragging And Not resizing) Then
            Dim point_moved_to As New Point
            point_moved_to = New Point(e.X, e.Y)
            ' Translate the point's location to screen coordinates.
            point_moved_to = Me.PointToScreen(point_moved_to)

            ' Offset the location by the initial offset.
            point_moved_to = New Point(
                point_moved_to.X - start_point.X,
                point_moved_to.Y - start_point.Y)

            ' Set the form's new location.
            Me.Location = point_moved_to
        End If
    End Sub

#End Region

    Public Delegate Sub CustomSubEntityEventHandler(sender As Object, e As CustomEntityItemEventArgs)
    Public Delegate Sub CustomSubEntityUIEventHandler(sender As Object, e As System.EventArgs)
    Public Delegate Sub EventHandler(sender As Object, e As System.EventArgs)

    ''' <summary>
    ''' Values other than Solid are angles in degrees; Solid uses -1, outside that range.
    ''' </summary>
    Public Enum GradientModes As Integer
        Solid = -1
        DiaganolTop = 45
        DiaganolBottom = 180
        HorizontalTop = 90
        HorizontalBottom = 270
        VerticalLeft = 0
        VerticalRight = 135
    End Enum

End Class
