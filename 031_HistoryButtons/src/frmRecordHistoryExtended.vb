' Shows a form that logs a history entry against contacts in the host framework, with a start/stop
' timer that measures how long the entry should span. Load restores the window placement and timer
' settings from Preferences, fills the type, result, regarding and user lists, and seeds the
' contact list with the current contact. StartTime and TotalTimeSpan are shared by the play/stop
' toggle, the reset button and OK; each stop or OK adds the interval since StartTime to the total.
' AddHistoryToContact then writes a history that ends now and starts TotalTimeSpan earlier.
' Closing and Validating persist the window placement.
Imports Act.Framework.FrameworkExtensions

Public Class frmRecordHistoryExtended
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

#Region "Variables"
    ''' <summary>
    ''' Moment the current timer run began; it is reset on every start, so only the latest run is
    ''' measured from it.
    ''' </summary>
    Private StartTime As DateTime
    Public LastTimeSpan As TimeSpan = Nothing
    ''' <summary>
    ''' Accumulated timed duration across all stop/start runs, used as the history's length; Nothing
    ''' on a value type is TimeSpan.Zero.
    ''' </summary>
    Public TotalTimeSpan As TimeSpan = Nothing
    Public RunningTotalSpan As TimeSpan = Nothing
    Public RunningTotalSpanRounded As TimeSpan = Nothing
    ''' <summary>
    ''' Rounding and threshold settings are read from Preferences by SetTimerPreferences and keep
    ''' their default of zero when a key is empty.
    ''' </summary>
    Public numRoundTime As Integer
    Public numThres1 As Integer
    Public numThres2 As Integer
    Public numThres3 As Integer
    ''' <summary>
    ''' Defaults used until SetTimerPreferences finds a stored ARGB value for the matching key.
    ''' </summary>
    Public Thres1Color As System.Drawing.Color = Color.White
    Public Thres2Color As System.Drawing.Color = Color.LightYellow
    Public Thres3Color As System.Drawing.Color = Color.Tomato
    ''' <summary>
    ''' Replaced by a fresh editor in Load, which is the instance docked into Panel1 and read for
    ''' the history text.
    ''' </summary>
    Friend ursRTFEditor As New Gallanex.Common.Utilities.ursRTFEditor
#End Region

    ''' <summary>
    ''' Contacts the history will be attached to; starts as the current contact and is replaced by
    ''' the contact picker.
    ''' </summary>
    Private Property cContactList() As Act.Framework.Contacts.ContactList
#Region "Init"
    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    Private Preferences As Preferences
    Private HistoryType As Act.Framework.Histories.HistoryType

    ''' <summary>
    ''' HistoryType may be Nothing, in which case Load restores the last used activity type index
    ''' instead of matching a type.
    ''' </summary>
    Public Sub New( _
        ByVal HostApplication As Act.UI.ActApplication, _
        ByVal HostFramework As Act.Framework.ActFramework, _
        ByVal Preferences As Preferences, _
        ByVal HistoryType As Act.Framework.Histories.HistoryType)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.Preferences = Preferences
        Me.HistoryType = HistoryType
    End Sub

    ''' <summary>
    ''' Window placement is restored only when an X value was stored, and the saved top-left is
    ''' applied only if some screen contains it, so a form saved on a detached monitor opens at its
    ''' default location. Stored strings are converted to numbers implicitly.
    ''' </summary>
    Private Sub frmHistoryTimer_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load

        Try

            If Me.Preferences.GetValue("Frm." & Me.Name & ".X") <> String.Empty Then
                Me.Size = New System.Drawing.Size(Me.Preferences.GetValue("Frm." & Me.Name & ".Width"), Me.Preferences.GetValue("Frm." & Me.Name & ".Height"))
                Dim toppoint As New System.Drawing.Point(Me.Preferences.GetValue("Frm." & Me.Name & ".X"), Me.Preferences.GetValue("Frm." & Me.Name & ".Y"))
                For Each currentScreen As Windows.Forms.Screen In System.Windows.Forms.Screen.AllScreens
                    If currentScreen.Bounds.Contains(toppoint) Then Me.Location = toppoint : Exit For
                Next
                If Me.Preferences.GetValue("Frm." & Me.Name & ".Maximized") = "TRUE" Then Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
            End If
        Catch ex As Exception

        End Try

        Try
            ' The list is fetched twice: once to keep as the attach target and once to build the
            ' display text.
            Me.cContactList = HostFramework.Contacts.GetContactAsContactList(HostApplication.ApplicationState.CurrentContact)
            Me.txtAttachedContacts.Text = AttachedToText(HostFramework.Contacts.GetContactAsContactList(HostApplication.ApplicationState.CurrentContact))
            ' SelectedIndex 1 is a fallback that the matching loop or the stored index below may
            ' override; any failure in that selection is swallowed so loading continues.
            cboTypes.DataSource = HostFramework.Activities.GetActivityTypes(False)
            cboTypes.SelectedIndex = 1
            Try
                If HistoryType IsNot Nothing Then
                    For Each CurrentActivityType As Act.Framework.Activities.ActivityType In cboTypes.Items
                        If CurrentActivityType.Name = HistoryType.ActivityTypeName Then
                            cboTypes.SelectedItem = CurrentActivityType
                            cboTypes.SelectedItem = HistoryType
                            Exit For
                        End If
                    Next
                Else
                    cboTypes.SelectedIndex = Me.Preferences.GetValue("Types.SelectedIndex")
                End If
            Catch ex As Exception
            End Try
            cboResults.DisplayMember = "Name"
            ' Results depend on the chosen activity type, so this must follow the type selection
            ' above.
            cboResults.DataSource = HostFramework.Histories.GetHistoryTypes(cboTypes.SelectedItem)
            If Not HistoryType Is Nothing Then cboResults.SelectedItem = HistoryType
            cboRegarding.DataSource = HostFramework.Activities.GetRegardingPicklist(cboTypes.SelectedItem).Items
            cboRegarding.SelectedItem = -1
            cboRegarding.SelectedText = ""
            cboRegarding.Text = ""
            CalcboDate.Value = Now.Date
            CalcboTime.Value = Now
            cboUsers.DataSource = HostFramework.Activities.GetAvailUsers()
            cboRegarding.SelectedText = ""
            cboRegarding.Text = ""
            ' OK adds the time since StartTime while the timer runs; with AutoRunTimer the
            ' run starts here.
            Me.StartTime = DateTime.Now

            ' With AutoRunTimer the timer starts immediately and the controls take their running
            ' layout; otherwise they take the stopped layout with Reset enabled, matching the two
            ' branches of UiBtnPlay_Click.
            If Me.Preferences.GetValue("AutoRunTimer") = "TRUE" Then
                Timer1.Start()
                Me.UiBtnPlay.Visible = True
                Me.UiBtnStop.Visible = False
                Me.cboDuration.Enabled = True
                Me.cboDurationValue.Enabled = False
                Me.StartTime = DateTime.Now
                UiBtnReset.Enabled = False
            Else
                Me.UiBtnPlay.Visible = False
                Me.UiBtnStop.Visible = True
                Me.cboDuration.Enabled = False
                Me.cboDurationValue.Enabled = True
                Me.UiBtnReset.Enabled = True
            End If

            ' Runs after the timer state is decided, because the duration items differ between
            ' running and stopped.
            SetTimerPopupItems()
            SetTimerPreferences()
        Catch ex As Exception
        End Try
        ' The editor is created here, after the try block, so it is added to Panel1 even if list
        ' loading failed.
        ursRTFEditor = New Gallanex.Common.Utilities.ursRTFEditor
        ursRTFEditor.Dock = DockStyle.Fill
        Panel1.Controls.Add(ursRTFEditor)
        ' Attached only now so the SelectedIndex changes made during loading do not refill
        ' cboResults and cboRegarding a second time; Closing removes it.
        AddHandler Me.cboTypes.SelectedIndexChanged, AddressOf cboTypes_SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Saves window placement whenever the form raises Validating, not only when it closes.
    ''' </summary>
    Private Sub frmDisposed(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Validating
        Me.SaveSettings()
    End Sub

    ''' <summary>
    ''' Detaches the handlers added in Load and UiBtnPlay_Click before saving settings.
    ''' </summary>
    Friend Sub FormClosing(ByVal sender As Object, _
        ByVal e As System.ComponentModel.CancelEventArgs) _
        Handles Me.Closing

        RemoveHandler Me.cboTypes.SelectedIndexChanged, AddressOf cboTypes_SelectedIndexChanged
        RemoveHandler Me.cboDurationValue.SelectedIndexChanged, AddressOf cboDurationValue_SelectedIndexChanged
        RemoveHandler Me.cboDurationValue.SelectedIndexChanged, AddressOf cboDurationValue_SelectedIndexChanged
        Me.SaveSettings()

    End Sub

    ''' <summary>
    ''' In Normal state the form's own bounds are stored with Maximized FALSE; in any other state,
    ''' including Minimized, the bounds of the screen holding the form are stored with Maximized
    ''' TRUE, which Load turns back into a maximized window. Errors are swallowed.
    ''' </summary>
    Public Sub SaveSettings()
        Try

            If Me.WindowState = System.Windows.Forms.FormWindowState.Normal Then
                Me.Preferences.SetValue("Frm." & Me.Name & ".X", Me.Location.X.ToString)
                Me.Preferences.SetValue("Frm." & Me.Name & ".Y", Me.Location.Y.ToString)
                Me.Preferences.SetValue("Frm." & Me.Name & ".Width", Me.Size.Width.ToString)
                Me.Preferences.SetValue("Frm." & Me.Name & ".Height", Me.Size.Height.ToString)
                Me.Preferences.SetValue("Frm." & Me.Name & ".Maximized", "FALSE")
            Else
                Me.Preferences.SetValue("Frm." & Me.Name & ".X", System.Windows.Forms.Screen.FromControl(Me).Bounds.Location.X.ToString)
                Me.Preferences.SetValue("Frm." & Me.Name & ".Y", System.Windows.Forms.Screen.FromControl(Me).Bounds.Location.Y.ToString)
                Me.Preferences.SetValue("Frm." & Me.Name & ".Width", System.Windows.Forms.Screen.FromControl(Me).Bounds.Size.Width.ToString)
                Me.Preferences.SetValue("Frm." & Me.Name & ".Height", System.Windows.Forms.Screen.FromControl(Me).Bounds.Size.Height.ToString)
                Me.Preferences.SetValue("Frm." & Me.Name & ".Maximized", "TRUE")
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Each key is applied only when stored; colors are stored as ARGB integers. One exception
    ''' skips all later keys, leaving them at their previous values, and is logged.
    ''' </summary>
    Private Sub SetTimerPreferences()
        Try

            If Me.Preferences.GetValue("RoundTimer") <> String.Empty Then
                Me.numRoundTime = Me.Preferences.GetValue("RoundTimer")
            End If

            If Me.Preferences.GetValue("Thres1Time") <> String.Empty Then
                Me.numThres1 = Me.Preferences.GetValue("Thres1Time")
            End If

            If Me.Preferences.GetValue("Thres2Time") <> String.Empty Then
                Me.numThres2 = Me.Preferences.GetValue("Thres2Time")
            End If

            If Me.Preferences.GetValue("Thres3Time") <> String.Empty Then
                Me.numThres3 = Me.Preferences.GetValue("Thres3Time")
            End If

            If Me.Preferences.GetValue("Thres1Color") <> String.Empty Then
                Me.Thres1Color = Color.FromArgb(CInt(Me.Preferences.GetValue("Thres1Color")))
            End If

            If Me.Preferences.GetValue("Thres2Color") <> String.Empty Then
                Me.Thres2Color = Color.FromArgb(CInt(Me.Preferences.GetValue("Thres2Color")))
            End If

            If Me.Preferences.GetValue("Thres3Color") <> String.Empty Then
                Me.Thres3Color = Color.FromArgb(CInt(Me.Preferences.GetValue("Thres3Color")))
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "SetPreferences")
        End Try
    End Sub

    ''' <summary>
    ''' The item list follows the timer state: while running it offers 19 relative adjustments (+
    ''' and - steps with a blank separator), while stopped 9 absolute durations, so it must be
    ''' rebuilt after every start or stop.
    ''' </summary>
    Private Sub SetTimerPopupItems()
        cboDuration.Items.Clear()
        If Timer1.Enabled = True Then
            cboDuration.Items.AddRange(New Object() {"+ 5 Minutes", "+ 10 Minutes", "+ 15 Minutes", _
            "+ 30 Minutes", "+ 45 Minutes", "+ 1 Hour", "+ 2 Hours", _
            "+ 3 Hours", "+ 4 Hours", "", "- 5 Minutes", "- 10 Minutes", _
            "- 15 Minutes", "- 30 Minutes", "- 45 Minutes", "- 1 Hour", _
            "- 2 Hours", "- 3 Hours", "- 4 Hours"})
        Else
            cboDuration.Items.AddRange(New Object() {"5 Minutes", "10 Minutes", "15 Minutes", _
            "30 Minutes", "45 Minutes", "1 Hour", "2 Hours", _
            "3 Hours", "4 Hours"})
        End If
    End Sub

    ''' <summary>
    ''' Builds and saves one history from the form's fields; returns False and logs on any exception
    ''' so the caller keeps the form open.
    ''' </summary>
    Public Function AddHistoryToContact() As Boolean
        Try
            Dim YourTextRegarding As String = String.Empty
            Dim YourTextIn As String = String.Empty
            Dim YourTextNotes As String = String.Empty
            Dim YourTextAttachments As String = String.Empty
            YourTextRegarding = cboRegarding.Text
            YourTextIn = ursRTFEditor.TextRTF
            YourTextAttachments = txtAttachments.Text
            Dim strFilename As String = ""
            ' The attachment's display name is the text after the last backslash; a path with no
            ' backslash leaves it empty.
            If txtAttachments.Text.LastIndexOf("\") <> -1 Then strFilename = txtAttachments.Text.Substring(txtAttachments.Text.LastIndexOf("\") + 1)
            Dim att As Act.Framework.SupplementalFiles.Attachment = Nothing
            ' A path that does not name an existing file is ignored and the history is created
            ' without an attachment.
            If (System.IO.File.Exists(YourTextAttachments)) = True Then
                att = HostFramework.SupplementalFileManager.CreateAttachment(Act.Framework.SupplementalFiles.AttachmentMate.History, YourTextAttachments, strFilename, False)

            End If
            ' The history ends now and starts TotalTimeSpan earlier; for example 25 minutes on the
            ' timer gives a start 25 minutes before now, and a zero total gives equal start and
            ' end.
            Dim myHistory As Act.Framework.Histories.History = HostFramework.Histories.CreateHistory(Me.cContactList, Guid.Empty, DirectCast(cboResults.SelectedItem, Act.Framework.Histories.HistoryType), False, DateTime.Now.AddMilliseconds(-Me.TotalTimeSpan.TotalMilliseconds), DateTime.Now, YourTextRegarding, YourTextIn, att)
            myHistory.Update()
            Return True
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "AddHistoryToContact")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Stops the timer and clears both spans to zero, returning the controls to the stopped layout
    ''' with Reset disabled until the next stop.
    ''' </summary>
    Private Sub UiBtnReset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UiBtnReset.Click
        Me.Timer1.Stop()
        LastTimeSpan = Nothing
        TotalTimeSpan = Nothing
        Me.cboDuration.Text = "00:00:00"
        Me.cboDurationValue.Text = " "
        Me.UiBtnPlay.Visible = False
        Me.UiBtnStop.Visible = True
        Me.UiBtnReset.Enabled = False
    End Sub
    Private Sub UiBtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Refills results and regarding for the newly chosen activity type; the sender is read
    ''' late-bound, and failures are swallowed.
    ''' </summary>
    Private Sub cboTypes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            cboResults.DataSource = HostFramework.Histories.GetHistoryTypes(CType(sender.SelectedItem, Act.Framework.Activities.ActivityType))
            cboRegarding.DataSource = HostFramework.Activities.GetRegardingPicklist(CType(sender.SelectedItem, Act.Framework.Activities.ActivityType)).Items
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "Forms UI"

    ''' <summary>
    ''' Has no Handles clause; when wired, it stores the AutoRunTimer flag that Load checks to start
    ''' timing on open.
    ''' </summary>
    Private Sub UiChkStartTimerAuto_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Preferences.SetValue("AutoRunTimer", IIf(sender.checked = True, "TRUE", "FALSE"))
    End Sub

    ''' <summary>
    ''' Only stores the chosen path; the file is read when the history is saved.
    ''' </summary>
    Private Sub UibtnAttach_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UibtnAttach.Click
        Dim ofdAttachment As New Windows.Forms.OpenFileDialog
        ofdAttachment.DefaultExt = "*.*"
        ofdAttachment.InitialDirectory = System.Windows.Forms.Application.StartupPath
        ofdAttachment.Filter = "All Files| *.*"
        ofdAttachment.Title = "Attachment"
        If ofdAttachment.ShowDialog(Me) = DialogResult.OK Then
            txtAttachments.Text = ofdAttachment.FileName
        End If
    End Sub

    ''' <summary>
    ''' Produces "Last, First [Company]" per contact joined with "; "; the comma is written even
    ''' when names are missing, and a company adds the bracket part. An exception is logged and the
    ''' text built so far is returned.
    ''' </summary>
    Public Function AttachedToText(ByVal cContactList As Act.Framework.Contacts.ContactList) As String
        Dim sText As String = String.Empty
        Try
            Dim cContact As Act.Framework.Contacts.Contact
            For Each cContact In cContactList
                If sText <> String.Empty Then sText = sText & "; "
                If cContact.LastName <> Nothing Then sText = sText & cContact.LastName.ToString.Trim
                sText = sText & ", "
                If cContact.FirstName <> Nothing Then sText = sText & cContact.FirstName.ToString.Trim
                If cContact.Company <> Nothing Then
                    sText = sText & " [" & cContact.Company.ToString.Trim & "]"
                Else
                End If
            Next
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "AttachedToText")
        End Try
        Return sText
    End Function

    ''' <summary>
    ''' Opens the settings dialog modally, then re-reads the timer preferences so changes apply to
    ''' this open form.
    ''' </summary>
    Private Sub UiBtnSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnSettings.Click
        Dim fs As New frmHistoryTimerSettings(HostApplication, HostFramework, Preferences)
        fs.ShowDialog(HostApplication)
        fs.Dispose()
        Me.SetTimerPreferences()
    End Sub

    Private Sub UibtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UibtnOK.Click
        ' This must run before AddHistoryToContact, which reads TotalTimeSpan. While the timer
        ' runs, it adds the interval since StartTime to the total.
        If Timer1.Enabled Then Me.TotalTimeSpan = Me.TotalTimeSpan.Add(DateTime.Now.Subtract(Me.StartTime))
        ' On success the type index is saved for Load to restore next time; on failure the form
        ' stays open.
        If AddHistoryToContact() = True Then
            Me.Preferences.SetValue("Types.SelectedIndex", CStr(Me.cboTypes.SelectedIndex))
            Me.Close()
        End If
    End Sub

