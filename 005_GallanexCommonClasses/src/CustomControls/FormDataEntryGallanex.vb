' Lets the user move a borderless or bordered data-entry form by left-dragging on the form itself
' or on selected container controls. The constructor hooks the form's own mouse events, and
' OnControlAdded hooks the same three handlers onto qualifying child controls, walking nested
' children recursively. MouseDown records an offset into start_point and sets dragging, MouseMove
' repositions the form while dragging stays true, and MouseUp, LostFocus, Shown or a non-left
' button clear it.
Imports System.Windows.Forms
Imports Gallanex.Common
Imports DevExpress.XtraEditors

Namespace CustomControls
''' <summary>
''' DATA ENTRY forms
''' 1. Is draggable and stickable
''' </summary>
Public Class FormDataEntryGallanex
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared by all three mouse handlers; only a left-button MouseDown that does not come from a
    ''' SplitContainerControl sets it true.
    ''' </summary>
    Private dragging As Boolean = False
    ''' <summary>
    ''' Offset between the click point and the window's top-left corner, subtracted from the screen
    ''' cursor position in Form_MouseMove.
    ''' </summary>
    Private start_point As New Point(0, 0)
    Private resizing As Boolean = False
    Private _draggable As Boolean = True
    ''' <summary>
    ''' Matched with IndexOf as a substring, so a control named "Note" is also skipped because it
    ''' occurs inside "NoteArea".
    ''' </summary>
    Private exclude_list As String = "lblResizer, NoteArea, CalendarComboGallanex"

#Region "Private Methods"

    Public Sub New()
        MyBase.New()

        'This call is required by the designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        AddHandler Me.MouseDown, AddressOf Form_MouseDown
        AddHandler Me.MouseUp, AddressOf Form_MouseUp
        AddHandler Me.MouseMove, AddressOf Form_MouseMove
        ' Clearing dragging on focus loss and on first show keeps a stale true value from moving
        ' the form on a later mouse move.
        AddHandler Me.LostFocus, AddressOf Form_LostFocus
        AddHandler Me.Shown, AddressOf Form_Shown
        LocalizeUI()
    End Sub

    Private Sub LocalizeUI()
        Try
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Form_LostFocus(ByVal sender As Object, _
                               ByVal e As System.EventArgs)
        dragging = False
    End Sub

    Private Sub Form_Shown(ByVal sender As Object, _
                           ByVal e As System.EventArgs)
        dragging = False

    End Sub

    Public Property ExcludeList() As String
        Get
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
    ''' Draggable and ExcludeList are read only at the moment a control is added, so changing them
    ''' afterwards does not add or remove handlers already attached.
    ''' </summary>
    Protected Overrides Sub OnControlAdded(ByVal e As System.Windows.Forms.ControlEventArgs)
        ''------
        ''Eventhandlers are added to child controls by Parent containers
        'Iterate through the container's controls collection and attach eventhandlers if appropriate
        If Me.Draggable AndAlso _
           Me.ExcludeList.IndexOf(e.Control.Name) = -1 AndAlso Not e.Control.Name.ToString.ToUpper.Contains("NODRAG") Then

            'Standard Winforms Draggable Containers (not every winform container: Skip Datagrids, Treeviews etc.
            If TypeOf e.Control Is Windows.Forms.Panel Or _
                TypeOf e.Control Is Windows.Forms.Label Or _
                TypeOf e.Control Is Windows.Forms.GroupBox Or _
                TypeOf e.Control Is Windows.Forms.CheckedListBox Then
                AddHandler e.Control.MouseDown, AddressOf Form_MouseDown
                AddHandler e.Control.MouseUp, AddressOf Form_MouseUp
                AddHandler e.Control.MouseMove, AddressOf Form_MouseMove
            End If

            'DevExpress Draggable Containers (not every WinForm container: Skip Grids, etc....
            If TypeOf e.Control Is DevExpress.XtraTab.XtraTabPage Or _
               TypeOf e.Control Is DevExpress.XtraEditors.PanelControl Or _
               TypeOf e.Control Is DevExpress.XtraEditors.GroupControl Or _
                TypeOf e.Control Is DevExpress.XtraEditors.ImageListBoxControl Then

                AddHandler e.Control.MouseDown, AddressOf Form_MouseDown
                AddHandler e.Control.MouseUp, AddressOf Form_MouseUp
                AddHandler e.Control.MouseMove, AddressOf Form_MouseMove
            End If


            ' Recursion reaches controls nested inside containers, which do not raise this form's
            ' OnControlAdded themselves; each recursive call also passes through
            ' MyBase.OnControlAdded.
            If e.Control.HasChildren Then
                For Each c As System.Windows.Forms.Control In e.Control.Controls
                    'Iterate through the child Controls collection by
                    'recursively calling this function (which is the function we are now in.....
                    OnControlAdded(New System.Windows.Forms.ControlEventArgs(c))
                Next
            End If
        End If
        MyBase.OnControlAdded(e)
    End Sub
    Private Sub Form_MouseDown( _
                                ByVal sender As Object, _
                                ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Grab the starting point


        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' Dragging on a SplitContainerControl is refused so its splitter can be moved instead.
            If Not TypeOf sender Is DevExpress.XtraEditors.SplitContainerControl Then
                dragging = True

                If Me.FormBorderStyle = FormBorderStyle.None Then
                    start_point = New Point(e.X, e.Y)
                Else
                    ' With a border, client coordinates are shifted to window coordinates:
                    ' FrameBorderSize width 4 and CaptionHeight 20 turn a click at (10,5) into
                    ' start_point (14,29).
                    start_point = New Point(e.X + _
                                            SystemInformation.FrameBorderSize.Width, _
                                            e.Y + _
                                            SystemInformation.CaptionHeight + _
                                            SystemInformation.FrameBorderSize.Width)
                End If
                StickWindow()
            Else
                dragging = False
            End If
        Else
            dragging = False
        End If

    End Sub

    Private Sub Form_MouseUp( _
                              ByVal sender As Object, _
                              ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Stop dragging
        dragging = False
    End Sub

    Private Sub Form_MouseMove( _
                                ByVal sender As Object, _
                                ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Be sure we should still be dragging
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' resizing is never set true in this class, so only dragging decides whether the form
            ' moves.
            If Me.dragging And Not Me.resizing Then
                ' See where the mouse should be
                Dim mouse_loc As Point = New Point(e.X, e.Y)
                ' Screen position minus start_point is the new top-left; a cursor at screen
                ' (514,329) with start_point (14,29) places the form at (500,300).
                Dim screen_loc As Point = Me.PointToScreen(mouse_loc)
                Dim new_loc As Point = New Point( _
                    screen_loc.X - Me.start_point.X, _
                    screen_loc.Y - Me.start_point.Y)

                ' Move the form
                Me.Location = new_loc
            End If
        Else
            ' Moving with the left button released ends a drag even if MouseUp was missed.
            dragging = False
        End If
    End Sub

    ''' <summary>
    ''' Called on each drag start; it forces the form fully opaque and ignores any failure.
    ''' </summary>
    Private Sub StickWindow()

        Try
            Me.Opacity = 1.0
        Catch ex As Exception

        End Try

    End Sub

#End Region

End Class
End Namespace
