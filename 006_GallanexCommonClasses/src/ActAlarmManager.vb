' Raises desktop reminder toasts for alarmed activities in the host application and stacks them
' above the bottom-right corner of its main window. Start begins a five-second timer whose ticks
' poll the host for due alarms and route each one through ShowToast, which posts the work to the
' UI context captured when the type initialised. ShowToastCore drops duplicates and unexpired
' snoozes, then creates a toast, adds it to a list in creation order and plays a sound. Snooze,
' close and visibility events from the toasts update that list and the snooze table and re-run the
' placement, and StopAlarms tears the timer and all toasts down.
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.UI
Imports System.Data.DataRowExtensions
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports System.Threading

Public Class ActAlarmManager

  ''' <summary>
  ''' Shared by every instance and created only on the first sound played.
  ''' </summary>
  Private Shared _player As Media.SoundPlayer
  ''' <summary>
  ''' Open toasts in creation order, oldest first; placement walks this order so the oldest sits
  ''' lowest.
  ''' </summary>
  Private ReadOnly stack As New List(Of ToastFormActivity)
  ''' <summary>
  ''' Pixel gap between toasts and between the lowest toast and the window corner.
  ''' </summary>
  Private ReadOnly margin As Integer = 10
  Public Event AboutClickManager(ByVal toast As ToastFormActivity)
  ''' <summary>
  ''' Shared, so a second instance calling Start replaces the timer held by the first.
  ''' </summary>
  Private Shared alarmTimer As System.Windows.Forms.Timer
  Private HostApplication As ActApplication
  Private HostFramework As ActFramework
  Private Preferences As Preferences_Impact

  Public Sub Start(ByVal hostApp As ActApplication, ByVal hostFrame As ActFramework, ByVal prefs As Preferences_Impact)
    Me.HostApplication = hostApp
    Me.HostFramework = hostFrame
    Me.Preferences = prefs
    alarmTimer = New System.Windows.Forms.Timer()
    alarmTimer.Interval = 5000 ' 5 sec
    AddHandler alarmTimer.Tick, AddressOf CheckForAlarms
    alarmTimer.Start()
    ' Runs one check at once so alarms already due appear without waiting five seconds for the
    ' first tick.
    CheckForAlarms(Nothing, Nothing)
  End Sub


  Public Sub StopAlarms()
    Try
      If alarmTimer IsNot Nothing Then
        RemoveHandler alarmTimer.Tick, AddressOf CheckForAlarms
        alarmTimer.Stop()
        alarmTimer.Dispose()
        alarmTimer = Nothing
      End If
      ' Work on a static copy so we never iterate the live list
      For Each toast In stack.ToArray()
        ' Toasts closed by the user may still be in the list if their close event has not run yet.
        If toast Is Nothing OrElse toast.IsDisposed Then Continue For

        Try
          ' Allow a real close
          toast.IsSnoozed = False
          If toast.InvokeRequired Then
            toast.Invoke(Sub() toast.Close())
          Else
            toast.Close()
          End If
        Catch
          ' ignore teardown races
        End Try
      Next
      stack.Clear()
    Catch
      ' ignore
    End Try

  End Sub
  Public Sub Shutdown()
    isShuttingDown = True
  End Sub
  Private Sub CheckForAlarms(sender As Object, e As EventArgs)

    Try
      ' Counts only activities with no open toast and no unexpired snooze, so at most five new
      ' toasts start per tick and the rest wait for later ticks.
      Dim count As Integer = 0

      For Each actActivity As Act.Framework.Activities.Activity In HostFramework.Activities.GetAlarmedActivities()
        ' The reminder fires the activity's lead minutes before it occurs: occurring at 10:30 with
        ' a 15-minute lead gives 10:15, so a check at 10:14 skips it.
        Dim remindTime As Date = actActivity.OccurTime.AddMinutes(-actActivity.LeadMinutes)
        If remindTime > Now Then Continue For 'if the time is still in the future then do nothing
        ' Caps calls at five due activities per tick. Activities already showing a toast or
        ' still snoozed do not count; duplicates are filtered later in ShowToastCore.
        Dim key As String = actActivity.ActivityId.ToString()
        Dim isKnown As Boolean = FindToastByActivityId(key) IsNot Nothing OrElse
          (snoozedActivities.ContainsKey(key) AndAlso Date.Now < snoozedActivities(key))
        If Not isKnown Then
          If count >= 5 Then Continue For
          count += 1
        End If

        ' Known activities still go through, where an open toast is brought back to the top
        ' without taking focus.
        ShowToast(actActivity)
      Next
    Catch ex As Exception
      ' A modal message box keeps pumping messages, so the timer is paused to keep further ticks
      ' from stacking more boxes while it is open.
      If alarmTimer IsNot Nothing Then alarmTimer.Stop()
      MessageBox.Show(ex.Message, "Impact")
      If alarmTimer IsNot Nothing Then alarmTimer.Start()
    End Try
  End Sub

  Public Sub ShowToast(ByVal cActivity As Act.Framework.Activities.Activity)
    ' uiCtx is read once when the type initialises; if that was not on a UI thread it is Nothing
    ' and the call runs on the caller's thread. Post returns at once, so the toast appears later.
    If uiCtx IsNot Nothing AndAlso Not ReferenceEquals(SynchronizationContext.Current, uiCtx) Then
      uiCtx.Post(Sub(state) ShowToastCore(cActivity), Nothing)
      Return
    End If
    ShowToastCore(cActivity)
  End Sub
  ''' <summary>
  ''' Activity id text mapped to the time its snooze ends; an entry is removed only when
  ''' ShowToastCore finds it has expired.
  ''' </summary>
  Private ReadOnly snoozedActivities As New Dictionary(Of String, DateTime)()
  Private isShuttingDown As Boolean = False 'v7.5.3
  Private Shared ReadOnly uiCtx As SynchronizationContext = SynchronizationContext.Current
  Private Sub ShowToastCore(ByVal cActivity As Act.Framework.Activities.Activity)

    ' 1) Already showing one for this id? Keep it and bail out.
    Dim existing = FindToastByActivityId(cActivity.ActivityId.ToString())
    If existing IsNot Nothing Then
      If existing.IsSnoozed Then Return
      If existing.Visible Then
        KeepToastVisibleNoActivate(existing)
        Return
      End If
    End If

    ' 2) If the snooze timer hasn't elapsed yet, don't re-add it.
    Dim key = cActivity.ActivityId.ToString()
    ' Removing an expired entry lets the activity get a fresh toast on this call.
    If snoozedActivities.ContainsKey(key) Then
      If Date.Now < snoozedActivities(key) Then
        Return
      Else
        snoozedActivities.Remove(key)
      End If
    End If

    ' 3) Don't add a second toast for the same activity.
    For Each t As ToastFormActivity In stack
      If t Is Nothing OrElse t.IsDisposed Then Continue For
      If t.activity Is Nothing Then Continue For
      If t.activity.ActivityId = cActivity.ActivityId Then
        ' A snoozed toast for the same activity stays in the list while a new one is built for it.
        If t.IsSnoozed Then
          Exit For
        Else
          KeepToastVisibleNoActivate(t)
          Exit Sub
        End If
      End If
    Next

    Dim toast As New ToastFormActivity(HostApplication, HostFramework, Preferences, cActivity)
    AddHandler toast.ToastSnoozed, AddressOf OnToastSnoozed
    AddHandler toast.ToastClosed, AddressOf Me.OnToastClosed
    AddHandler toast.AboutClickOnToast, AddressOf AboutClickInManager

    'v7.6.0
    AddHandler toast.VisibleChanged, Sub(sender2, e2)
                                       ' Only realign when it actually becomes visible
                                       ' and is not in "snoozed hidden" mode
                                       If toast.Visible AndAlso Not toast.IsSnoozed Then
                                         RealignStack()
                                       End If
                                     End Sub

    ' The offset sums every live, non-snoozed toast already in the list: two 100-pixel toasts with
    ' the 10-pixel margin give 220.
    Dim cPoint As Point = GetActClientBottomRight()
    Dim currentHeight As Integer = 0
    For Each cToast In stack
      If cToast Is Nothing OrElse cToast.IsDisposed Then Continue For
      If cToast.IsSnoozed Then Continue For
      currentHeight += cToast.Height + margin
    Next

    toast.PrepareAt(cPoint, currentHeight)
    stack.Add(toast)
    PlaySound()
    ' Show gives the new toast focus; the call after it only pins it topmost without moving or
    ' activating it.
    toast.Show() 'shows with focus
    KeepToastVisibleNoActivate(toast)
  End Sub

  Private Shared Sub KeepToastVisibleNoActivate(ByVal toast As Form)
    If toast Is Nothing Then Exit Sub
    If toast.IsDisposed Then Exit Sub
    ' Reading Handle on a form without one would create it, so such forms are left alone.
    If Not toast.IsHandleCreated Then Exit Sub

    ' With the no-move and no-size flags the zero coordinates and sizes are ignored and only the
    ' topmost z-order and visibility change.
    SetWindowPos(toast.Handle, HWND_TOPMOST, 0, 0, 0, 0,
                 SWP_NOSIZE Or SWP_NOMOVE Or SWP_NOACTIVATE Or SWP_SHOWWINDOW)
  End Sub

  ''' <summary>
  ''' Compares ids as text and returns the first live match in list order, or Nothing.
  ''' </summary>
  Private Function FindToastByActivityId(ByVal activityId As String) As ToastFormActivity
    For Each t As ToastFormActivity In stack
      If t Is Nothing OrElse t.IsDisposed Then Continue For
      If t.activity Is Nothing Then Continue For
      If t.activity.ActivityId.ToString() = activityId Then Return t
    Next
    Return Nothing
  End Function
  Private Sub PlaySound()

    Try

      ' The preference holds a sound file name, or "FALSE" to turn sound off.
      If Preferences.GetValue("PopupAlarms.sound.file") = "FALSE" Then Exit Sub
      If _player Is Nothing Then _player = New Media.SoundPlayer
      _player.SoundLocation = "C:\Windows\Media\" & Preferences.GetValue("PopupAlarms.sound.file")
      ' Play does not wait for the sound to finish; any failure, such as a missing file, is
      ' swallowed so the toast still shows.
      _player.Play()

    Catch ex As Exception
    End Try

  End Sub
  ''' <summary>
  ''' Tries the process main window first, then the foreground window only if it belongs to this
  ''' process, else returns zero.
  ''' </summary>
  Private Shared Function GetActMainWindowHandle(ByVal hostApp As Act.UI.ActApplication) As IntPtr
    ' 1) The main AppForm of THIS executable (WinForms)
    Dim h = Process.GetCurrentProcess().MainWindowHandle
    If h <> IntPtr.Zero Then Return h

    ' 2) Whatever has focus (last resort, still *this process*)
    Dim fg = GetForegroundWindow()
    If fg <> IntPtr.Zero Then
      Dim pid As Integer = 0
      GetWindowThreadProcessId(fg, pid)
      If pid = Process.GetCurrentProcess().Id Then
        Return fg
      End If
    End If

    ' 3) Give up; caller will use Screen.PrimaryScreen when Handle is 0
    Return IntPtr.Zero
  End Function

  ''' <summary>
  ''' Picks the monitor holding the main window, falling back to the primary screen.
  ''' </summary>
  Private Function GetActScreen(ByVal hostApp As Act.UI.ActApplication) As Screen
    Dim h = GetActMainWindowHandle(hostApp)
    If h <> IntPtr.Zero Then Return Screen.FromHandle(h)
    Return Screen.PrimaryScreen
  End Function


  Private Sub RealignStack()
    ' We want the last visible toast to stack *above* the anchor bottom-right.
    Dim anchor As Point = GetActClientBottomRight()
    Dim accumulatedHeight As Integer = 0

    ' FIFO order for placement (oldest at bottom, newest just above it)
    For Each t As ToastFormActivity In stack
      If t Is Nothing OrElse t.IsDisposed Then Continue For
      If t.IsSnoozed Then Continue For
      ' Hidden or snoozed toasts take no slot, so the remaining ones close up the gap.
      If Not t.Visible Then Continue For

      ' Right edges line up one margin inside the anchor. With the anchor at (1900, 1000) and 300
      ' by 100 toasts, the first lands at (1590, 890) and the next at y 780.
      Dim x As Integer = anchor.X - t.Width - margin
      Dim y As Integer = anchor.Y - t.Height - margin - accumulatedHeight
      t.Retarget(New Point(x, y))

      accumulatedHeight += t.Height + margin
    Next
  End Sub

  Private Sub OnToastSnoozed(ByVal toast As ToastFormActivity, ByVal untilTime As DateTime)
    Try
      If toast Is Nothing OrElse toast.activity Is Nothing Then Exit Sub
      Dim key As String = toast.activity.ActivityId.ToString()
      ' A later snooze for the same activity overwrites the earlier end time.
      snoozedActivities(key) = untilTime   ' remember until when we're muted
      RealignStack()
    Catch ex As Exception
      ' swallow
    End Try
  End Sub

  Private Sub OnToastClosed(ByVal toast As ToastFormActivity)
    Try
      ' Remove the closed toast from the stack
      Dim idx As Integer = -1
      ' Matches by reference, searching from the newest end, and removes only that one entry.
      For i As Integer = stack.Count - 1 To 0 Step -1
        If ReferenceEquals(stack(i), toast) Then
          idx = i
          Exit For
        End If
      Next
      If idx >= 0 Then stack.RemoveAt(idx)

      ' If there are no more toasts, nothing to realign.
      If stack.Count = 0 Then Exit Sub

      ' Re-align to ensure the remaining toast snaps to the screen corner
      Me.RealignStack()
    Catch ex As Exception
      ' swallow
    End Try
  End Sub

  Private Sub AboutClickInManager(ByVal toast As ToastFormActivity)
    ' Passes the toast's click on to whatever handles the manager's event.
    RaiseEvent AboutClickManager(toast)
  End Sub

  Private Shared Sub SafeShow(ByVal frm As Form)
    Try
      ' Marshals Show onto the form's own thread when called from another one.
      If frm.InvokeRequired Then frm.Invoke(Sub() frm.Show()) Else frm.Show()
    Catch ex As Exception
      MessageBox.Show(ex.Message, "Impact")
    End Try
  End Sub

  ' Anchor lives in the main window
  ' ------- Top-level / anchor helpers -------------------------------------------
  <StructLayout(LayoutKind.Sequential)>
  Private Structure RECT : Dim Left, Top, Right, Bottom As Integer : End Structure

  <DllImport("user32.dll")>
  Private Shared Function ClientToScreen(hWnd As IntPtr, ByRef lpPoint As Point) As Boolean
  End Function

  ''' <summary>
  ''' Client coordinates always start at zero, so the returned right and bottom are the client width
  ''' and height.
  ''' </summary>
  <DllImport("user32.dll")> Private Shared Function GetClientRect(hWnd As IntPtr, ByRef lpRect As RECT) As Boolean
  End Function

  Private Function GetActClientBottomRight() As Point
    Dim h = GetActMainWindowHandle(HostApplication)
    If h = IntPtr.Zero Then
      ' headless fallback
      Dim wa = Screen.PrimaryScreen.WorkingArea
      ' WorkingArea leaves out the taskbar, so toasts stay above it.
      Return New Point(wa.Right, wa.Bottom)
    End If

    Dim rc As RECT
    GetClientRect(h, rc)
    Dim br = New Point(rc.Right, rc.Bottom)
    ' Converts the client bottom-right corner into screen coordinates used as the stacking anchor.
    ClientToScreen(h, br)
    Return br
  End Function

  ''' <summary>
  ''' The Win32 value that puts a window above all non-topmost windows.
  ''' </summary>
  Private Shared ReadOnly HWND_TOPMOST As IntPtr = New IntPtr(-1)

  <DllImport("user32.dll", SetLastError:=True)>
  Private Shared Function SetWindowPos(hWnd As IntPtr, hWndInsertAfter As IntPtr,
                                     X As Integer, Y As Integer, cx As Integer, cy As Integer,
                                     uFlags As UInteger) As Boolean
  End Function

  Private Const SWP_NOSIZE As UInteger = &H1
  Private Const SWP_NOMOVE As UInteger = &H2
  Private Const SWP_NOACTIVATE As UInteger = &H10
  Private Const SWP_SHOWWINDOW As UInteger = &H40

  <DllImport("user32.dll")> Private Shared Function GetForegroundWindow() As IntPtr
  End Function

  <DllImport("user32.dll")> Private Shared Function GetWindowThreadProcessId(hWnd As IntPtr, ByRef lpdwProcessId As Integer) As Integer
  End Function
  Private Shared toastIndex As Integer = 0
End Class
