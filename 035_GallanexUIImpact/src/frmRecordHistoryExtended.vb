' Dialog that records a history entry for the host's contacts, with a stopwatch that measures how
' long the activity took. Load restores the saved window geometry and fills the type, result,
' regarding and user lists from the host framework. It also attaches the current contact and may
' start the timer at once. The play/stop toggle adds each running segment to TotalTimeSpan, and OK
' adds the live segment before AddHistoryToContact writes a history whose start is backdated by
' that total. Window geometry, the chosen type index and the auto-run flag persist through the
' shared Preferences object, and SaveSettings runs on both Validating and Closing.
Option Explicit On

Public Class frmRecordHistoryExtended

#Region "VARIABLES"
    ''' <summary>
    ''' Start of the current running segment; it is reset on each timer start and read when the
    ''' timer stops or OK is pressed.
    ''' </summary>
    Private StartTime As Date
    Public LastTimeSpan As New TimeSpan
    ''' <summary>
    ''' Sum of finished timer segments; the history start is backdated by this span, and reset sets
    ''' it back to zero.
    ''' </summary>
    Public TotalTimeSpan As New TimeSpan
    Public RunningTotalSpan As New TimeSpan
    Public RunningTotalSpanRounded As New TimeSpan
    ''' <summary>
    ''' The rounding and threshold numbers stay at zero, and the colors at these defaults, unless
    ''' SetTimerPreferences finds a non-empty stored value.
    ''' </summary>
    Public numRoundTime As Integer
    Public numThres1 As Integer
    Public numThres2 As Integer
    Public numThres3 As Integer
    Public Thres1Color As Color = Color.White
    Public Thres2Color As Color = Color.LightYellow
    Public Thres3Color As Color = Color.Tomato
#End Region
#Region "HTML Editor Variable Declaration"
    ''' <summary>
    ''' Load replaces this instance with a new one docked into Panel1, and AddHistoryToContact reads
    ''' its RTF text as the history details.
    ''' </summary>
    Friend ursRTFEditor As New Gallanex.Common.Classes.CustomControls.RichTextBoxGallanex
#End Region
#Region "HOST Variable Declaration"
    Private _cContactList As Act.Framework.Contacts.ContactList
    Private HistoryType As Act.Framework.Histories.HistoryType
    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    Private Preferences As Gallanex.Common.Classes.Preferences_Impact
