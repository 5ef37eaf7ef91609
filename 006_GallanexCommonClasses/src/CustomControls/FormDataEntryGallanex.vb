' A base Windows Forms form that the user can move by pressing the left mouse button on its
' surface and dragging. MouseDown records where the cursor sits relative to the window's outer
' corner and sets the dragging flag. MouseMove converts the cursor to screen coordinates and
' subtracts that offset to place the form. MouseUp, LostFocus, Shown and any move without the left
' button clear the flag, so the form only moves after a matching left-button press.
Imports System.Windows.Forms
Imports System.Drawing


Namespace CustomControls
Public Class FormDataEntryGallanex

#Region "Fields"
    Private dragging As Boolean = False
    ''' <summary>
    ''' Cursor offset from the form's outer top-left corner, captured on each left-button press.
    ''' </summary>
    Private start_point As New Point(0, 0)
    Private resizing As Boolean = False
    Private _draggable As Boolean = True
    ''' <summary>
    ''' Comma-separated names; the getter trims only the ends of the whole string, not each entry.
    ''' </summary>
    Private exclude_list As String = "lblResizer, NoteArea, CalendarComboGallanex"
#End Region

#Region "Constructor"

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Dim localizeFlag As Boolean = False
    End Sub
#End Region

    Private Sub LocalizeUI()
        Try

        Catch ex As Exception

        End Try
    End Sub

#Region "Properties"
    Public Property ExcludeList() As String
        Get
            Return exclude_list.Trim
        End Get
        Set(ByVal value As String)
            exclude_list = value
        End Set
    End Property
    Public Property Draggable() As Boolean
        Get
            Return _draggable
        End Get
        Set(ByVal value As Boolean)
            _draggable = value
        End Set
    End Property

#End Region

#Region "Form Events"
    Private Sub Form_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.LostFocus
        dragging = False
    End Sub

    Private Sub Form_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        dragging = False
    End Sub

    Private Sub Form_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles MyBase.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' A press whose sender is a SplitContainerControl cancels any drag instead of starting
            ' one.
            If Not TypeOf sender Is DevExpress.XtraEditors.SplitContainerControl Then
                dragging = True
                If Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None Then
                    start_point = New Point(e.X, e.Y)
                Else
                    ' Mouse coordinates are client-relative, but Location is the outer corner, so
                    ' border and caption are added: a press at (10,5) with frame 4 and caption 23
                    ' stores (14,32).
                    start_point = New Point( _
                        e.X + SystemInformation.FrameBorderSize.Width, _
                        e.Y + SystemInformation.CaptionHeight + SystemInformation.FrameBorderSize.Width)
                End If
                StickWindow()
            Else
                dragging = False
            End If
        Else
            dragging = False
        End If
    End Sub

    ' Stop dragging.
    Private Sub Form_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles MyBase.MouseUp
        dragging = False
    End Sub

    ' Drag.
    Private Sub Form_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles MyBase.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If dragging And Not resizing Then
                Dim pt As New Point(e.X, e.Y)
                Dim p As Point = Me.PointToScreen(pt)
                ' Cursor at screen (500,300) with offset (14,32) places the form at (486,268),
                ' keeping the grabbed spot under the cursor.
                Dim new_loc As New Point(p.X - start_point.X, p.Y - start_point.Y)
                Me.Location = new_loc
            End If
        Else
            dragging = False
        End If
    End Sub

    Private Sub StickWindow()
        Try
            ' Exceptions from setting opacity are swallowed.
            Me.Opacity = 1.0

        Catch ex As Exception

        End Try


    End Sub
#End Region

End Class
End Namespace
