' Shows one activity's alarm as a toast window that slides up from below the working area, fades
' in, and can fade out after a configured lifetime. The constructor resolves up to three contact
' field descriptors from preferences, takes the activity's first contact, fills the snooze list
' and creates the timers. PrepareAt must set the start and target positions before the form loads,
' because OnLoad starts the slide, fade-in and refresh timers. Fade-in starts the life timer, the
' life timer starts fade-out, and fade-out closes the form, which raises ToastClosed and disposes
' the timers. Snoozing hides the form, raises ToastSnoozed, and later shows it again by restarting
' the same timers.
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.DocEngine.Email

Public Class ToastFormActivity
    ''' <summary>
    ''' Host UI used for email, clearing activities, going to a contact and opening the activity
    ''' editor.
    ''' </summary>
    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    ''' <summary>
    ''' Every label filled by RefreshUI and every button handler reads or changes this activity.
    ''' </summary>
    Friend activity As Act.Framework.Activities.Activity
    ''' <summary>
    ''' Supplies the three field display names, the fade-out switch and lifetime, and the calendar
    ''' types file used by ActivityEdit.
    ''' </summary>
    Private Preferences As Preferences_Impact

    ''' <summary>
    ''' Raised from me_close, so every way of closing the form reports it, including fade-out,
    ''' Silence and Clear.
    ''' </summary>
    Public Event ToastClosed(toast As ToastFormActivity)
    Public Event AboutClickOnToast(toast As ToastFormActivity)
    ''' <summary>
    ''' untilTime is DateTime.Now plus the chosen snooze minutes, taken at the moment of snoozing.
    ''' </summary>
    Public Event ToastSnoozed(toast As ToastFormActivity, untilTime As DateTime)

    ' Visual styling
    Private ReadOnly fadeInTimer As Timer
    Private ReadOnly fadeOutTimer As Timer
    ''' <summary>
    ''' Stays Nothing when fade-out is switched off in preferences, which is why every use checks it
    ''' first.
    ''' </summary>
    Private ReadOnly lifeTimer As Timer
    Private ReadOnly slideTimer As Timer
    ''' <summary>
    ''' Re-reads the activity every 10 seconds so the alarm-due text and other labels stay current
    ''' while the toast is shown.
    ''' </summary>
    Private ReadOnly refreshTimerUI As Timer

    ''' <summary>
    ''' Position OnSlide moves toward; set by PrepareAt and Retarget, and Point.Empty until one of
    ''' them is called.
    ''' </summary>
    Private targetLocation As Point
    ''' <summary>
    ''' With 30 ms ticks, going from 0 to full opacity takes 13 ticks (0.08 × 13 = 1.04), about 390
    ''' ms, and fading out takes the same.
    ''' </summary>
    Private Const FadeStep As Double = 0.08
    ''' <summary>
    ''' Maximum movement per axis on each 15 ms slide tick.
    ''' </summary>
    Private Const SlideStep As Integer = 12
    Private Const MarginPx As Integer = 10
    Private Const CornerRadius As Integer = 18
    Private contact As Act.Framework.Contacts.Contact
    ''' <summary>
    ''' Each descriptor is looked up by the display name stored in preferences and stays Nothing
    ''' when no field is found; RefreshUI and the link handlers format and act on them.
    ''' </summary>
    Private fldPhone1 As Act.Framework.Contacts.ContactFieldDescriptor
    Private fldPhone2 As Act.Framework.Contacts.ContactFieldDescriptor
    Private fldPhone3 As Act.Framework.Contacts.ContactFieldDescriptor

    <System.Runtime.InteropServices.DllImport("dwmapi.dll")>
    Private Shared Function DwmSetWindowAttribute(hWnd As IntPtr, dwAttribute As Integer, ByRef pvAttribute As Integer, cbAttribute As Integer) As Integer
    End Function

    ''' <summary>
    ''' Returning True lets the toast appear without taking focus from the window the user is
    ''' working in.
    ''' </summary>
    Protected Overrides ReadOnly Property ShowWithoutActivation As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Asks the desktop window manager for rounded corners each time a handle is created; an error
    ''' result is ignored and an exception, such as a missing library, is swallowed, leaving the
    ''' default corners.
    ''' </summary>
    Protected Overrides Sub OnHandleCreated(e As EventArgs)
        MyBase.OnHandleCreated(e)
        Try
            Dim pref As Integer = 2 ' DWMWCP_ROUND
            DwmSetWindowAttribute(Handle, 33, pref, 4) ' 33 = DWMWA_WINDOW_CORNER_PREFERENCE
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' ToastClosed is raised before the timers are disposed; snoozeTimer is included so a pending
    ''' re-show cannot fire after the form has closed.
    ''' </summary>
    Private Sub me_close() Handles Me.Closed
        RaiseEvent ToastClosed(Me)
        For Each t As Timer In {fadeInTimer, fadeOutTimer, lifeTimer, slideTimer, refreshTimerUI, snoozeTimer}
            If t IsNot Nothing Then
                t.Stop()
                t.Dispose()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Order matters: the descriptors and contact must be set before RefreshUI runs, and
    ''' refreshTimerUI is created only after that first refresh.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, Preferences As Preferences_Impact, ByVal activity As Act.Framework.Activities.Activity)
        InitializeComponent()
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.Preferences = Preferences
        Me.activity = activity
        ' A failure during any lookup skips the rest of this block, so the later descriptors stay
        ' Nothing and their lines stay empty.
        Try
            fldPhone1 = Contacts.GetContactFieldDescriptorByDisplayName(Me.HostFramework, Me.Preferences.GetValue("PopupAlarms.Phone1"))
            fldPhone2 = Contacts.GetContactFieldDescriptorByDisplayName(Me.HostFramework, Me.Preferences.GetValue("PopupAlarms.Phone2"))
            fldPhone3 = Contacts.GetContactFieldDescriptorByDisplayName(Me.HostFramework, Me.Preferences.GetValue("PopupAlarms.Phone3"))
            ' Cleared so designer text is not shown before RefreshUI fills them.
            lnkPhone1.Text = ""
            lnkPhone2.Text = ""
            lnkPhone3.Text = ""
            lblContact1.Text = ""
            lblContact2.Text = ""
            lblContact3.Text = ""

            If fldPhone1 IsNot Nothing Then
                ' Types 16 and 17 are the ones the link handlers act on (16 as an email address,
                ' 17 as a tel: link), so these show the clickable link and hide the plain label.
                If fldPhone1.ACTFieldType = 16 Or fldPhone1.ACTFieldType = 17 Then
                    'ok
                    lnkPhone1.Visible = True
                    lblContact1.Visible = False
                End If
            End If
            If fldPhone2 IsNot Nothing Then
                If fldPhone2.ACTFieldType = 16 Or fldPhone2.ACTFieldType = 17 Then
                    lnkPhone2.Visible = True
                    lblContact2.Visible = False
                End If
            End If
            If fldPhone3 IsNot Nothing Then
                If fldPhone3.ACTFieldType = 16 Or fldPhone3.ACTFieldType = 17 Then
                    lnkPhone3.Visible = True
                    lblContact3.Visible = False
                Else
                    ' For the third field any other type swaps in the plain label instead of the
                    ' link.
                    lnkPhone3.Visible = False
                    lblContact3.Visible = True
                End If
            End If
        Catch ex As Exception
        End Try
        ' Only the first contact of the activity is used, and RefreshUI reads the phone fields
        ' from it. With no contact, contact stays Nothing.
        Dim activityContacts = Me.HostFramework.Activities.ActivityContactsAsContactList(Me.activity, Nothing)
        If activityContacts IsNot Nothing AndAlso activityContacts.Count > 0 Then
            contact = activityContacts(0)
        End If

        ' Item texts must match the cases in GetSnoozeMinutes exactly; "Snooze" at index 0 is the
        ' resting placeholder that does nothing.
        cboSnooze.Items.Add("Snooze")
        cboSnooze.Items.Add("5 min")
        cboSnooze.Items.Add("10 min")
        cboSnooze.Items.Add("20 min")
        cboSnooze.Items.Add("30 min")
        cboSnooze.Items.Add("1 hour")
        cboSnooze.Items.Add("2 hours")
        cboSnooze.Items.Add("4 hours")
        cboSnooze.Items.Add("8 hours")
        cboSnooze.Items.Add("1 day")
        cboSnooze.Items.Add("2 days")
        cboSnooze.Items.Add("3 days")
        cboSnooze.Items.Add("4 days")
        cboSnooze.Items.Add("5 days")
        cboSnooze.Items.Add("1 week")
        cboSnooze.Items.Add("2 weeks")
        cboSnooze.Items.Add("1 month")
        cboSnooze.SelectedIndex = 0

        RefreshUI()
        refreshTimerUI = New Timer() With {.Interval = 10000}
        ' RefreshUI takes no parameters, so VB's relaxed delegate conversion lets it handle Tick
        ' directly.
        AddHandler refreshTimerUI.Tick, AddressOf RefreshUI

        ' timers
        fadeInTimer = New Timer() With {.Interval = 30}
        AddHandler fadeInTimer.Tick, AddressOf OnFadeIn

        fadeOutTimer = New Timer() With {.Interval = 30}
        AddHandler fadeOutTimer.Tick, AddressOf OnFadeOut

        ' The lifetime applies only when this preference reads "TRUE"; otherwise lifeTimer stays
        ' Nothing and the toast stays until closed or snoozed.
        If Me.Preferences.GetValue("PopupAlarms.FadeOutOptions") = "TRUE" Then
            Dim numSeconds As Integer
            Dim strValue As String = Me.Preferences.GetValue("Calls.FadeOutTimer")
            ' A value such as "20" gives a 20000 ms lifetime; an empty or non-numeric value falls
            ' back to 15 seconds.
            If Not Integer.TryParse(strValue, numSeconds) Then
                numSeconds = 15
            End If
            lifeTimer = New Timer() With {.Interval = numSeconds * 1000}
            AddHandler lifeTimer.Tick, AddressOf OnLifeEnd
        Else
        End If

        slideTimer = New Timer() With {.Interval = 15}
        AddHandler slideTimer.Tick, AddressOf OnSlide
    End Sub

    ''' <summary>
    ''' Any exception stops the refresh silently, so labels after the failing line keep their
    ''' previous text until the next tick.
    ''' </summary>
    Private Sub RefreshUI()

        Try
            lblBody.Text = activity.TypeName.ToUpper
            lblContact.Text = activity.ScheduledWith + " [" + activity.ScheduledWithCompany + "]"
            lnkEmail.Text = activity.ScheduledWithEmail

            ' Without a configured first field, the activity's own scheduled-with phone is shown
            ' and the second and third lines stay empty.
            If fldPhone1 Is Nothing Then
                lnkPhone1.Text = activity.ScheduledWithPhone
            Else
                ' A line becomes "DisplayName: value", or just "DisplayName: " when there is no
                ' contact or no value; the plain label copies the same text so whichever of the
                ' two is visible reads the same.
                If contact IsNot Nothing AndAlso fldPhone1.GetValue(contact) IsNot Nothing Then
                    lnkPhone1.Text = fldPhone1.DisplayName + ": " + fldPhone1.GetValue(contact)
                Else
                    lnkPhone1.Text = fldPhone1.DisplayName & ": "
                End If
            End If
            lblContact1.Text = lnkPhone1.Text
            If fldPhone2 Is Nothing Then
                lnkPhone2.Text = ""
            Else
                If contact IsNot Nothing AndAlso fldPhone2.GetValue(contact) IsNot Nothing Then
                    lnkPhone2.Text = fldPhone2.DisplayName + ": " + fldPhone2.GetValue(contact)
                Else
                    lnkPhone2.Text = fldPhone2.DisplayName & ": "
                End If
            End If
            lblContact2.Text = lnkPhone2.Text

            If fldPhone3 Is Nothing Then
                lnkPhone3.Text = ""
            Else
                If contact IsNot Nothing AndAlso fldPhone3.GetValue(contact) IsNot Nothing Then
                    lnkPhone3.Text = fldPhone3.DisplayName + ": " + fldPhone3.GetValue(contact)
                Else
                    lnkPhone3.Text = fldPhone3.DisplayName & ": "
                End If
            End If
            lblContact3.Text = lnkPhone3.Text
            lblinxMinutes.Text = activity.AlarmDue
            ' Once turned red the colour is never reset, even if a later refresh no longer reports
            ' overdue.
            If lblinxMinutes.Text.ToUpper.Contains(" OVERDUE") Then
                lblinxMinutes.ForeColor = Color.Red
            End If
            ' Full day and month names followed by the day number without a leading zero, in the
            ' current culture.
            lblDate.Text = activity.StartTime.ToString("dddd, MMMM d")
            lblTime.Text = activity.ListDisplayOccurTime
            lblDuration.Text = activity.Duration
            lblPriority.Text = activity.PriorityName
            lblreguarding.Text = "Regarding: " & activity.Regarding

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Asynchronous: the HTML loads in an off-screen browser and is copied through the clipboard
    ''' when loading completes, so the method returns before the paste, and the clipboard's previous
    ''' content is replaced.
    ''' </summary>
    Public Sub SetHtmlToRichTextBox(ByVal rtb As RichTextBox, ByVal html As String)
        Dim webBrowser As New WebBrowser
        webBrowser.ScrollBarsEnabled = False
        webBrowser.DocumentText = html
        AddHandler webBrowser.DocumentCompleted, Sub()
                                                     webBrowser.Document.ExecCommand("SelectAll", False, Nothing)
                                                     webBrowser.Document.ExecCommand("Copy", False, Nothing)
                                                     rtb.Paste()
                                                     webBrowser.Dispose()
                                                 End Sub
    End Sub
    ''' <summary>
    ''' Compute positions given the bottom-right working area point.
    ''' </summary>
    ''' <param name="bottomRight">Bottom-right corner of the taskbar's working area.</param>
    Public Sub PrepareAt(bottomRight As Point, Optional verticalOffset As Integer = 0)
        Dim x = bottomRight.X - Width - MarginPx
        Dim yOff = bottomRight.Y + Height

        ' Start just below the visible area (slide up/in)
        Location = New Point(x, yOff)
        targetLocation = New Point(x, bottomRight.Y - Height - MarginPx - verticalOffset)
    End Sub

    ''' <summary>
    ''' Showing the form before PrepareAt leaves the target at Point.Empty, and the toast would
    ''' slide toward the top-left corner.
    ''' </summary>
    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        slideTimer.Start()
        fadeInTimer.Start()
        refreshTimerUI.Start()
    End Sub

    ''' <summary>
    ''' The lifetime counts only from the moment the toast is fully opaque.
    ''' </summary>
    Private Sub OnFadeIn(sender As Object, e As EventArgs)
        Opacity += FadeStep
        If Opacity >= 1.0 Then
            fadeInTimer.Stop()
            If lifeTimer IsNot Nothing Then
                lifeTimer.Start()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Also called by the Hide All button, which starts the fade-out even when no lifetime is
    ''' configured.
    ''' </summary>
    Private Sub OnLifeEnd(sender As Object, e As EventArgs)
        If lifeTimer IsNot Nothing Then
            lifeTimer.Stop()
        End If
        fadeOutTimer.Start()
    End Sub
    ''' <summary>
    ''' Only the form surface and lblBody are wired; stopping and later restarting a WinForms Timer
    ''' begins a full new interval, so hovering resets the countdown.
    ''' </summary>
    Private Sub mouseOver(sender As Object, e As EventArgs) Handles Me.MouseEnter, lblBody.MouseEnter
        If lifeTimer IsNot Nothing Then
            lifeTimer.Stop()
        End If
    End Sub
    Private Sub Mouseleave(sender As Object, e As EventArgs) Handles MyBase.MouseLeave, lblBody.MouseLeave
        If lifeTimer IsNot Nothing Then
            lifeTimer.Start()
        End If
    End Sub

    ''' <summary>
    ''' Reaching zero closes the form for good; there is no re-show on this path.
    ''' </summary>
    Private Sub OnFadeOut(sender As Object, e As EventArgs)
        Opacity -= FadeStep
        If Opacity <= 0.0 Then
            fadeOutTimer.Stop()
            ' Close below raises Closed, so me_close sends ToastClosed on this path.
            Close()
        End If
    End Sub


    ''' <summary>
    ''' Each tick moves each axis at most 12 px toward the target. Example: dy = -310 moves up 12 px
    ''' for 25 ticks, leaving 10 px, and the 26th tick snaps onto the target and stops the timer.
    ''' </summary>
    Private Sub OnSlide(sender As Object, e As EventArgs)
        ' Animate toward target both vertically (up) and slightly leftwards if needed.
        Dim dx = targetLocation.X - Left
        Dim dy = targetLocation.Y - Top

        If System.Math.Abs(dx) <= SlideStep AndAlso System.Math.Abs(dy) <= SlideStep Then
            Location = targetLocation
            slideTimer.Stop()
            Return
        End If

        Dim nx = Left + System.Math.Sign(dx) * System.Math.Min(System.Math.Abs(dx), SlideStep)
        Dim ny = Top + System.Math.Sign(dy) * System.Math.Min(System.Math.Abs(dy), SlideStep)
        Location = New Point(nx, ny)
    End Sub

    ''' <summary>
    ''' Lets the host move the toast when the stack changes; the slide restarts if it had already
    ''' finished.
    ''' </summary>
    Public Sub Retarget(newTarget As Point)
        targetLocation = newTarget
        If Not slideTimer.Enabled Then slideTimer.Start()
    End Sub

    Private Sub btnHideAll_Click(sender As Object, e As EventArgs) Handles btnHideAll.Click
        OnLifeEnd(sender, e)
    End Sub
    ''' <summary>
    ''' Zero contacts shows a message and exactly one navigates to that contact.
    ''' </summary>
    Private Sub picGoTo_Click(sender As Object, e As EventArgs) Handles btnGoTo.Click

        Try
            Select Case activity.ActivityContacts.Count
                Case 0
                    MessageBox.Show("No contact found.", "Phone PBX for Act!", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case 1
                    Activities.GotoActivityContact(HostApplication, Me.HostFramework, Me.activity.ActivityId)
                Case Else
            End Select
        Catch ex As Exception
            MessageBox.Show("Error going to contact: " & ex.Message, "I-Calendar", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the host's email handling when it can send mail, otherwise hands a mailto: link to the
    ''' shell.
    ''' </summary>
    Private Sub lnkEmail_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkEmail.LinkClicked
        If Me.HostApplication.UIEmailManager.CanEmail Then
            CreateEmailviaOutLook(lnkEmail.Text)
        Else
            Process.Start("mailto:" & lnkEmail.Text)
        End If
    End Sub


    ''' <summary>
    ''' Only raises the event; the host decides what to show.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        RaiseEvent AboutClickOnToast(Me)
    End Sub

    Private Sub picCloudLeft_Click(sender As Object, e As EventArgs) Handles picCloudLeft.Click

        ActivityEdit()
    End Sub
    ''' <summary>
    ''' Reloads the type rules from the XML file on every call and picks the edit style by the
    ''' activity's type name; labels refresh only when the editor returns True. Cursor.Current lasts
    ''' only until the next message processing, so no restore is needed.
    ''' </summary>
    Private Sub ActivityEdit()
        Try
            If activity Is Nothing Then
                MessageBox.Show("Could not find activity." + vbCr + "It may have been removed or cleared.", "I-Tasks/Activities", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Dim Rules As New Gallanex.Common.GridEx.Rules
            Rules = Activities.LoadActivityTypesFromXML(HostFramework, Preferences.xmlFileNameCalendarTypesEditForm, False)
            Dim editStyle As Activities.EditStyle = Activities.GetEditStyle(Rules, activity.TypeName)
            Dim bNewActivity As Boolean = False
            If (Activities.EditActivity(HostApplication, HostFramework, EntityDataMode.Edit, activity, bNewActivity, editStyle, Nothing, Nothing)) Then
                Me.RefreshUI()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Impact")
        End Try
    End Sub
    ''' <summary>
    ''' Resetting to index 0 raises this event again with the placeholder, which exits early, so the
    ''' list is ready for the next choice.
    ''' </summary>
    Private Sub cboSnooze_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboSnooze.SelectedIndexChanged

        Try
            Dim sel As String = cboSnooze.SelectedValue.ToString
            If sel = "Snooze" Then
                Exit Sub
            End If
            Dim Minutes = GetSnoozeMinutes(sel)
            If Minutes > 0 Then
                SnoozeToast(Minutes)
            End If
            cboSnooze.SelectedIndex = 0

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Impact")
        End Try
    End Sub
    ''' <summary>
    ''' Lets the host tell a hidden snoozed toast from a closed one.
    ''' </summary>
    Public Property IsSnoozed As Boolean = False
    Private snoozeTimer As Timer
    Private snoozeUntil As DateTime

    ''' <summary>
    ''' Every timer is stopped and the form hidden before ToastSnoozed is raised, so the host can
    ''' restack without this toast moving. The re-show timer stops and disposes itself on its first
    ''' tick, so it fires only once; for example, 1 day gives an interval of 86,400,000 ms.
    ''' </summary>
    Private Sub SnoozeToast(minutes As Integer)
        If minutes <= 0 Then Exit Sub

        ' stop animations/timers
        fadeInTimer.Stop()
        fadeOutTimer.Stop()
        slideTimer.Stop()
        refreshTimerUI.Stop()
        If lifeTimer IsNot Nothing Then lifeTimer.Stop()

        snoozeUntil = DateTime.Now.AddMinutes(minutes)
        IsSnoozed = True
        Me.Hide()

        ' notify host to remove this toast from the stack and trigger restack
        RaiseEvent ToastSnoozed(Me, snoozeUntil)

        ' set a timer to re-show the toast after the snooze period
        snoozeTimer = New Timer()
        snoozeTimer.Interval = CInt(TimeSpan.FromMinutes(minutes).TotalMilliseconds)
        AddHandler snoozeTimer.Tick, Sub()
                                         snoozeTimer.Stop()
                                         snoozeTimer.Dispose()
                                         snoozeTimer = Nothing

                                         IsSnoozed = False
                                         ' reset opacity then show
                                         Me.Opacity = 0.0
                                         Me.Show()

                                         ' restart animation timers (fade-in will handle lifeTimer restart)
                                         slideTimer.Start()
                                         fadeInTimer.Start()
                                         refreshTimerUI.Start()
                                     End Sub
        snoozeTimer.Start()
    End Sub

    ''' <summary>
    ''' Any unknown text returns 0, which makes the caller skip snoozing; "1 month" is counted as 30
    ''' days of 1440 minutes.
    ''' </summary>
    Private Function GetSnoozeMinutes(text As String) As Integer
        Select Case text
            Case "5 min" : Return 5
            Case "10 min" : Return 10
            Case "20 min" : Return 20
            Case "30 min" : Return 30
            Case "1 hour" : Return 60
            Case "2 hours" : Return 120
            Case "4 hours" : Return 240
            Case "8 hours" : Return 480
            Case "1 day" : Return 1440
            Case "2 days" : Return 2880
            Case "3 days" : Return 4320
            Case "4 days" : Return 5760
            Case "5 days" : Return 7200
            Case "1 week" : Return 10080
            Case "2 weeks" : Return 20160
            Case "1 month" : Return 43200 ' approx
            Case Else : Return 0
        End Select
    End Function

    ''' <summary>
    ''' Clears the alarm and saves the activity before closing; if saving throws, the toast stays
    ''' open and shows the error.
    ''' </summary>
    Private Sub btnSilence_Click_1(sender As Object, e As EventArgs) Handles btnSilence.Click
        Try
            activity.IsAlarmed = False
            activity.Update()
            Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Impact")
        End Try

    End Sub

    ''' <summary>
    ''' The host's clear dialog decides; the toast closes only when it returns OK.
    ''' </summary>
    Private Sub btnClear_Click_1(sender As Object, e As EventArgs) Handles btnClear.Click
        Dim ret As DialogResult = HostApplication.UIActivityManager.ClearActivity(activity)
        If ret = DialogResult.OK Then
            Close()
        End If
    End Sub

    Private Sub btnOpen_Click_1(sender As Object, e As EventArgs) Handles btnOpen.Click
        ActivityEdit()
    End Sub

    ''' <summary>
    ''' For type 16 the link acts only when the text contains "@". For type 17 the "DisplayName: "
    ''' prefix added by RefreshUI is removed, so "Mobile: 12345" becomes "tel:12345" and is opened
    ''' by whatever the shell associates with tel: links.
    ''' </summary>
    Private Sub lnkPhone1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkPhone1.LinkClicked
        Try
            If fldPhone1.ACTFieldType = 16 Then
                If lnkPhone1.Text.Contains("@") Then
                    If HostApplication.UIEmailManager.CanEmail Then
                        CreateEmailviaOutLook(lnkPhone1.Text)
                    Else
                        Process.Start("mailto:" & lnkPhone1.Text)
                    End If
                End If
            ElseIf fldPhone1.ACTFieldType = 17 Then
                Dim s = "tel:" + lnkPhone1.Text.Replace(fldPhone1.DisplayName + ": ", "")
                Dim startInfo = New ProcessStartInfo() With {
                    .UseShellExecute = True,
                    .FileName = s
                }
                Process.Start(startInfo)
            Else

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Impact")
        End Try
    End Sub

    ''' <summary>
    ''' Same handling as the first link, for the second configured field.
    ''' </summary>
    Private Sub lnkPhone2_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkPhone2.LinkClicked
        Try
            If fldPhone2.ACTFieldType = 16 Then
                If lnkPhone2.Text.Contains("@") Then
                    If HostApplication.UIEmailManager.CanEmail Then
                        CreateEmailviaOutLook(lnkPhone2.Text)
                    Else
                        Process.Start("mailto:" & lnkPhone2.Text)
                    End If
                End If
            ElseIf fldPhone2.ACTFieldType = 17 Then
                Dim s = "tel:" + lnkPhone2.Text.Replace(fldPhone2.DisplayName + ": ", "")
                Dim startInfo = New ProcessStartInfo() With {
                    .UseShellExecute = True,
                    .FileName = s
                }
                Process.Start(startInfo)
            Else

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Impact")
        End Try
    End Sub

    ''' <summary>
    ''' Same handling as the first link, for the third configured field.
    ''' </summary>
    Private Sub lnkPhone3_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkPhone3.LinkClicked
        Try
            If fldPhone3.ACTFieldType = 16 Then
                If lnkPhone3.Text.Contains("@") Then
                    If HostApplication.UIEmailManager.CanEmail Then
                        CreateEmailviaOutLook(lnkPhone3.Text)
                    Else
                        Process.Start("mailto:" & lnkPhone3.Text)
                    End If
                End If
            ElseIf fldPhone3.ACTFieldType = 17 Then
                Dim s = "tel:" + lnkPhone3.Text.Replace(fldPhone3.DisplayName + ": ", "")
                Dim startInfo = New ProcessStartInfo() With {
                    .UseShellExecute = True,
                    .FileName = s
                }
                Process.Start(startInfo)
            Else

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Impact")
        End Try
    End Sub
End Class
