' Lets a form be moved by dragging its background containers when Draggable is true.
' OnControlAdded attaches mouse handlers to panels, labels, group boxes, checked list boxes and
' DevExpress tab pages, panel, group and image list controls, and recurses into their children.
' MouseDown records the grab offset, MouseMove moves the form by it, and MouseUp or any non-left
' button clears the shared dragging flag. Draggable has to be true before controls are added,
' because hooking happens only as a control is added.
Imports System
Imports System.Runtime.InteropServices

Namespace CustomControls
Partial Public Class FormGallanex
    Dim dragging As Boolean
    Dim start_point As Point
    Dim resizing As Boolean
    Private _draggable As Boolean
    ''' <summary>
    ''' The save and cancel of a mobile dialog's top bar (006's activity form declares the same pair). No
    ''' folder's FormGallanex holds that bar, so nothing here raises them.
    ''' </summary>
    Public Event MobileSave()
    Public Event MobileCancel()

#Region "Form Events"
    ''' <summary>
    ''' A single string that is searched for each control name, not split into separate names.
    ''' </summary>
    Dim exclude_list As String
    Public Property ExcludeList() As String
        Get
            Return If(Me.exclude_list, String.Empty).Trim
        End Get
        Set(ByVal Value As String)
            Me.exclude_list = Value
        End Set
    End Property
    ''' <summary>
    ''' Clearing dragging stops a later MouseMove with the button held from moving the form.
    ''' </summary>
    Private Sub Form_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        dragging = False
    End Sub

    Private Sub Form_Shown(ByVal sender As Object, ByVal e As System.EventArgs)
        dragging = False
    End Sub

    Public Property Draggable() As Boolean
        Get
            Return Me._draggable
        End Get
        Set(ByVal value As Boolean)
            Me._draggable = value
        End Set
    End Property

    Protected Overrides Sub OnControlAdded(ByVal e As System.Windows.Forms.ControlEventArgs)
        ' IndexOf is a substring match, so with the list "btnOk,pnlTop" a control named "pnl" is
        ' excluded too; an empty name returns 0 and is always excluded.
        If Me.Draggable AndAlso Me.ExcludeList.IndexOf(e.Control.Name) = -1 AndAlso Not e.Control.Name.ToString.ToUpper.Contains("NODRAG") Then
            If TypeOf e.Control Is System.Windows.Forms.Panel Or TypeOf e.Control Is System.Windows.Forms.Label Or TypeOf e.Control Is System.Windows.Forms.GroupBox Or TypeOf e.Control Is System.Windows.Forms.CheckedListBox Then
                AddHandler e.Control.MouseDown, AddressOf Form_MouseDown
                AddHandler e.Control.MouseUp, AddressOf Form_MouseUp
                AddHandler e.Control.MouseMove, AddressOf Form_MouseMove
            End If
            If TypeOf e.Control Is DevExpress.XtraTab.XtraTabPage Or TypeOf e.Control Is DevExpress.XtraEditors.PanelControl Or TypeOf e.Control Is DevExpress.XtraEditors.GroupControl Or TypeOf e.Control Is DevExpress.XtraEditors.ImageListBoxControl Then
                AddHandler e.Control.MouseDown, AddressOf Form_MouseDown
                AddHandler e.Control.MouseUp, AddressOf Form_MouseUp
                AddHandler e.Control.MouseMove, AddressOf Form_MouseMove
            End If
            ' A container added together with its children raises this once, so its children are
            ' hooked here by recursing.
            If e.Control.HasChildren Then
                For Each c As Windows.Forms.Control In e.Control.Controls
                    Me.OnControlAdded(New ControlEventArgs(c))
                Next
            End If
        End If
        ' Runs whether or not the control was hooked, so the normal ControlAdded processing still
        ' happens.
        MyBase.OnControlAdded(e)
    End Sub
    Private Sub Form_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Left Then
            dragging = True
            If Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None Then
                start_point = New Point(e.X, e.Y)
            Else
                ' With a border, the offset also covers the frame and caption:
                ' FrameBorderSize.Width 4, CaptionHeight 23 and a click at (10,5) give (14,32).
                start_point = New Point(e.X + SystemInformation.FrameBorderSize.Width, e.Y + SystemInformation.CaptionHeight + SystemInformation.FrameBorderSize.Width)
            End If
            ' Sets Opacity to 1 at the start of each drag.
            StickWindow()
        Else
            dragging = False
        End If
    End Sub
    Private Sub Form_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        dragging = False
    End Sub
    Private Sub Form_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' Moves only during a left-button drag while resizing is false.
            If dragging = True And resizing = False Then
                Dim mouse_start_point As New Point(e.X, e.Y)
                Dim abs_mouse_pos As Point = PointToScreen(mouse_start_point)
                ' Screen cursor position minus the grab offset keeps the grabbed point under the
                ' cursor.
                Dim new_location As New Point(abs_mouse_pos.X - start_point.X, abs_mouse_pos.Y - start_point.Y)
                Me.Location = new_location
            End If
        Else
            dragging = False
        End If
    End Sub
#End Region


    ''' <summary>
    ''' Any exception from setting Opacity is ignored.
    ''' </summary>
    Private Sub StickWindow()
        Try
            Me.Opacity = 1
        Catch ex As Exception

        End Try


    End Sub
End Class
End Namespace
