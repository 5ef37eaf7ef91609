' Runs a floating note window: a command menu that raises events to the host and sets the dialog
' result, timers that fade the window in and out, dragging the whole form with the mouse, and
' resizing it from edge grips. The dragging and resizing flags are shared state: a left press on a
' grip or a draggable control sets one, mouse-move reads it to move or resize, and mouse-up clears
' it. Each press that starts a drag or resize calls StickWindow, which stops all three timers and
' restores full opacity. SmartNotesNew is called to load preferences, set the starter delay and
' hook the form's own mouse events.
Imports Janus.Windows.Common
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Utilities

Partial Public Class frmSubEntityItemEditSmartNotes
    Inherits System.Windows.Forms.Form

#Region " Toolbars "

#End Region

#Region " Custom Colours and Sliders "
#End Region

    Public Delegate Sub CustomSubEntityEventHandler(ByVal sender As Object, ByVal e As CustomEntityItemEventArgs)
    Public Delegate Sub CustomSubEntityUIEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' Inside this class the name EventHandler refers to this nested delegate, not
    ''' System.EventHandler.
    ''' </summary>
    Public Delegate Sub EventHandler(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' Matches the clicked command's key against each menu item's key. Dragging is cleared first so
    ''' the press that opened the menu cannot leave the form following the cursor.
    ''' </summary>
    Private Sub UiCommandBar1_CommandClick(sender As Object, e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles UiCommandManager1.CommandClick
        dragging = False
        UiContextMenu1.Close()
        Select Case e.Command.Key.ToString
            ' The event is raised before Close, so host handlers run while the note is still open.
            Case mnuNote_Cancel.Key.ToString
                RaiseEvent btnCancelClick(sender, e)
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Me.Close()

            Case mnuNote_Close.Key.ToString
                RaiseEvent btnCloseClick(sender, e)
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()

            ' Unlike Cancel and Close, the form is not closed here; the result is set to Ignore
            ' and btnDelete_Click runs next.
            Case mnuNote_Delete.Key.ToString
                RaiseEvent btnDeleteClick(sender, e)
                Me.DialogResult = Windows.Forms.DialogResult.Ignore
                btnDelete_Click(sender, e)

            ' Pending edits are saved before the host docks or undocks, and isDocked picks which
            ' event is raised, so the one item toggles.
            Case mnuNote_DockAll.Key.ToString
                Me.SaveChanges()
                If Me.isDocked Then
                    RaiseEvent btnUnDockAllClick(sender, e)
                Else
                    RaiseEvent btnDockAllClick(sender, e)
                End If

            Case mnuNote_Save.Key.ToString
                RaiseEvent btnSaveClick(sender, e)
                btnSave_Click(sender, e)

            ' New, HideAll and ShowAll only raise events; the host does the work.
            Case mnuNote_New.Key.ToString
                RaiseEvent BtnNewClick(sender, e)

            Case mnuNote_HideAll.Key.ToString
                RaiseEvent btnHideAllClick(sender, e)

            Case mnuNote_ShowAll.Key.ToString
                RaiseEvent btnShowAllClick(sender, e)

        End Select
    End Sub

#Region "Public Properties"

    ''' <summary>
    ''' The four Temp properties are plain stores over their backing fields, with no checks.
    ''' </summary>
    Public Property Tempheight As Integer
        Get
            Return _Tempheight
        End Get
        Set(ByVal value As Integer)
            _Tempheight = value
        End Set
    End Property

    Public Property TempWidth As Integer
        Get
            Return _Tempwidth
        End Get
        Set(ByVal value As Integer)
            _Tempwidth = value
        End Set
    End Property

    Public Property TempX As Integer
        Get
            Return _TempX
        End Get
        Set(ByVal value As Integer)
            _TempX = value
        End Set
    End Property

    Public Property TempY As Integer
        Get
            Return _TempY
        End Get
        Set(ByVal value As Integer)
            _TempY = value
        End Set
    End Property

    Public Property TestMode As Boolean
        Get
            Return _testMode
        End Get
        Set(ByVal value As Boolean)
            _testMode = value
        End Set
    End Property

    ''' <summary>
    ''' The getter trims the stored text, so exclude_list must not be Nothing once Draggable is True
    ''' and controls are added.
    ''' </summary>
    Public Property ExcludeList As String
        Get
            Return exclude_list.Trim
        End Get
        Set(ByVal value As String)
            exclude_list = value
        End Set
    End Property

    ''' <summary>
    ''' Read in OnControlAdded, so it only affects controls added after it is set.
    ''' </summary>
    Public Property Draggable As Boolean
        Get
            Return _draggable
        End Get
        Set(ByVal value As Boolean)
            _draggable = value
        End Set
    End Property

    Public Property NoteRTF As Object
        Get
            Return _NoteRTF
        End Get
        Set(ByVal value As Object)
            _NoteRTF = value
        End Set
    End Property

#End Region


    ''' <summary>
    ''' When Draggable, wires the drag handlers onto each added control and its existing children,
    ''' so a press almost anywhere moves the note. The test is ExcludeList.IndexOf(name), meaning
    ''' the control name is looked for inside the list: with "txtBody,lblTitle", a control named
    ''' "Body" is also skipped, and an unnamed control is always skipped because IndexOf of an empty
    ''' string returns 0. A skipped control's children are skipped too.
    ''' </summary>
    Protected Overrides Sub OnControlAdded(ByVal e As ControlEventArgs)
        If Me.Draggable = True Then
            If Me.ExcludeList.IndexOf(e.Control.Name) <> -1 OrElse e.Control.Name.ToString.ToUpper.Contains("NODRAG") Then
            Else
                ' Add our mouse handler code
                AddHandler e.Control.MouseDown, AddressOf Me.Form_MouseDown
                AddHandler e.Control.MouseUp, AddressOf Me.Form_MouseUp
                AddHandler e.Control.MouseMove, AddressOf Me.Form_MouseMove

                ' Recursing through this override also runs the base call for each child, raising
                ' ControlAdded for it.
                If e.Control.HasChildren Then
                    For Each c As Control In e.Control.Controls
                        Me.OnControlAdded(New ControlEventArgs(c))
                    Next
                End If
            End If
        End If

        ' Runs whatever the drag test decided, so ControlAdded is always raised.
        MyBase.OnControlAdded(e)
    End Sub

#Region "Add this note to Lists"

    Enum GradientModes As Integer
        Solid = -1
        DiaganolTop = 45
        DiaganolBottom = 180
        HorizontalTop = 90
        HorizontalBottom = 270
        VerticalLeft = 0
        VerticalRight = 135
    End Enum

#End Region

#Region " Events: Starts and Stops "

    ''' <summary>
    ''' The delay is in seconds; only 1 to 999 are used, e.g. 5 becomes an interval of 5000 ms. Any
    ''' other value stops the starter timer.
    ''' </summary>
    Public Sub SmartNotesNew(ByVal nDelayFade As Integer, ByVal Preferences As Preferences_SmartNotes)

        PreferencesSMT = Preferences

        If nDelayFade > 0 And nDelayFade < 1000 Then
            tmrStarter.Interval = nDelayFade * 1000
        Else
            tmrStarter.Stop()
        End If
        ' Both fade timers are disabled so nothing fades until a timer is started.
        tmrHide.Enabled = False
        tmrShow.Enabled = False
        Try
            ' A blank preference keeps the designer size; a non-numeric value throws, is
            ' swallowed, and skips the width step if it was the height that failed.
            If Not PreferencesSMT.GetValue("SmartNote.DefaultHeight") = String.Empty Then
                Me.Height = Convert.ToInt32(PreferencesSMT.GetValue("SmartNote.DefaultHeight"))
            End If
            If Not PreferencesSMT.GetValue("SmartNote.DefaultWidth") = String.Empty Then
                Me.Width = Convert.ToInt32(PreferencesSMT.GetValue("SmartNote.DefaultWidth"))
            End If
        Catch ex As Exception

        End Try

        ' Only the form's own events are hooked here; children are hooked in OnControlAdded. Each
        ' call adds the handlers again.
        AddHandler MouseDown, AddressOf Form_MouseDown
        AddHandler MouseUp, AddressOf Form_MouseUp
        AddHandler MouseMove, AddressOf Form_MouseMove

    End Sub

    ''' <summary>
    ''' Fades out by 0.01 per tick, about 100 ticks from full opacity, then closes the note.
    ''' </summary>
    Private Sub tmrHide_Tick(sender As Object, e As EventArgs) Handles tmrHide.Tick
        If Me.Opacity > 0 Then
            Me.Opacity = Me.Opacity - 0.01
        Else
            tmrHide.Stop()
            CloseWindow()
        End If
    End Sub
    ''' <summary>
    ''' Fades in to 0.99, then hands over to tmrHide, so a fade-in always leads into a fade-out.
    ''' </summary>
    Private Sub tmrShow_Tick(sender As Object, e As EventArgs) Handles tmrShow.Tick
        If Me.Opacity < 0.99 Then
            Me.Opacity = Me.Opacity + 0.01
        Else
            tmrShow.Stop()
            tmrHide.Start()
        End If
    End Sub
    ''' <summary>
    ''' Starts the fade-out once the starter delay has elapsed.
    ''' </summary>
    Private Sub tmrStarter_Tick(sender As Object, e As EventArgs) Handles tmrStarter.Tick
        tmrHide.Start()
    End Sub

    ''' <summary>
    ''' Timers are stopped first so no tick runs against a closing form; errors are swallowed.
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
    ''' Cancels any fade in progress and pins the note fully opaque while it is being handled.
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

#Region " Note - Menu "

    ''' <summary>
    ''' The DockAll caption and shortcut are refreshed from isDocked before showing the menu, so it
    ''' names the action that will happen. The menu opens only on a right click, at the click's X
    ''' and the panel's top edge.
    ''' </summary>
    Private Sub lblMenu_Click(sender As Object, e As MouseEventArgs) Handles pnlMenuBarCenter.MouseClick
        Try
            dragging = False
            If Me.isDocked Then
                mnuNote_DockAll.Text = "Undock All"
                mnuNote_DockAll.Shortcut = Shortcut.AltLeftArrow
            Else
                mnuNote_DockAll.Text = "Dock All"
                mnuNote_DockAll.Shortcut = Shortcut.AltRightArrow
            End If
            If e.Button = Windows.Forms.MouseButtons.Right Then
                UiContextMenu1.Show(sender, New Drawing.Point(e.Location.X, 0))
            End If
        Catch ex As Exception
            LogError.Write(ex, "lblMenu_Click")
        End Try
    End Sub
    ''' <summary>
    ''' The current dock state chooses between undocking and docking through FormHelpers.
    ''' </summary>
    Private Sub lblSlideButton_Click(sender As Object, e As EventArgs)
        If isDocked Then
            FormHelpers.UnDockForm(Me, e)
        Else
            FormHelpers.DockForm(Me, e)
        End If
    End Sub
    Private Sub lblRollUpButton_Click(sender As Object, e As EventArgs)
        FormHelpers.RollUpForm(Me, e)
    End Sub

    Private Sub pnlMenuBarLeft_Tooltip_MouseHover()
        Dim p As New Janus.Windows.Common.SuperTipSettings
        If Me.isDocked Then
            p.Text = "Undock this note (ALT+Right)"
        Else
            p.Text = "Dock this note (ALT+Right)"
        End If
        janusSuperTip1.Show(p, pnlMenuBarLeft)
    End Sub
    Private Sub pnlMenuBarCenter_Tooltip_MouseHover()
        Dim p As New Janus.Windows.Common.SuperTipSettings
        p.Text = "Access the dropdown menu"
        janusSuperTip1.Show(p, pnlMenuBarCenter)
    End Sub
    Private Sub pnlMenuBarRight_Tooltip_MouseHover()
        Dim p As New Janus.Windows.Common.SuperTipSettings
        p.Text = "Close this note (ALT+Left)"
        janusSuperTip1.Show(p, pnlMenuBarRight)
    End Sub

#Region "note - close button + resizers"

    ' Close button
    Private Sub lblClose_Click(sender As Object, e As EventArgs)
        ' Clears dragging so a leftover drag flag cannot move the form while it closes.
        dragging = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' A left press starts resizing and stops any fade. start_point is recorded, but the move
    ''' handlers size from the cursor's screen position.
    ''' </summary>
    Private Sub lblResizer_MouseDown(sender As Object, e As MouseEventArgs)
        If e.Button = MouseButtons.Left Then
            Me.resizing = True
            Me.start_point = New Point(e.X, e.Y)
            StickWindow()
        Else
            Me.resizing = False
        End If
    End Sub
    Private Sub lblResizer_MouseUp(sender As Object, e As MouseEventArgs)
        Me.resizing = False
    End Sub
    Private Sub lblResizer_MouseMove(sender As Object, e As MouseEventArgs)
        If Me.resizing = True Then
            Dim x As Integer
            Dim y As Integer
            ' Size is the cursor's screen position minus the form's top-left corner plus 10, e.g.
            ' Left 100 and cursor X 400 give width 310, then each side is raised to its minimum.
            x = MousePosition.X - Me.Left + 10
            y = MousePosition.Y - Me.Top + 10

            If x < MinimumWidth Then x = MinimumWidth
            If y < MinimumHeight Then y = MinimumHeight
            Me.SetBounds(Me.Location.X, Me.Location.Y, x, y)
        End If
    End Sub

    Private Sub ResizeMeButton_Top_MouseDown(sender As Object, e As MouseEventArgs)

        If e.Button = MouseButtons.Left Then
            Me.resizing = True
            Me.start_point = New Point(e.X, e.Y)
            StickWindow()
        Else
            Me.resizing = False
        End If
    End Sub
    Private Sub ResizeMeButton_Top_MouseUp(sender As Object, e As MouseEventArgs)
        Me.resizing = False
    End Sub
    Private Sub ResizeMeButton_Top_MouseMove(sender As Object, e As MouseEventArgs)
        If Me.resizing = True Then
            Dim x As Integer
            Dim y As Integer
            x = MousePosition.X
            y = MousePosition.Y
            ' The top edge goes to 10 above the cursor and height grows by how far it moved: Top
            ' 200, Height 300, cursor Y 150 gives top 140 and height 360. A height below the
            ' minimum drops the move instead of clamping it.
            Dim tmpHeight As Integer = Me.Height + (Me.Bounds.Y - (y - 10))
            If Not tmpHeight < MinimumHeight Then
                Me.SetBounds(Me.Bounds.X, y - 10, Me.Width, tmpHeight)
            End If

        End If
    End Sub

    Private Sub ResizeMeButton_Bottom_MouseDown(sender As Object, e As MouseEventArgs)

        If e.Button = MouseButtons.Left Then
            Me.resizing = True
            Me.start_point = New Point(e.X, e.Y)
            StickWindow()
        Else
            Me.resizing = False
        End If
    End Sub
    Private Sub ResizeMeButton_Bottom_MouseUp(sender As Object, e As MouseEventArgs)
        Me.resizing = False
    End Sub
    Private Sub ResizeMeButton_Bottom_MouseMove(sender As Object, e As MouseEventArgs)
        If Me.resizing = True Then
            Dim y As Integer
            ' Height runs from the form's top to 10 below the cursor, raised to MinimumHeight.
            y = MousePosition.Y - Me.Top + 10
            If y < MinimumHeight Then y = MinimumHeight
            Me.SetBounds(Me.Location.X, Me.Location.Y, Me.Width, y)
        End If
    End Sub

    Private Sub ResizeMeButton_Left_MouseDown(sender As Object, e As MouseEventArgs)

        If e.Button = MouseButtons.Left Then
            Me.resizing = True
            Me.start_point = New Point(e.X, e.Y)
            StickWindow()
        Else
            Me.resizing = False
        End If
    End Sub
    Private Sub ResizeMeButton_Left_MouseUp(sender As Object, e As MouseEventArgs)
        Me.resizing = False
    End Sub
    Private Sub ResizeMeButton_Left_MouseMove(sender As Object, e As MouseEventArgs)
        If Me.resizing = True Then
            Dim x As Integer
            Dim y As Integer
            x = MousePosition.X
            y = MousePosition.Y
            ' Mirrors the top grip horizontally: the left edge goes to 10 left of the cursor and
            ' width grows by the distance moved, and moves below MinimumWidth are dropped.
            Dim tmpWidth As Integer = Me.Width + (Me.Bounds.X - (x - 10))
            If Not tmpWidth < MinimumWidth Then
                Me.SetBounds(x - 10, Me.Bounds.Y, tmpWidth, Me.Height)
            End If
        End If
    End Sub

    Private Sub ResizeMeButton_Right_MouseDown(sender As Object, e As MouseEventArgs)

        If e.Button = MouseButtons.Left Then
            Me.resizing = True
            Me.start_point = New Point(e.X, e.Y)
            StickWindow()
        Else
            Me.resizing = False
        End If
    End Sub
    Private Sub ResizeMeButton_Right_MouseUp(sender As Object, e As MouseEventArgs)
        Me.resizing = False
    End Sub
    Private Sub ResizeMeButton_Right_MouseMove(sender As Object, e As MouseEventArgs)
        If Me.resizing = True Then
            Dim x As Integer
            ' Width runs from the form's left to 10 past the cursor, raised to MinimumWidth.
            x = MousePosition.X - Me.Left + 10
            If x < MinimumWidth Then x = MinimumWidth
            Me.SetBounds(Me.Location.X, Me.Location.Y, x, Me.Height)
        End If
    End Sub


#End Region

#Region "Drag Form"

    ' The mouse went down on the form.
    Private Sub Form_MouseDown(sender As Object, e As MouseEventArgs)
        ' Start dragging only if the left mouse button was pressed.
        If e.Button = MouseButtons.Left Then
            ' Remember where we are dragging from.
            Me.dragging = True
            ' The press point is kept in the coordinates of the control that received the press,
            ' and any fade is stopped.
            Me.start_point = New Point(e.X, e.Y)
            StickWindow()
            If e.Button = MouseButtons.Right Then
            End If
        Else
            ' Just in case...
            Me.dragging = False
        End If
    End Sub

    Private Sub Form_MouseUp(sender As Object, e As MouseEventArgs)
        Me.dragging = False
    End Sub

    ''' <summary>
    ''' Moves only while dragging and not resizing, so a grip press never also drags. The new
    ''' Location is the event point mapped through this form's PointToScreen, minus start_point.
    ''' </summary>
    Private Sub Form_MouseMove(sender As Object, e As MouseEventArgs)
        If Me.dragging = True And Not resizing Then
            ' See where we are now.
            Dim pnew As New Point(e.X, e.Y)

            'Translate the point from the Form's
            ' client coordinates.
            Dim p As Point = Me.PointToScreen(pnew)

            ' Calculate how far we have moved.
            Dim offset As New Point(
                        p.X - Me.start_point.X,
                        p.Y - Me.start_point.Y)

            ' Move the form.
            Me.Location = offset
        End If
    End Sub

#End Region

#Region "Highlight (Colour) Close Button on hover"
    ''' <summary>
    ''' Hover shows the close label in red with white text.
    ''' </summary>
    Private Sub lblClose_MouseHover(sender As Object, e As EventArgs) Handles lblClose.MouseHover
        lblClose.BackColor = System.Drawing.Color.Red
        lblClose.ForeColor = System.Drawing.Color.White
    End Sub
    ''' <summary>
    ''' Leaving restores the back colour from BackgroundFillControl's BackColor2 and a dim grey text
    ''' colour.
    ''' </summary>
    Private Sub lblClose_MouseLeave(sender As Object, e As EventArgs) Handles lblClose.MouseLeave
        lblClose.BackColor = BackgroundFillControl.Style.BackColor2
        lblClose.ForeColor = System.Drawing.Color.DimGray
    End Sub
#End Region

#End Region
End Class
