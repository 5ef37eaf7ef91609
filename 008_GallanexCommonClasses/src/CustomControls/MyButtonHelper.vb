Namespace CustomControls
    ''' <summary>
    ''' Puts buttons (such as Edit) at the bottom right of a drop-down's popup window and keeps
    ''' them there when the popup opens again at another size.
    ''' </summary>
    Public Class MyButtonHelper
        Private ReadOnly _buttons As New List(Of Button)

        Public Sub AddButtons(ByVal popupWindow As Control, ByVal ParamArray buttons() As Button)
            For Each b As Button In buttons
                If Not _buttons.Contains(b) Then _buttons.Add(b)
                If Not popupWindow.Controls.Contains(b) Then popupWindow.Controls.Add(b)
                b.BringToFront()
            Next
            UpdateButtonsSizeAndLocation(popupWindow)
        End Sub

        Public Sub UpdateButtonsSizeAndLocation(ByVal popupWindow As Control)
            Dim right As Integer = popupWindow.ClientSize.Width - 2
            For Each b As Button In _buttons
                b.Size = New Size(60, 20)
                b.Location = New Point(right - b.Width, popupWindow.ClientSize.Height - b.Height - 2)
                right = b.Left - 2
            Next
        End Sub
    End Class
End Namespace
