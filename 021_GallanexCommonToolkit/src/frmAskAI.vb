Imports System.Drawing
Imports Act.Framework
Imports DevExpress.XtraBars.ToolbarForm
Imports Gallanex.Common.Classes
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.UI
Imports DevExpress.XtraBars.Localization

Public Class frmAskAI
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    Private overlay As frmAskAI.DragDropOverlayForm
    Private overlayAct As frmAskAI.DragDropOverlayFormAct



#Region "Shaping the Dock"

    Private dragCursor As Cursor


    Class DragDropOverlayForm
        Inherits Form

        Public Event ControlDropped(ctrl As Control, location As Point)

        Public Sub New(ownerForm As Form)
            ' Set form's style to be a borderless, seethrough form
            Me.FormBorderStyle = FormBorderStyle.None
            Me.ShowInTaskbar = False
            Me.TopMost = False
            Me.AllowDrop = True
            Me.BackColor = Color.Gray
            Me.TransparencyKey = Color.Magenta

            ' Set the opacity to complete transparent
            ' so we cannot see it, but it is active on the desktop
            Me.Opacity = 0
            Me.StartPosition = FormStartPosition.Manual
            Me.Bounds = ownerForm.Bounds

            AddHandler Me.DragEnter, AddressOf Overlay_DragEnter
            AddHandler Me.DragDrop, AddressOf Overlay_DragDrop
        End Sub

        Private Sub Overlay_DragEnter(sender As Object, e As DragEventArgs)
            If e.Data.GetDataPresent(DataFormats.Serializable) Then
                e.Effect = DragDropEffects.Move
            Else
                e.Effect = DragDropEffects.None
            End If
            e.Effect = DragDropEffects.Move
        End Sub

        Private Sub Overlay_DragDrop(sender As Object, e As DragEventArgs)
            Dim ctrl As Control = GetDroppedControl(e.Data)
            ' e.X and e.Y are screen coordinates. The raised point is relative to the overlay, so
            ' a handler must go back through the overlay's PointToScreen.
            Dim location As Point = Me.PointToClient(New Point(e.X, e.Y))

            RaiseEvent ControlDropped(ctrl, location)
            Me.Close()
        End Sub

        Private Function GetDroppedControl(data As IDataObject) As Control
            For Each fmt As String In data.GetFormats()
                Dim found As Control = TryCast(data.GetData(fmt), Control)
                If found IsNot Nothing Then Return found
            Next
            Return Nothing
        End Function

        Private Function CreateCursorFromControl(ctrl As Control) As Cursor
            Dim bmp As New Bitmap(ctrl.Width, ctrl.Height)
            ctrl.DrawToBitmap(bmp, New Rectangle(Point.Empty, ctrl.Size))
            Dim hCursor As IntPtr = bmp.GetHicon()
            Return New Cursor(hCursor)
        End Function

    End Class




    Private Sub bbSaveAndClose_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbSaveAndClose.ItemClick
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub



    Private Sub btnDock_MouseDown(sender As Object, e As MouseEventArgs) Handles btnToDrag.MouseDown
        Dim actForm As Form

        If e.Button = MouseButtons.Left Then
            actForm = GetActActiveForm()
            If actForm Is Nothing Then Exit Sub

            ' Each left-button press builds a new invisible overlay sized to the contact window's
            ' full bounds, so the drop lands on the overlay rather than on Act! controls. Showing
            ' it owned by actForm keeps it above that window.
            overlay = New DragDropOverlayForm(actForm)

            ' Subscribe to the ControlDropped event with method
            AddHandler overlay.ControlDropped, Sub(ctrl As Control, pt As Point)
                                                   DockButtonToActForm(ctrl, pt, actForm)
                                               End Sub


            ' The cursor must exist before DoDragDrop starts, because GiveFeedback fires during
            ' the drag and assigns dragCursor.
            If dragCursor IsNot Nothing Then dragCursor.Dispose()
            dragCursor = CreateCursorFromControl(btnToDrag)
            overlay.Show(actForm)

            ' DoDragDrop blocks until the button is dropped or the drag is cancelled.
            btnToDrag.DoDragDrop(btnToDrag, DragDropEffects.Move)
            If overlay IsNot Nothing AndAlso Not overlay.IsDisposed Then overlay.Close()
        End If
    End Sub


    Private Sub DockButtonToActForm(ctrl As Control, pt As Point, actForm As Form)
        Dim clientPt As Point = actForm.PointToClient(overlay.PointToScreen(pt))

        Dim test As String

        test = "Save the location of the dropped button!"

    End Sub

    Private Function GetActActiveForm() As Form
        For Each frm As Form In Application.OpenForms
            ' Returns the first visible open form whose caption contains "Contact". The match is a
            ' case-sensitive substring test. Nothing means no contact window is open, and the
            ' callers then create no overlay.
            If frm IsNot Nothing AndAlso frm.Visible AndAlso frm.Text.Contains("Contact") Then
                Return frm
            End If
        Next
        Return Nothing
    End Function

    Private Sub btnDock_GiveFeedback(sender As Object, e As GiveFeedbackEventArgs) Handles btnToDrag.GiveFeedback
        ' Turning off the default cursors lets the bitmap of the button replace the system drag
        ' arrow.
        e.UseDefaultCursors = False
        Cursor.Current = dragCursor
    End Sub

    ''' <summary>
    ''' A control with zero width or height makes the Bitmap constructor throw.
    ''' </summary>
    Private Function CreateCursorFromControl(ctrl As Control) As Cursor
        ' Creates a bitmap of the control to represent the drag operation
        Dim bmp As New Bitmap(ctrl.Width, ctrl.Height)
        ctrl.DrawToBitmap(bmp, New Rectangle(Point.Empty, ctrl.Size))
        Dim hCursor As IntPtr = bmp.GetHicon()
        bmp.Dispose()
        Return New Cursor(hCursor)
    End Function

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

        Try
            ' Prepare the transparent overlay UI for Act!
            Dim actForm As Form = GetActActiveForm()
            If actForm IsNot Nothing Then
                ' This overlay is created before the dialog is shown and stays up until Closing
                ' closes it.
                overlayAct = New DragDropOverlayFormAct(actForm)
                overlayAct.Show(actForm)
            End If
        Catch ex As Exception
            ' fail quietly; we don't want to crash the form
        End Try

    End Sub

    Private Sub me_close() Handles Me.Closing
        Try
            ' overlayAct is Nothing when no contact window was found in New. The Try absorbs that
            ' case.
            overlayAct.Visible = False
            overlayAct.Close()
            overlayAct = Nothing
        Catch ex As Exception
        End Try
    End Sub

    Class DragDropOverlayFormAct
        Inherits Form

        <Runtime.InteropServices.DllImport("user32.dll")>
        Private Shared Function GetClientRect(ByVal hWnd As IntPtr, ByRef lpRect As RECT) As Boolean
        End Function

        <Runtime.InteropServices.DllImport("user32.dll")>
        Private Shared Function ClientToScreen(ByVal hWnd As IntPtr, ByRef lpPoint As Point) As Boolean
        End Function
        Private Structure RECT
            Public Left As Integer
            Public Top As Integer
            Public Right As Integer
            Public Bottom As Integer
        End Structure

        ''' <summary>
        ''' This overlay covers only the client area of the contact window at 20% opacity, giving
        ''' the dimmed marking.
        ''' </summary>
        Public Sub New(ownerForm As Form)
            FormBorderStyle = FormBorderStyle.None
            ShowInTaskbar = False
            TopMost = False
            Me.AllowDrop = True
            Me.BackColor = Color.Gray
            Me.Opacity = 0.2 ' light dim only
            Me.StartPosition = FormStartPosition.Manual

            ' compute screen location of client's (0,0)
            Dim topLeft As Point = GetActClientOriginSafe(ownerForm)
            ' compute screen location of client's top-left
            Me.Location = topLeft

            ' make size exactly client area
            Me.Size = ownerForm.ClientSize

        End Sub

        ' Safe against timing: the form may not be ready yet, and
        ' we may be called from a thread other than the UI thread.
        Private Function GetActClientOriginSafe(actForm As Form) As Point
            ' If the form is gone or being torn down, don't touch it
            If actForm Is Nothing OrElse actForm.IsDisposed Then
                Return Point.Empty
            End If

            ' If the native window isn't created yet, PointToClient/PointToScreen can fail
            ' Only call from a UI method, not before the window is shown
            If Not actForm.IsHandleCreated Then
                Return Point.Empty
            End If
            ' If we can't talk to the UI thread, we must not call
            ' PointToScreen/PointToClient from here
            If actForm.InvokeRequired Then
                ' Do the work on the UI thread
                Dim result As Point = CType(actForm.Invoke(New Func(Of Point)(Function() actForm.PointToScreen(Point.Empty))), Point)
                Return result
            End If
            ' At this exact point, we KNOW: we are on the Act! UI thread, and the
            ' handle exists, so ClientToScreen/PointToScreen/PointToClient are
            ' going to behave reliably and return the true origin of the ClientArea
            ' as it exists right now.
            Return actForm.PointToScreen(Point.Empty)

        End Function

        Private Function GetActClientOriginWin32(actForm As Form) As Point
            If actForm Is Nothing OrElse actForm.IsDisposed Then
                Return Point.Empty
            End If

            ' ClientToScreen(hwnd, (0,0)) gives the screen coords of (0,0) in the client area.
            Dim p As New Point(0, 0)
            ' Make sure this is called on the same thread that created the window (ui)
            ClientToScreen(actForm.Handle, p)

            Return p
        End Function

    End Class

    Private Sub btnDesignButton_Click(sender As Object, e As EventArgs) Handles btnDesignButton.Click
        Try
            ' The new design is copied onto btnToDrag only on OK. Any error is reported in a
            ' message box instead of propagating.
            Dim wzd As New WzdButtonText(btnToDrag, Nothing)
            If wzd.ShowDialog(Me) = DialogResult.OK Then
                btnToDrag.Text = wzd.uiBtnDesign.Text
                btnToDrag.Image = wzd.uiBtnDesign.Image
                btnToDrag.Width = wzd.uiBtnDesign.Width
                btnToDrag.Height = wzd.uiBtnDesign.Height
            End If
            wzd.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "WzdButtonText")
        End Try
    End Sub

#End Region

End Class
