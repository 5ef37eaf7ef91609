' Shows a pop-up card for one incoming call, filled from the Act! contacts matched to the caller,
' and lets the user jump to that contact, go back, log a call history or create a contact. Outside
' code constructs it, calls PrepareAt to set the start and target positions, and then shows it.
' OnLoad starts the slide and fade-in timers together. When fade-in finishes, the optional life
' timer starts; when it expires, fade-out runs, raises ToastClosed and closes the form. Hovering
' pauses the countdown, and Retarget moves the toast to a new stack slot while it is shown.
Imports Act.Framework.Activities
Imports Act.Framework.Contacts
Imports Act.Framework.Histories
Imports Act.Framework.Notes
Imports Act.Framework.Opportunities
Imports Act.UI
Imports Gallanex.Common.Classes
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Views
Imports ThreeCxClient
Imports System.Runtime.InteropServices

Public Class ToastFormYellow

    ''' <summary>
    ''' Raised from OnFadeOut once opacity reaches zero, just before Close, with this instance as
    ''' the argument.
    ''' </summary>
    Public Event ToastClosed(ByVal toast As ToastFormYellow)
    Public Event AboutClickOnToast(ByVal toast As ToastFormYellow)
    Private HostApplication As ActApplication
    Private HostFramework As Act.Framework.ActFramework
    Private cContactList As ContactList
    Private cContact As Contact
    Private _preferences As Preferences_Impact
    Private PreferencesCalls As Preferences_View

    ''' <summary>
    ''' CallerName fills the contact label when no contact matched, and CallerName and CallerNumber
    ''' seed the contact created by btnAdd.
    ''' </summary>
    Friend info As IncomingCallInfo

    ' ===== Animation / behavior fields =====
    Private ReadOnly fadeInTimer As Timer
    Private ReadOnly fadeOutTimer As Timer
    ''' <summary>
    ''' Stays Nothing unless the Calls.FadeOutOptions preference is exactly "TRUE", so every use is
    ''' null-checked; without it the toast stays until hidden by a button.
    ''' </summary>
    Private ReadOnly lifeTimer As Timer
    Private ReadOnly slideTimer As Timer
    ''' <summary>
    ''' Written by PrepareAt and Retarget and read by OnSlide on each tick; it defaults to (0,0) if
    ''' neither runs before OnLoad.
    ''' </summary>
    Private targetLocation As Point

    ''' <summary>
    ''' Opacity change per 30 ms fade tick: starting from 0, 13 ticks (about 390 ms) reach full
    ''' opacity, since 12 steps give only 0.96.
    ''' </summary>
    Private Const FadeStep As Double = 0.08
    ''' <summary>
    ''' Pixels per axis per 15 ms slide tick; a 410 px rise takes 35 ticks, about half a second.
    ''' </summary>
    Private Const SlideStep As Integer = 12
    Private Const MarginPx As Integer = 10
    Private Const CornerRadius As Integer = 18  ' px

    ''' <summary>
    ''' Relabels the toast as missed with the current time and a grey phone icon; the timers and
    ''' lists are left as they are.
    ''' </summary>
    Public Sub IncomingStopped()
        lblTitle.Text = DateAndTime.Now.ToShortTimeString & "  missed"
        picCloudLeft.Image = ImageList1.Images("PhoneGrey.png")
    End Sub

    Protected Overrides Sub OnHandleCreated(e As EventArgs)
        MyBase.OnHandleCreated(e)
        Try
            ' Any failure of the native call, such as the DLL or entry point being missing, is
            ' swallowed, so the form still shows with its normal corners.
            Dim DWMWA_WINDOW_CORNER_PREFERENCE As Integer = 33 ' Corresponds to the DWMWA_WINDOW_CORNER_PREFERENCE attribute
            Dim cornerStyle As Integer = 2 ' 2 = DWMWCP_ROUND
            ' The last argument is the byte size of the Integer passed by reference.
            DwmSetWindowAttribute(Me.Handle, DWMWA_WINDOW_CORNER_PREFERENCE, cornerStyle, 4)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Built lazily on first read; when logged on it uses the workgroup path and the current
    ''' database name, otherwise an empty database name and the "_Startup" folder. Only the history
    ''' form opened by picGoTo_Click reads it.
    ''' </summary>
    Private Property PreferencesImpact() As Preferences_Impact
        Get
            If _preferences Is Nothing Then
                Dim DBName As String = String.Empty
                Dim WGFolder As String = "_Startup"
                If HostFramework.IsLoggedOn Then
                    DBName = HostFramework.SupplementalFileManager.Workgroup.Path.ToString
                    WGFolder = HostFramework.CurrentDatabase
                End If

                _preferences = New Preferences_Impact(GallanexEnumorators.GetPreferencePath & "\" & GallanexEnumorators.GallanexSupportFolder & "Gallanex.UI.Toolkit\", DBName, WGFolder)
                _preferences.CurrentDatabaseName = WGFolder
            End If
            Return _preferences
        End Get
        Set(value As Preferences_Impact)
            _preferences = value
        End Set
    End Property
    Public Sub New(HostApplication As ActApplication, HostFramework As Act.Framework.ActFramework, PreferencesCalls As Preferences_View, info As IncomingCallInfo, contactlist As ContactList, title As String, body As String)
        InitializeComponent()
        ' The ByVal parameters shadow the fields, so Me. is needed to store them.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.PreferencesCalls = PreferencesCalls
        Me.info = info
        ' Captures whichever contact Act! shows at construction time, so the Back button can
        ' return to it later.
        cContact = HostApplication.ApplicationState.CurrentContact
        cContactList = contactlist

        lblTitle.Text = DateAndTime.Now.ToShortTimeString & " " & title
        lblBody.Text = body
        lblContact.Text = ""
        lblCompany.Text = ""
        lnkEmail.Text = ""

        fadeInTimer = New Timer With {.Interval = 30}
        AddHandler fadeInTimer.Tick, AddressOf OnFadeIn

        fadeOutTimer = New Timer With {.Interval = 30}
        AddHandler fadeOutTimer.Tick, AddressOf OnFadeOut

        Dim fadeOutOptions = PreferencesCalls.GetValue("Calls.FadeOutOptions")
        If fadeOutOptions = "TRUE" Then
            Dim seconds As Integer
            Dim v = PreferencesCalls.GetValue("Calls.FadeOutTimer")
            ' A missing or non-numeric preference falls back to 15 seconds, e.g. "abc" gives a
            ' 15000 ms interval.
            If Not Integer.TryParse(v, seconds) Then
                seconds = 15
            End If
            lifeTimer = New Timer With {.Interval = seconds * 1000}
            AddHandler lifeTimer.Tick, AddressOf OnLifeEnd
        Else
        End If


        slideTimer = New Timer With {.Interval = 15}
        AddHandler slideTimer.Tick, AddressOf OnSlide
        ' A Nothing list shows the Add button so the caller can be saved, while an empty list uses
        ' the same colours and caller name but hides Add. Only a non-empty list fills name, email,
        ' company and the four lists from the first match.
        If cContactList Is Nothing Then
            Me.BackColor = Color.AliceBlue
            pnlTop.BackColor = Color.AliceBlue
            lblContact.Text = info.CallerName
            btnAdd.Visible = True
        Else
            If cContactList.Count = 0 Then
                Me.BackColor = Color.AliceBlue
                pnlTop.BackColor = Color.AliceBlue
                lblContact.Text = info.CallerName
                btnAdd.Visible = False
            Else
                ' Any exception here is swallowed, leaving whichever labels were already set.
                Try
                    lblContact.Text = cContactList(0).FullName
                    lnkEmail.Text = cContactList(0).ValidEmailAddress
                    lblCompany.Text = cContactList(0).Company
                    PopulateLists()
                Catch ex As Exception

                End Try
            End If
        End If
    End Sub
    ''' <summary>
    ''' Fills the opportunity, activity, note and history lists from the first matched contact only,
    ''' counting open opportunities and uncleared activities for the status line. For example, this
    ''' gives "2 open opportunities - 1 active appointments". Any exception leaves the status label
    ''' with its designer text.
    ''' </summary>
    Private Sub PopulateLists()
        Try
            Dim openOpps As Integer = 0
            Dim activeAppointments As Integer = 0
            If cContactList.Count > 0 Then
                Dim oplist = cContactList(0).GetOpportunities(Nothing, Nothing)
                For Each opp As Opportunity In oplist
                    ' "c0" formats the weighted total as currency with no decimals in the current
                    ' culture.
                    lstOpps.Items.Add(opp.WeightedTotal.ToString("c0") & " " & opp.Name)
                    If opp.Status = OpportunityStatus.Open Then
                        openOpps += 1
                    End If
                Next

                Dim act = HostFramework.Activities.GetActivitiesForContact(cContactList(0))
                For Each ct As Activity In act
                    lstAct.Items.Add(ct.CreateDate.ToShortDateString & " " & ct.Details)
                    If ct.IsCleared = False Then
                        activeAppointments += 1
                    End If
                Next

                Dim Notes = HostFramework.Notes.GetNotes(Nothing, cContactList(0))
                For Each nt As Note In Notes
                    lstNotes.Items.Add(nt.DisplayDate.ToShortDateString & " " & nt.NoteText)
                Next

                Dim Hist = HostFramework.Histories.GetHistories(Nothing, cContactList(0))
                For Each hs As History In Hist
                    lstHist.Items.Add(hs.CreateDate.ToShortDateString & " " & hs.Details)
                Next
            End If

            ' The four lists share one spot; opportunities start on top and the link handlers swap
            ' which list is visible.
            lstOpps.BringToFront()
            lblStatus.Text = openOpps.ToString & " open opportunities - " & activeAppointments.ToString & " active appointments"

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Position the toast just below the visible area at the given bottom-right corner.
    ''' </summary>
    Public Sub PrepareAt(bottomRight As Point, Optional verticalOffset As Integer = 0)
        ' Must run before the form loads, because OnLoad begins sliding toward targetLocation. For
        ' example, with bottomRight (1920,1040), Width 350 and Height 200, the start is
        ' (1560,1240) and the target is (1560,830). A verticalOffset of 210 lifts the target to
        ' 620.
        Dim startX As Integer = bottomRight.X - Me.Width - MarginPx

        ' Start below the visible area (off-screen): no monitor math needed
        Dim startY As Integer = bottomRight.Y + Me.Height

        Me.Location = New Point(startX, startY)

        ' Target sits just above bottom + margin; verticalOffset lets you stack multiple toasts
        targetLocation = New Point(startX, bottomRight.Y - Me.Height - MarginPx - verticalOffset)
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        ' Slide and fade-in run at the same time on separate timers.
        slideTimer.Start()
        fadeInTimer.Start()
    End Sub

    ''' <summary>
    ''' The life countdown begins only after full opacity, so the visible time is the fade-in time
    ''' plus the configured seconds.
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
    ''' Shared by expiry, the hide button and btnAdd; stopping the life timer keeps it from firing
    ''' again once fade-out is running.
    ''' </summary>
    Private Sub OnLifeEnd(sender As Object, e As EventArgs)
        If lifeTimer IsNot Nothing Then
            lifeTimer.Stop()
        End If
        fadeOutTimer.Start()
    End Sub

    ''' <summary>
    ''' Stopping a Windows Forms timer discards elapsed time, so after hovering the full interval
    ''' starts again on leave.
    ''' </summary>
    Private Sub mouseOver(sender As Object, e As EventArgs) Handles Me.MouseEnter, lblBody.MouseEnter, lblTitle.MouseEnter
        If lifeTimer IsNot Nothing Then
            lifeTimer.Stop()
        End If

    End Sub
    Private Sub mouseleave(sender As Object, e As EventArgs) Handles lblBody.MouseLeave, lblTitle.MouseLeave, MyBase.MouseLeave
        ' Does not restart the countdown during fade-out or after disposal. Entering a child
        ' control other than lblBody or lblTitle raises the form's MouseLeave, which also restarts
        ' it.
        If lifeTimer IsNot Nothing AndAlso Not fadeOutTimer.Enabled AndAlso Not Me.IsDisposed Then
            lifeTimer.Start()
        End If
    End Sub

    Private Sub OnFadeOut(sender As Object, e As EventArgs)
        Opacity -= FadeStep
        If Opacity <= 0.0 Then
            fadeOutTimer.Stop()
            ' The event is raised before Close, so handlers receive a form that is not yet
            ' disposed.
            RaiseEvent ToastClosed(Me)
            Me.Close()
        End If
    End Sub

    ' ===== Slide: step toward target each tick =====
    Private Sub OnSlide(sender As Object, e As EventArgs)
        ' Each axis moves at most SlideStep pixels toward the target, and the form snaps once both
        ' remaining distances are within SlideStep. For example, dy = -410 moves 12 px up per tick
        ' until 2 px remain, then snaps.
        Dim dx As Integer = targetLocation.X - Me.Left
        Dim dy As Integer = targetLocation.Y - Me.Top

        If System.Math.Abs(dx) <= SlideStep AndAlso System.Math.Abs(dy) <= SlideStep Then
            Me.Location = targetLocation
            slideTimer.Stop()
        Else
            Dim nx As Integer = Me.Left + System.Math.Sign(dx) * System.Math.Min(System.Math.Abs(dx), SlideStep)
            Dim ny As Integer = Me.Top + System.Math.Sign(dy) * System.Math.Min(System.Math.Abs(dy), SlideStep)
            Me.Location = New Point(nx, ny)
        End If
    End Sub

    ''' <summary>
    ''' Allow switching to a live "stack slot" while animating.
    ''' The manager will call this when re-layout occurs.
    ''' </summary>
    Public Sub Retarget(newTarget As Point)
        targetLocation = newTarget
        ' If the slide already finished, it is restarted; if it is still running, the next tick
        ' heads for the new point.
        If Not slideTimer.Enabled Then slideTimer.Start()
    End Sub


    Private Sub btnHideAll_Click(sender As Object, e As EventArgs) Handles btnHideAll.Click
        ' Starts fade-out at once, even when no life timer exists, because fadeOutTimer is always
        ' created.
        OnLifeEnd(sender, e)
    End Sub

    Private Sub picGoTo_Click(sender As Object, e As EventArgs) Handles btnGoTo.Click
        Try
            ' A Nothing list is treated like an empty one.
            Dim Cnt As Integer = If(cContactList Is Nothing, 0, cContactList.Count)
            Select Case Cnt
                Case 0
                    MessageBox.Show("No contact found.", "Phone PBX for Act!", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case 1
                    ' For a single match, it shows that contact. If Calls.CreateHistory is "TRUE",
                    ' it opens the history form using the "CALL RECEIVED" type among call history
                    ' types, compared case-insensitively, else the system Incoming type. The form
                    ' targets whatever contact is current after ShowContact.
                    ACTAPPFunctions.ShowContact(HostApplication, cContactList(0))
                    If PreferencesCalls.GetValue("Calls.CreateHistory") = "TRUE" Then
                        Dim hist As New HistoryType(SystemHistoryType.Incoming)
                        Dim actCall = HostFramework.Activities.GetActivityType(StandardActivityType.Call)
                        Dim hTypes = HostApplication.ActFramework.Histories.GetHistoryTypes(actCall)
                        For Each ht In hTypes
                            If ht.Name.ToUpper = "CALL RECEIVED" Then
                                hist = ht
                                Exit For
                            End If
                        Next
                        Dim chist As History = Nothing
                        Dim fHistory As New frmRecordHistoryLight(HostApplication, HostApplication.ActFramework, PreferencesImpact, hist, HostFramework.Contacts.GetContactAsContactList(HostApplication.ApplicationState.CurrentContact), Nothing, chist, "")
                        fHistory.Show(HostApplication)
                    End If

                ' With several matches, it switches Act! to list view and loads the whole matched
                ' list as the current lookup.
                Case Else
                    If HostApplication IsNot Nothing Then
                        HostApplication.UIContactManager.ShowListView()

                        Contacts.SetCurrentContactList(HostApplication, cContactList, New Act.UI.UILookupManager.SimpleContactQuery(Nothing, Act.UI.UILookupManager.SimpleContactQuery.ContactQueryType.All))
                    End If

            End Select

            ' Skipped for no match, because UpdateButtons indexes the first contact of the list.
            If Cnt > 0 Then UpdateButtons()
        Catch ex As Exception
            MessageBox.Show("Error going to contact: " & ex.Message, "I-Calendar", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Greys Go To when Act! already shows the first match, and greys Back when it shows the
    ''' contact captured at construction. It needs a non-empty list and a non-null cContact.
    ''' </summary>
    Private Sub UpdateButtons()
        ' DISABLE go to button
        If HostApplication.ApplicationState.CurrentContact.ID = cContactList(0).ID Then
            btnGoTo.Image = ImageList1.Images("Arrow_Goto_Grey.png")
            btnGoTo.Enabled = False
        Else
            btnGoTo.Image = ImageList1.Images("Arrow_Goto.png")
            btnGoTo.Enabled = True
        End If
        ' DISABLE Reverse button
        If HostApplication.ApplicationState.CurrentContact.ID = cContact.ID Then
            btnBack.Image = ImageList1.Images("Arrow_Back_Grey.png")
            btnBack.Enabled = False
        Else
            btnBack.Image = ImageList1.Images("Arrow_Back.png")
            btnBack.Enabled = True
        End If

    End Sub

    Private Sub picBack_Click(sender As Object, e As EventArgs) Handles btnBack.Click
        ' Returns Act! to the contact that was current when the toast was built.
        ACTAPPFunctions.ShowContact(HostApplication, cContact)
        UpdateButtons()
    End Sub

    Private Sub lnkEmail_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkEmail.LinkClicked
        ' Uses Act!'s email when available; otherwise the shell opens a mailto link with the
        ' default mail handler.
        If HostApplication.UIEmailManager.CanEmail = True Then
            Email.CreateEmailviaOutLook(lnkEmail.Text)
        Else
            System.Diagnostics.Process.Start("mailto:" & lnkEmail.Text)
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        RaiseEvent AboutClickOnToast(Me)
    End Sub

    Private Sub lnkOpps_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkOpps.LinkClicked
        ' Each link brings its list to the front of the shared area.
        lstOpps.BringToFront()
    End Sub

    Private Sub lnkAct_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkAct.LinkClicked
        lstAct.BringToFront()
    End Sub

    Private Sub lnkNotes_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkNotes.LinkClicked
        lstNotes.BringToFront()
    End Sub

    Private Sub lnkHist_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkHist.LinkClicked
        lstHist.BringToFront()
    End Sub

    Private Sub lblStatus_Click(sender As Object, e As EventArgs) Handles lblStatus.Click

    End Sub

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        ' The contact is created from the caller's name and number. The name is reordered by
        ' FlipFirstLast, and the phone is stored in the business phone field.
        Dim newc = HostFramework.Contacts.CreateContact
        newc.FullName = FlipFirstLast(info.CallerName)
        Dim phone As Object = info.CallerNumber
        phone = StripNonNumeric(phone)
        ' Drops a leading 1 from the digits, e.g. 15550102000 becomes 5550102000.
        If phone.StartsWith("1") Then phone = phone.Substring(1, phone.Length - 1)
        HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_PHONE").SetValue(newc, phone)
        newc.Update()
        ACTAPPFunctions.ShowContact(HostApplication, newc)
        ' After saving and showing the new contact, the toast fades out.
        OnLifeEnd(sender, e)
    End Sub
    ''' <summary>
    ''' With a comma, "Lee, Sam" becomes "Sam Lee"; without one, "Sam Lee" becomes "Lee Sam". Any
    ''' other part count, such as three words or two commas, returns the input unchanged.
    ''' </summary>
    Private Function FlipFirstLast(input As String) As String
        ' Check if input contains a comma to determine if it's in "lastname, firstname" format
        If input.Contains(",") Then
            Dim nameParts As String() = input.Split(","c)
            If nameParts.Length = 2 Then
                Dim lastName As String = nameParts(0).Trim()
                Dim firstName As String = nameParts(1).Trim()
                Console.WriteLine($"Flipped Name: {firstName} {lastName}")
                Return $"{firstName} {lastName}"
            Else
                Console.WriteLine("Invalid input format. Please use 'LastName, FirstName'.")
                Return input
            End If
        Else
            ' Assume the format is "firstname lastname" and flip it
            Dim nameParts As String() = input.Split(" "c)
            If nameParts.Length = 2 Then
                Dim firstName As String = nameParts(0).Trim()
                Dim lastName As String = nameParts(1).Trim()
                Console.WriteLine($"Flipped Name: {lastName}, {firstName}")
                Return $"{lastName} {firstName}"
            Else
                Console.WriteLine("Invalid input format. Please use 'FirstName LastName'.")
                Return input
            End If
        End If
    End Function

    ''' <summary>
    ''' Native call used by OnHandleCreated; its HRESULT result is ignored there.
    ''' </summary>
    <DllImport("dwmapi.dll", EntryPoint:="DwmSetWindowAttribute")>
    Private Shared Function DwmSetWindowAttribute(ByVal hWnd As IntPtr, ByVal dwAttribute As Integer,
                                                  ByRef pvAttribute As Integer, ByVal cbAttribute As Integer) As Integer
    End Function


End Class