#End Region

#Region "Timer"

    ''' <summary>
    ''' Handles both Play and Stop, toggling on Timer1.Enabled. Stopping adds the run to
    ''' TotalTimeSpan: start 10:00, stop 10:20 adds 20 minutes; restarting at 10:30 resets
    ''' StartTime, and OK at 10:35 adds 5 more for a 25-minute total.
    ''' </summary>
    Private Sub UiBtnPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnPlay.Click, UiBtnStop.Click
        If Timer1.Enabled = True Then
            Timer1.Stop()
            Me.UiBtnPlay.Visible = False
            Me.UiBtnStop.Visible = True
            Me.cboDuration.Enabled = False
            Me.cboDurationValue.Enabled = True
            ' The duration value handler is active only while the timer is stopped, when that list
            ' is enabled.
            AddHandler cboDurationValue.SelectedIndexChanged, AddressOf cboDurationValue_SelectedIndexChanged
            Me.TotalTimeSpan = Me.TotalTimeSpan.Add(DateTime.Now.Subtract(Me.StartTime))
            Me.UiBtnReset.Enabled = True
        Else
            Me.StartTime = DateTime.Now
            Timer1.Start()
            Me.UiBtnPlay.Visible = True
            Me.UiBtnStop.Visible = False
            Me.cboDuration.Enabled = True
            Me.cboDurationValue.Enabled = False
            RemoveHandler cboDurationValue.SelectedIndexChanged, AddressOf cboDurationValue_SelectedIndexChanged
            Me.UiBtnReset.Enabled = False
        End If
        SetTimerPopupItems()
    End Sub

    Public Sub btn_Click(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

#End Region

#Region "Sending"

    ''' <summary>
    ''' Opens the contact picker sorted by last then first name with the current list preselected,
    ''' requiring at least one selection. Cancel keeps the list; the display text is refreshed
    ''' either way.
    ''' </summary>
    Private Sub txtAttachedTo_ButtonClick()
        Try
            Dim LastName = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.LASTNAME", True)
            Dim FirstName = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.FIRSTNAME", True)
            Dim sortCriterias As Act.Shared.Collections.SortCriteria() = {New Act.Shared.Collections.SortCriteria(LastName, System.ComponentModel.ListSortDirection.Ascending), New Act.Shared.Collections.SortCriteria(FirstName, System.ComponentModel.ListSortDirection.Ascending)}
            Dim dlgContactPicker As New Act.UI.Contacts.ContactPickerDialog(HostApplication, HostFramework.Contacts.GetContacts(sortCriterias), Me.cContactList)
            dlgContactPicker.SelectedContactRequired = True
            If dlgContactPicker.ShowDialog() = DialogResult.OK Then
                Me.cContactList = dlgContactPicker.SelectedContacts
            End If
            Me.txtAttachedContacts.Text = AttachedToText(Me.cContactList)
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "txtContact_ButtonClick")
        End Try
    End Sub
    ''' <summary>
    ''' Both contact buttons open the same picker.
    ''' </summary>
    Private Sub UiBbtnContacts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBbtnContacts.Click
        txtAttachedTo_ButtonClick()
    End Sub

    Private Sub uiBtnContactPicker_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnContactPicker.Click
        txtAttachedTo_ButtonClick()
    End Sub

    Private Sub UiBtnAssociatedWith_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnAssociatedWith.Click

    End Sub
#End Region

End Class