#End Region

    ''' <summary>
    ''' Keeps the host objects for later calls. The Timer1 and cboDuration handlers are wired here,
    ''' while the cboTypes handler waits until Load has finished filling the lists.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal Preferences As Gallanex.Common.Classes.Preferences_Impact, ByVal HistoryType As Act.Framework.Histories.HistoryType)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.Preferences = Preferences
        Me.HistoryType = HistoryType

        AddHandler Timer1.Tick, AddressOf Timer1_Tick
        AddHandler cboDuration.SelectedIndexChanged, AddressOf cboDuration_SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Contacts the new history is attached to: set to the current contact on load and replaced by
    ''' the picker dialog's selection.
    ''' </summary>
    Private Property cContactList() As Act.Framework.Contacts.ContactList
        Get
            Return _cContactList
        End Get
        Set(ByVal value As Act.Framework.Contacts.ContactList)
            _cContactList = value
        End Set
    End Property

    Private Sub frmHistoryTimer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Geometry is restored only when an X value was saved. The size always applies, but
            ' the saved location is used only if some screen contains it, so a point on a
            ' disconnected monitor leaves the default position. Bad stored values throw and are
            ' ignored by the empty catch.
            If Preferences.GetValue("Frm." & Me.Name & ".X") <> String.Empty Then
                Me.Size = New Size(Preferences.GetValue("Frm." & Me.Name & ".Width"), Preferences.GetValue("Frm." & Me.Name & ".Height"))
                Dim savedPoint As New Point(Preferences.GetValue("Frm." & Me.Name & ".X"), Preferences.GetValue("Frm." & Me.Name & ".Y"))
                For Each scr As System.Windows.Forms.Screen In System.Windows.Forms.Screen.AllScreens
                    If scr.Bounds.Contains(savedPoint) Then
                        Me.Location = savedPoint
                        Exit For
                    End If
                Next
                If Preferences.GetValue("Frm." & Me.Name & ".Maximized") = "TRUE" Then
                    Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
                End If
            End If
        Catch ex As Exception

        End Try

        Try

            cContactList = Me.HostFramework.Contacts.GetContactAsContactList(Me.HostApplication.ApplicationState.CurrentContact)

            Me.txtAttachedContacts.Text = AttachedToText(Me.HostFramework.Contacts.GetContactAsContactList(Me.HostApplication.ApplicationState.CurrentContact))
            cboTypes.DataSource = Me.HostFramework.Activities.GetActivityTypes(False)
            cboTypes.SelectedIndex = 1
            Try
                ' With a given history type, the activity type whose name matches is selected.
                ' Otherwise the index saved by the last successful OK is used, and an invalid or
                ' empty value is ignored by the catch.
                If HistoryType IsNot Nothing Then
                    For Each HT As Act.Framework.Activities.ActivityType In cboTypes.Items
                        If HT.Name = HistoryType.ActivityTypeName Then
                            cboTypes.SelectedItem = HT
                            cboTypes.SelectedItem = HistoryType
                            Exit For
                        End If
                    Next
                Else
                    cboTypes.SelectedIndex = Preferences.GetValue("Types.SelectedIndex")
                End If
            Catch ex As Exception

            End Try

            cboResults.DisplayMember = "Name"
            ' Result types depend on the selected activity type, so this must follow the type
            ' selection above.
            cboResults.DataSource = Me.HostFramework.Histories.GetHistoryTypes(cboTypes.SelectedItem)
            If HistoryType IsNot Nothing Then
                cboResults.SelectedItem = HistoryType
            End If
            cboRegarding.DataSource = Me.HostFramework.Activities.GetRegardingPicklist(cboTypes.SelectedItem).Items
            cboRegarding.SelectedItem = -1
            cboRegarding.SelectedText = ""
            cboRegarding.Text = ""
            Me.CalcboDate.Value = Now.Date
            Me.CalcboTime.Value = Now
            Me.cboUsers.DataSource = Me.HostFramework.Activities.GetAvailUsers
            cboRegarding.SelectedText = ""
            cboRegarding.Text = ""
            StartTime = Date.Now
            ' With AutoRunTimer TRUE the stopwatch starts immediately: the adjustment list is
            ' enabled, and the fixed-value list and reset are disabled. Otherwise the opposite set
            ' is enabled.
            If Preferences.GetValue("AutoRunTimer") = "TRUE" Then
                Timer1.Start()
                UiBtnPlay.Visible = True
                UiBtnStop.Visible = False
                cboDuration.Enabled = True
                cboDurationValue.Enabled = False
                StartTime = Date.Now
                UiBtnReset.Enabled = False
            Else
                UiBtnPlay.Visible = False
                UiBtnStop.Visible = True
                cboDuration.Enabled = False
                cboDurationValue.Enabled = True
                UiBtnReset.Enabled = True
            End If
            ' Called after the timer state is set, since the popup items depend on Timer1.Enabled.
            SetTimerPopupItems()
            SetTimerPreferences()
        Catch ex As Exception
        End Try

        ursRTFEditor = New Gallanex.Common.Classes.CustomControls.RichTextBoxGallanex
        ursRTFEditor.Dock = DockStyle.Fill
        Panel1.Controls.Add(ursRTFEditor)

        ' Attached only now so that the selections made while loading do not re-query the result
        ' and regarding lists.
        AddHandler cboTypes.SelectedIndexChanged, AddressOf cboTypes_SelectedIndexChanged

    End Sub
    ''' <summary>
    ''' Saves the window geometry whenever the form validates, as well as when it closes.
    ''' </summary>
    Private Sub frmDisposed(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Validating
        SaveSettings()
    End Sub
    ''' <summary>
    ''' Detaches the handlers added at runtime before saving settings.
    ''' </summary>
    Friend Sub FormClosing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        RemoveHandler cboTypes.SelectedIndexChanged, AddressOf cboTypes_SelectedIndexChanged
        RemoveHandler cboDurationValue.SelectedIndexChanged, AddressOf cboDurationValue_SelectedIndexChanged
        RemoveHandler cboDurationValue.SelectedIndexChanged, AddressOf cboDurationValue_SelectedIndexChanged
        SaveSettings()
    End Sub
    Public Sub SaveSettings()
        Try
            ' In any state other than Normal, including minimized, the bounds of the screen
            ' holding the form are stored and Maximized is set TRUE. The next load then reopens
            ' maximized on that screen.
            If Me.WindowState = FormWindowState.Normal Then
                Preferences.SetValue("Frm." & Me.Name & ".X", Me.Location.X.ToString)
                Preferences.SetValue("Frm." & Me.Name & ".Y", Me.Location.Y.ToString)
                Preferences.SetValue("Frm." & Me.Name & ".Width", Me.Size.Width.ToString)
                Preferences.SetValue("Frm." & Me.Name & ".Height", Me.Size.Height.ToString)
                Preferences.SetValue("Frm." & Me.Name & ".Maximized", "FALSE")
            Else
                Preferences.SetValue("Frm." & Me.Name & ".X", Screen.FromControl(Me).Bounds.Location.X.ToString)
                Preferences.SetValue("Frm." & Me.Name & ".Y", Screen.FromControl(Me).Bounds.Location.Y.ToString)
                Preferences.SetValue("Frm." & Me.Name & ".Width", Screen.FromControl(Me).Bounds.Size.Width.ToString)
                Preferences.SetValue("Frm." & Me.Name & ".Height", Screen.FromControl(Me).Bounds.Size.Height.ToString)
                Preferences.SetValue("Frm." & Me.Name & ".Maximized", "TRUE")
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Each setting is overwritten only when its stored string is non-empty. Numbers and ARGB
    ''' colors are converted from the stored strings implicitly, and a conversion failure is logged
    ''' and stops the remaining reads. This runs on load and again after the settings dialog closes.
    ''' </summary>
    Private Sub SetTimerPreferences()
        Try
            If Preferences.GetValue("RoundTimer") <> String.Empty Then
                numRoundTime = Preferences.GetValue("RoundTimer")
            End If
            If Preferences.GetValue("Thres1Time") <> String.Empty Then
                numThres1 = Preferences.GetValue("Thres1Time")
            End If
            If Preferences.GetValue("Thres2Time") <> String.Empty Then
                numThres2 = Preferences.GetValue("Thres2Time")
            End If
            If Preferences.GetValue("Thres3Time") <> String.Empty Then
                numThres3 = Preferences.GetValue("Thres3Time")
            End If
            If Preferences.GetValue("Thres1Color") <> String.Empty Then
                Thres1Color = Color.FromArgb(Preferences.GetValue("Thres1Color"))
            End If
            If Preferences.GetValue("Thres2Color") <> String.Empty Then
                Thres2Color = Color.FromArgb(Preferences.GetValue("Thres2Color"))
            End If
            If Preferences.GetValue("Thres3Color") <> String.Empty Then
                Thres3Color = Color.FromArgb(Preferences.GetValue("Thres3Color"))
            End If
        Catch ex As Exception
            Common.Utilities.LogError.Write(ex, "SetPreferences")
        End Try
    End Sub
    ''' <summary>
    ''' While the timer runs, the list offers signed adjustments, with a blank entry separating
    ''' additions from subtractions. When stopped, it offers absolute durations.
    ''' </summary>
    Private Sub SetTimerPopupItems()
        cboDuration.Items.Clear()
        If Timer1.Enabled = True Then
            cboDuration.Items.AddRange(New Object() {"+ 5 Minutes", "+ 10 Minutes", "+ 15 Minutes", "+ 30 Minutes", "+ 45 Minutes", "+ 1 Hour", "+ 2 Hours", "+ 3 Hours", "+ 4 Hours", "", "- 5 Minutes", "- 10 Minutes", "- 15 Minutes", "- 30 Minutes", "- 45 Minutes", "- 1 Hour", "- 2 Hours", "- 3 Hours", "- 4 Hours"})
        Else
            cboDuration.Items.AddRange(New Object() {"5 Minutes", "10 Minutes", "15 Minutes", "30 Minutes", "45 Minutes", "1 Hour", "2 Hours", "3 Hours", "4 Hours"})
        End If
    End Sub
    ''' <summary>
    ''' Builds and saves the history from the form's fields. Any failure is logged and returns
    ''' False, so the caller keeps the form open.
    ''' </summary>
    Public Function AddHistoryToContact() As Boolean
        Try
            Dim strDetails As String = String.Empty
            Dim strHTML As String = String.Empty
            Dim strIcon As String = String.Empty
            Dim strRegardingText As String = String.Empty
            strRegardingText = Me.cboRegarding.Text
            strHTML = Me.ursRTFEditor.TextRTF
            strIcon = Me.txtAttachments.Text
            Dim filename As String = ""
            ' The attachment name is the text after the last backslash; a path without one yields
            ' an empty name.
            If txtAttachments.Text.LastIndexOf("\") <> -1 Then
                filename = Me.txtAttachments.Text.Substring(Me.txtAttachments.Text.LastIndexOf("\") + 1)
            End If
            Dim attachment As Act.Framework.SupplementalFiles.Attachment = Nothing
            ' An attachment is created only if the path names an existing file; otherwise the
            ' history is saved without one.
            If System.IO.File.Exists(strIcon) Then
                attachment = Me.HostFramework.SupplementalFileManager.CreateAttachment(CType(2, Act.Framework.SupplementalFiles.AttachmentMate), strIcon, filename, False)
            End If
            ' Start is now minus the accumulated total, and end is now. With 25 minutes recorded
            ' and OK pressed at 10:30, the history spans 10:05 to 10:30.
            Dim newHistory As Act.Framework.Histories.History = Me.HostFramework.Histories.CreateHistory(Me.cContactList, Guid.Empty, CType(Me.cboResults.SelectedItem, Act.Framework.Histories.HistoryType), False, Date.Now.AddMilliseconds(-Me.TotalTimeSpan.TotalMilliseconds), DateTime.Now, strRegardingText, strHTML, attachment)
            newHistory.Update()
            Return True
        Catch ex As Exception
            Common.Utilities.LogError.Write(ex, "AddHistoryToContact")
            Return False
        End Try

    End Function


    Private Sub UiBtnReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnReset.Click
        ' Left at its default value, so both spans become zero.
        Dim strTimeSpan As System.TimeSpan
        Timer1.Stop()
        LastTimeSpan = strTimeSpan
        TotalTimeSpan = strTimeSpan
        cboDuration.Text = "00:00:00"
        cboDurationValue.Text = " "
        UiBtnPlay.Visible = False
        UiBtnStop.Visible = True
        UiBtnReset.Enabled = False
    End Sub
    Private Sub UiBtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnCancel.Click
        Me.Close()

    End Sub
    Private Sub cboTypes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Results and regarding items are re-read for the newly selected activity type; a
            ' failure leaves the previous lists in place.
            cboResults.DataSource = Me.HostFramework.Histories.GetHistoryTypes(sender.SelectedItem)
            cboRegarding.DataSource = Me.HostFramework.Activities.GetRegardingPicklist(sender.SelectedItem).Items
        Catch ex As Exception

        End Try

    End Sub

    Private Sub UiChkStartTimerAuto_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Stored as TRUE or FALSE, the flag Load checks to decide whether to start the timer on
        ' the next opening.
        Preferences.SetValue("AutoRunTimer", IIf(sender.checked = True, "TRUE", "FALSE"))

    End Sub


    Private Sub UibtnAttach_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UibtnAttach.Click
        ' The chosen path goes into txtAttachments, which AddHistoryToContact checks for an
        ' existing file.
        Dim FileDialog As New System.Windows.Forms.OpenFileDialog()
        FileDialog.DefaultExt = "*.*"
        FileDialog.InitialDirectory = System.Windows.Forms.Application.StartupPath
        FileDialog.Filter = "All Files| *.*"
        FileDialog.Title = "Attachment"
        If FileDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            txtAttachments.Text = FileDialog.FileName
        End If
    End Sub


    ''' <summary>
    ''' Formats each contact as "Last, First [Company]" and joins them with "; ". The comma is added
    ''' even without a last name, and the company part only when one is present. An exception is
    ''' logged, and the text built so far is returned.
    ''' </summary>
    Public Function AttachedToText(ByVal cContactList As Act.Framework.Contacts.ContactList) As String

        Dim attachedTo As String = String.Empty

        Try

            For Each contact As Act.Framework.Contacts.Contact In cContactList

                If attachedTo <> String.Empty Then
                    attachedTo &= "; "
                End If

                If contact.LastName <> Nothing Then
                    attachedTo &= contact.LastName.ToString.Trim
                End If
                attachedTo &= ", "
                If contact.FirstName <> Nothing Then
                    attachedTo &= contact.FirstName.ToString.Trim
                End If

                If contact.Company <> Nothing Then
                    attachedTo &= " [" & contact.Company.ToString.Trim & "]"
                End If

            Next
        Catch ex As Exception
            Common.Utilities.LogError.Write(ex, "AttachedToText")
        End Try

        Return attachedTo
    End Function


    Private Sub UiBtnSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnSettings.Click

        ' The settings dialog is modal. Once it is disposed, the timer preferences are re-read so
        ' changes apply at once.
        Dim frm As New frmHistoryTimerSettings(HostApplication, HostFramework, Preferences)

        frm.ShowDialog(HostApplication)
        frm.Dispose()
        SetTimerPreferences()

    End Sub

    Private Sub UibtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UibtnOK.Click
        Dim moreTimeSpan2 As System.TimeSpan
        ' While the timer runs, this adds the segment since the last StartTime, so the running
        ' interval is counted in the history duration.
        If Timer1.Enabled = True Then
            moreTimeSpan2 = Date.Now.Subtract(StartTime)
            TotalTimeSpan = TotalTimeSpan.Add(moreTimeSpan2)
        End If
        ' Only a successful save records the type index for the next opening and closes the form;
        ' on failure the dialog stays open with its data.
        If AddHistoryToContact() Then
            Preferences.SetValue("Types.SelectedIndex", cboTypes.SelectedIndex)
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Handles both buttons as one toggle. Stopping adds the segment since StartTime to the total
    ''' and enables cboDurationValue along with its handler; starting resets StartTime and removes
    ''' that handler. For example, running 10:00 to 10:12, stopping, then running from 10:20 and
    ''' pressing OK at 10:25 gives 17 minutes.
    ''' </summary>
    Private Sub UiBtnPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnPlay.Click, UiBtnStop.Click

        If Timer1.Enabled = True Then
            Dim moreTimeSpan2 As System.TimeSpan
            Timer1.Stop()
            UiBtnPlay.Visible = False
            UiBtnStop.Visible = True
            cboDuration.Enabled = False
            cboDurationValue.Enabled = True
            AddHandler cboDurationValue.SelectedIndexChanged, AddressOf cboDurationValue_SelectedIndexChanged
            moreTimeSpan2 = Date.Now.Subtract(StartTime)

            TotalTimeSpan = TotalTimeSpan.Add(moreTimeSpan2)
            UiBtnReset.Enabled = True
        Else
            StartTime = Date.Now
            Timer1.Start()
            UiBtnPlay.Visible = True
            UiBtnStop.Visible = False
            cboDuration.Enabled = True
            cboDurationValue.Enabled = False
            RemoveHandler cboDurationValue.SelectedIndexChanged, AddressOf cboDurationValue_SelectedIndexChanged
            UiBtnReset.Enabled = False
        End If
        ' Refreshes the duration list to match the new timer state.
        SetTimerPopupItems()
    End Sub

    Public Sub btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub

    Private Sub txtAttachedTo_ButtonClick()
        Try
            'Display contact selection dialog
            Dim contactLastNameFieldDesc As Act.Framework.Contacts.ContactFieldDescriptor = Me.HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.LASTNAME", True)
            Dim contactFirstNameFieldDesc As Act.Framework.Contacts.ContactFieldDescriptor = Me.HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.FIRSTNAME", True)
            ' Contacts are offered sorted by last name, then by first name.
            Dim sortCriteria() As Act.Shared.Collections.SortCriteria = {New Act.Shared.Collections.SortCriteria(contactLastNameFieldDesc, System.ComponentModel.ListSortDirection.Ascending), New Act.Shared.Collections.SortCriteria(contactFirstNameFieldDesc, System.ComponentModel.ListSortDirection.Ascending)}

            ' The current list is passed in as the preselection, and at least one contact must be
            ' chosen. On cancel the list is kept, but the attached-to text is refreshed either
            ' way.
            Dim contactPickerDialog As New Act.UI.Contacts.ContactPickerDialog(Me.HostApplication, Me.HostFramework.Contacts.GetContacts(sortCriteria), Me.cContactList)
            contactPickerDialog.SelectedContactRequired = True
            If contactPickerDialog.ShowDialog = Windows.Forms.DialogResult.OK Then

                Me.cContactList = contactPickerDialog.SelectedContacts

            End If

            'Update attached to control
            Me.txtAttachedContacts.Text = AttachedToText(Me.cContactList)

        Catch ex As Exception
            Common.Utilities.LogError.Write(ex, "txtContact_ButtonClick")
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

End Class
