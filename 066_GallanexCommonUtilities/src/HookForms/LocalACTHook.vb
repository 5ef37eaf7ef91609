Namespace Global.Gallanex.UI.Toolkit.HookForms

    ''' <summary>
    ''' Watches the windows of the host program (ACT!) that the plug-ins run in: raises WindowCreated
    ''' when a form of this program opens, WindowActivated when another form becomes the active one,
    ''' WindowSetFocus when the focus moves to another control of the active form, and WindowDestroyed
    ''' when a form closes. The forms are looked at on the user-interface thread (a timer, which also
    ''' runs while a dialog is shown), so the handlers may change them directly.
    ''' </summary>
    Public Class LocalACTHook

        Public Event WindowCreated(ByVal sender As Object, ByVal e As ACTEventArgs)
        Public Event WindowDestroyed(ByVal sender As Object, ByVal e As ACTEventArgs)
        Public Event WindowActivated(ByVal sender As Object, ByVal e As ACTEventArgs)
        Public Event WindowSetFocus(ByVal sender As Object, ByVal e As ACTEventArgs)

        Private WithEvents tmrWatch As Timer
        Private ReadOnly KnownForms As New Dictionary(Of Form, IntPtr)
        Private ActiveHandle As IntPtr = IntPtr.Zero
        Private FocusHandle As IntPtr = IntPtr.Zero

        ''' <summary>Starts watching (the forms open now count as known); a second Install changes nothing.</summary>
        Public Sub Install()
            If tmrWatch IsNot Nothing Then Exit Sub
            KnownForms.Clear()
            For Each f As Form In Application.OpenForms
                If f.IsHandleCreated Then KnownForms(f) = f.Handle
            Next
            tmrWatch = New Timer With {.Interval = 100}
            tmrWatch.Start()
        End Sub

        Public Sub Uninstall()
            If tmrWatch Is Nothing Then Exit Sub
            tmrWatch.Stop()
            tmrWatch.Dispose()
            tmrWatch = Nothing
            KnownForms.Clear()
            ActiveHandle = IntPtr.Zero
            FocusHandle = IntPtr.Zero
        End Sub

        Private Sub tmrWatch_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrWatch.Tick
            Check()
        End Sub

        ''' <summary>Compares the program's forms, the active form and the focused control with the last look, and raises the events.</summary>
        Private Sub Check()
            Dim open As New List(Of Form)
            For Each f As Form In Application.OpenForms
                If f.IsHandleCreated Then open.Add(f)
            Next
            For Each f As Form In open
                If Not KnownForms.ContainsKey(f) Then
                    KnownForms(f) = f.Handle
                    RaiseEvent WindowCreated(Me, New ACTEventArgs(f.Handle))
                End If
            Next
            For Each f As Form In New List(Of Form)(KnownForms.Keys)
                If Not open.Contains(f) Then
                    Dim handle As IntPtr = KnownForms(f)
                    KnownForms.Remove(f)
                    RaiseEvent WindowDestroyed(Me, New ACTEventArgs(handle))
                End If
            Next
            Dim active As Form = Form.ActiveForm
            If active Is Nothing AndAlso open.Count > 0 Then active = open(open.Count - 1)
            Dim activeNow As IntPtr = If(active Is Nothing, IntPtr.Zero, active.Handle)
            If activeNow <> ActiveHandle Then
                ActiveHandle = activeNow
                If activeNow <> IntPtr.Zero Then RaiseEvent WindowActivated(Me, New ACTEventArgs(activeNow))
            End If
            Dim focused As Control = If(active Is Nothing, Nothing, active.ActiveControl)
            Dim focusNow As IntPtr = If(focused Is Nothing, IntPtr.Zero, focused.Handle)
            If focusNow <> FocusHandle Then
                FocusHandle = focusNow
                If focusNow <> IntPtr.Zero Then RaiseEvent WindowSetFocus(Me, New ACTEventArgs(focusNow))
            End If
        End Sub

    End Class

End Namespace
