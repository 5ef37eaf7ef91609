' Keeps a list of incoming-call toast windows stacked upward from the bottom-right corner of the
' primary screen's working area. ShowToast skips a call whose participant already has a toast;
' otherwise it builds one, passes it an offset equal to the summed heights plus margins of the
' toasts already listed, and shows it. Closing a toast removes it and repositions the rest in list
' order, so the oldest sits lowest. Clicks on a toast are re-raised through AboutClickManager.
Imports Act.UI
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Gallanex.Common.Classes

Public Class ToastManager
    ''' <summary>
    ''' List order is vertical order: index 0 is the bottom toast.
    ''' </summary>
    Private ReadOnly stack As New List(Of ToastFormYellow)
    Private ReadOnly margin As Integer = 10

    Dim HostApplication As ActApplication
    Dim HostFramework As ActFramework

    Public Event AboutClickManager(frm As ToastFormYellow)
    Dim info As ThreeCxClient.IncomingCallInfo

    ''' <summary>
    ''' Every listed toast with the same participant is notified, not just the first.
    ''' </summary>
    Public Sub ToastIncomingStopped(info As ThreeCxClient.IncomingCallInfo)
        Try
            For Each tst In stack
                If (tst.info IsNot Nothing) Then
                    If tst.info.ParticipantId = info.ParticipantId Then
                        tst.IncomingStopped()
                    End If
                End If
            Next
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub ShowToast(HostApplication As ActApplication, HostFramework As ActFramework, PreferencesCalls As Preferences_View, info As ThreeCxClient.IncomingCallInfo, contactlist As ContactList, title As String, body As String)

        Me.info = info

        For Each tst In stack
            ' Toasts with no call info are never treated as duplicates.
            If (tst.info IsNot Nothing AndAlso info IsNot Nothing) Then
                If tst.info.ParticipantId = info.ParticipantId Then
                    Exit Sub
                End If
            End If
        Next
        Dim toast As New ToastFormYellow(HostApplication, HostFramework, PreferencesCalls, info, contactlist, title, body)

        ' Without this handler a closed toast would stay listed and keep its space in the stack.
        AddHandler toast.ToastClosed, AddressOf OnToastClosed

        Dim area = Screen.PrimaryScreen.WorkingArea
        Dim pt = New Point(area.Right, area.Bottom)

        Dim height As Integer = 0

        ' Two toasts 100 high with margin 10 give an offset of 220.
        For Each tst In stack
            height += tst.Height + margin
        Next

        toast.PrepareAt(pt, height)

        stack.Add(toast)
        AddHandler toast.AboutClickOnToast, AddressOf AboutClickInManager
        toast.Show()
    End Sub

    Public Sub AboutClickInManager(frm As ToastFormYellow)
        RaiseEvent AboutClickManager(frm)
    End Sub

    Private Sub OnToastClosed(closed As ToastFormYellow)
        Dim idx = stack.IndexOf(closed)
        If idx >= 0 Then
            stack.RemoveAt(idx)
        End If

        Dim area = Screen.PrimaryScreen.WorkingArea
        Dim pt = New Point(area.Right, area.Bottom)

        Dim height As Integer = 0

        For Each toast In stack
            If toast IsNot Nothing Then
                ' With a working-area bottom of 1040 and toasts 100 high, the first goes to top
                ' 930 and the second to 820.
                Dim top = (pt.Y - toast.Height - margin) - height
                Dim left = (pt.X - toast.Width - margin)
                toast.Retarget(New Point(left, top))

                height += toast.Height + margin
            End If
        Next
    End Sub
End Class
