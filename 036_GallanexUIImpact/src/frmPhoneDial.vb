' Lets the user time a contact activity and save it as a history on the host framework's current
' contact. Load restores window geometry from Preferences, binds activity types, results,
' regarding items and users from the framework, and may start Timer1 at once. The play/stop button
' adds each finished interval to TotalTimeSpan, and OK adds any running interval before
' AddHistoryToContact writes the history, whose end is its start plus that span. Window geometry
' and timer settings are read from and written back to the Preferences object given to the
' constructor.
Imports System.ComponentModel
Imports System.Threading
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.Histories
Imports Act.Framework.Contacts
Imports Act.Framework.SupplementalFiles
Imports Act.Shared.Collections
Imports System.IO

Public Class frmPhoneDial

    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal Preferences As Gallanex.Common.Classes.Preferences_Impact)

        InitializeComponent()

        'Store the hosted ticket with active host settings, etc.
        Me.HostApplication = HostApplication
        'Store the framework to be able to use it all over the control
        Me.HostFramework = HostFramework
        Me.Preferences = Preferences

        ' The Timer1 and cboDuration handlers are attached here instead of with Handles clauses;
        ' the cboTypes handler is attached only at the end of Load.
        AddHandler Timer1.Tick, AddressOf Timer1_Tick
        AddHandler cboDuration.SelectedIndexChanged, AddressOf cboDuration_SelectedIndexChanged
    End Sub

#Region " private variable "

    ''' <summary>
    ''' Start of the interval now being timed; it is reset whenever the timer starts and when OK
    ''' adds a running interval.
    ''' </summary>
    Dim StartTime As Date
    Public LastTimeSpan As New TimeSpan
    ''' <summary>
    ''' Sum of all finished timing intervals, used as the saved history's duration.
    ''' </summary>
    Public TotalTimeSpan As New TimeSpan
    Public RunningTotalSpan As New TimeSpan
    Public RunningTotalSpanRounded As New TimeSpan

    ''' <summary>
    ''' Rounding and threshold values are filled by SetTimerPreferences and stay 0 when no
    ''' preference is stored.
    ''' </summary>
    Public numRoundTime As Integer
    Public numThres1 As Integer
    Public numThres2 As Integer
    Public numThres3 As Integer
    ''' <summary>
    ''' Default threshold colors, replaced by stored ARGB integers from Preferences when present.
    ''' </summary>
    Public Thres1Color As Color = Color.White
    Public Thres2Color As Color = Color.LightYellow
    Public Thres3Color As Color = Color.Tomato

    Friend ursRTFEditor As New Gallanex.Common.Utilities.ursRTFEditor
    Private cContactList As ContactList
    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    Private Preferences As Gallanex.Common.Classes.Preferences_Impact

#End Region

#Region " Form Events "
    Private Sub frmHistoryTimer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' The saved X key marks that geometry was stored; a value that CInt cannot convert
            ' falls into the empty Catch and leaves the default size and position.
            If Preferences.GetValue("Frm." & Me.Name & ".X") <> String.Empty Then
                Me.Size = New Size(CInt(Preferences.GetValue("Frm." & Me.Name & ".Width")), CInt(Preferences.GetValue("Frm." & Me.Name & ".Height")))
                Dim locSaved As New System.Drawing.Point(CInt(Preferences.GetValue("Frm." & Me.Name & ".X")), CInt(Preferences.GetValue("Frm." & Me.Name & ".Y")))
                ' The saved location is used only if some current screen contains it, so a
                ' position on a monitor that is no longer attached is ignored.
                For Each cScreen As System.Windows.Forms.Screen In System.Windows.Forms.Screen.AllScreens
                    If cScreen.Bounds.Contains(locSaved) Then
                        Me.Location = locSaved
                        Exit For
                    End If
                Next
                If Preferences.GetValue("Frm." & Me.Name & ".Maximized") = "TRUE" Then Me.WindowState = FormWindowState.Maximized
            End If
        Catch eX As Exception
            'do nothing
        End Try

        Try
            ' Wraps the host's current contact in a ContactList for CreateHistory and the contact
            ' picker; on failure the error is logged and the list stays Nothing.
            cContactList = HostFramework.Contacts.GetContactAsContactList(HostApplication.ApplicationState.CurrentContact)
            txtAttachedTo.Text = AttachedToText(HostApplication.ApplicationState.CurrentContact)
        Catch eX As Exception
            Gallanex.Common.Utilities.LogError.Write(eX, "frmHistoryTimer_Load")
        End Try

        Try
            'ActivityTypes
            cboTypes.DataSource = HostFramework.Activities.GetActivityTypes(False)
            'HistoryTypes
            cboResults.DisplayMember = "Name"
            ' Results and regarding items depend on the selected activity type, so cboTypes must
            ' be bound before these two lists.
            cboResults.DataSource = HostFramework.Histories.GetHistoryTypes(CType(cboTypes.SelectedItem, ActivityType))
            'Regarding picklists
            cboRegarding.DataSource = HostFramework.Activities.GetRegardingPicklist(CType(cboTypes.SelectedItem, ActivityType)).Items
            cboRegarding.SelectedItem = -1
            cboRegarding.SelectedText = ""
            cboRegarding.Text = ""

            'Date for history
            CalcboDate.Value = Now.Date
            ' Both pickers start at now; AddHistoryToContact takes only the date from CalcboDate
            ' and only the time of day from CalcboTime.
            CalcboTime.Value = Now

            'Add users
            cboUsers.DataSource = HostFramework.Activities.GetAvailUsers()
            cboRegarding.SelectedText = ""
            cboRegarding.Text = ""

            'Init start time
            StartTime = DateTime.Now

            'Check if timer is running at start
            If Preferences.GetValue("AutoRunTimer") = "TRUE" Then
                ' Running state: the Play button is shown, relative duration edits are enabled and
                ' reset is disabled.
                Timer1.Start()
                Me.UiBtnPlay.Visible = True
                Me.UiBtnStop.Visible = False
                Me.cboDuration.Enabled = True
                Me.cboDurationValue.Enabled = False
                StartTime = DateTime.Now
                Me.UiBtnReset.Enabled = False
            Else
                ' Stopped state: the Stop button is shown, fixed duration values are enabled and
                ' reset is allowed.
                Me.UiBtnPlay.Visible = False
                Me.UiBtnStop.Visible = True
                Me.cboDuration.Enabled = False
                Me.cboDurationValue.Enabled = True
                Me.UiBtnReset.Enabled = True
            End If

            'Set combo box popup items
            SetTimerPopupItems()
            'Set preferences
            SetTimerPreferences()

        Catch eX As Exception
            Gallanex.Common.Utilities.LogError.Write(eX, "frmHistoryTimer_Load")
        End Try

        ursRTFEditor = New Gallanex.Common.Utilities.ursRTFEditor
        ursRTFEditor.Dock = DockStyle.Fill
        Panel1.Controls.Add(ursRTFEditor)
        ' Attached after the first binding, so the DataSource assignments above do not trigger a
        ' second rebind.
        AddHandler cboTypes.SelectedIndexChanged, AddressOf cboTypes_SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Validating and Closing both save the window geometry.
    ''' </summary>
    Private Sub frmDisposed(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Validating
        SaveSettings()
    End Sub

    Friend Sub FormClosing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        SaveSettings()
    End Sub

    Public Sub SaveSettings()
        Try
            ' In Normal state the form's own bounds are stored.
            If Me.WindowState = FormWindowState.Normal Then
                Preferences.SetValue("Frm." & Me.Name & ".X", CStr(Me.Location.X))
                Preferences.SetValue("Frm." & Me.Name & ".Y", CStr(Me.Location.Y))
                Preferences.SetValue("Frm." & Me.Name & ".Width", CStr(Me.Size.Width))
                Preferences.SetValue("Frm." & Me.Name & ".Height", CStr(Me.Size.Height))
                Preferences.SetValue("Frm." & Me.Name & ".Maximized", "FALSE")
            Else
                ' In any other state the bounds of the screen holding the form are stored together
                ' with Maximized TRUE, which Load uses to maximize again.
                Preferences.SetValue("Frm." & Me.Name & ".X", CStr(System.Windows.Forms.Screen.FromControl(Me).Bounds.Location.X))
                Preferences.SetValue("Frm." & Me.Name & ".Y", CStr(System.Windows.Forms.Screen.FromControl(Me).Bounds.Location.Y))
                Preferences.SetValue("Frm." & Me.Name & ".Width", CStr(System.Windows.Forms.Screen.FromControl(Me).Bounds.Size.Width))
                Preferences.SetValue("Frm." & Me.Name & ".Height", CStr(System.Windows.Forms.Screen.FromControl(Me).Bounds.Size.Height))
                Preferences.SetValue("Frm." & Me.Name & ".Maximized", "TRUE")
            End If
        Catch eX As Exception
            'do nothing
        End Try
    End Sub

#End Region

#Region " Private functions "

    Private Sub SetTimerPreferences()
        Try
            ' An empty value keeps the current default; a value that CInt rejects throws, is
            ' logged, and skips every setting after it.
            If Preferences.GetValue("RoundTimer") <> String.Empty Then numRoundTime = CInt(Preferences.GetValue("RoundTimer"))
            If Preferences.GetValue("Thres1Time") <> String.Empty Then numThres1 = CInt(Preferences.GetValue("Thres1Time"))
            If Preferences.GetValue("Thres2Time") <> String.Empty Then numThres2 = CInt(Preferences.GetValue("Thres2Time"))
            If Preferences.GetValue("Thres3Time") <> String.Empty Then numThres3 = CInt(Preferences.GetValue("Thres3Time"))

            ' Colors are stored as ARGB integers, so -1 gives opaque white.
            If Preferences.GetValue("Thres1Color") <> String.Empty Then Thres1Color = Color.FromArgb(CInt(Preferences.GetValue("Thres1Color")))
            If Preferences.GetValue("Thres2Color") <> String.Empty Then Thres2Color = Color.FromArgb(CInt(Preferences.GetValue("Thres2Color")))
            If Preferences.GetValue("Thres3Color") <> String.Empty Then Thres3Color = Color.FromArgb(CInt(Preferences.GetValue("Thres3Color")))

        Catch eX As Exception
            Gallanex.Common.Utilities.LogError.Write(eX, "SetPreferences")
        End Try
    End Sub

    Private Sub SetTimerPopupItems()
        Me.cboDuration.Items.Clear()
        ' While timing, the list offers plus and minus changes split by a blank entry; while
        ' stopped it offers absolute durations.
        If Timer1.Enabled Then
            Me.cboDuration.Items.AddRange(New Object() {"+ 5 Minutes", "+ 10 Minutes", "+ 15 Minutes", "+ 30 Minutes", "+ 45 Minutes", "+ 1 Hour", "+ 2 Hours", "+ 3 Hours", "+ 4 Hours", "", "- 5 Minutes", "- 10 Minutes", "- 15 Minutes", "- 30 Minutes", "- 45 Minutes", "- 1 Hour", "- 2 Hours", "- 3 Hours", "- 4 Hours"})
        Else
            Me.cboDuration.Items.AddRange(New Object() {"5 Minutes", "10 Minutes", "15 Minutes", "30 Minutes", "45 Minutes", "1 Hour", "2 Hours", "3 Hours", "4 Hours"})
        End If
    End Sub


    'Save new history if valid history config
    Public Function AddHistoryToContact() As Boolean
        Try

            Dim sRegarding As String = String.Empty
            Dim sDetails As String = String.Empty
            Dim sResults As String = String.Empty
            Dim sAttachments As String = String.Empty

            sRegarding = cboRegarding.Text
            sDetails = ursRTFEditor.TextRTF
            sAttachments = txtAttachments.Text

            Dim sAttachmentName As String = ""
            ' The attachment name is the text after the last backslash, so C:\docs\call.txt gives
            ' call.txt; a path with no backslash gives an empty name.
            If txtAttachments.Text.LastIndexOf("\") <> -1 Then sAttachmentName = txtAttachments.Text.Substring(txtAttachments.Text.LastIndexOf("\") + 1)

            Dim cAttachment As Attachment = Nothing
            ' An attachment is created only if the path is an existing file; otherwise Nothing is
            ' passed to CreateHistory.
            If IO.File.Exists(sAttachments) Then cAttachment = HostFramework.SupplementalFileManager.CreateAttachment(AttachmentMate.ContactHistory, sAttachments, sAttachmentName, False)

            ' Start is the chosen date and time; end adds the timed duration.
            Dim dStart As DateTime = CDate(CalcboDate.Value).Date.Add(CDate(CalcboTime.Value).TimeOfDay)
            ' With the time picker at 14:30 and TotalTimeSpan at 7 minutes, the history runs from
            ' 14:30 to 14:37 on the chosen date.
            Dim newHist As History = HostFramework.Histories.CreateHistory(cContactList, Guid.Empty, CType(Me.cboResults.SelectedItem, HistoryType), False, dStart, dStart.Add(TotalTimeSpan), sRegarding, sDetails, cAttachment)
            newHist.Update()
            Return True

        Catch eX As Exception
            Gallanex.Common.Utilities.LogError.Write(eX, "AddHistoryToContact")
            ' Returning False keeps the form open, because UibtnOK_Click closes it only on True.
            Return False
        End Try

    End Function
#End Region

    ''' <summary>
    ''' Stops timing and clears the accumulated spans, leaving the form in the stopped state with
    ''' reset disabled.
    ''' </summary>
    Private Sub UiBtnReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnReset.Click
        Me.Timer1.Stop()
        Me.LastTimeSpan = New TimeSpan
        Me.TotalTimeSpan = New TimeSpan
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
    ''' Rebinds results and regarding items for the newly chosen activity type; any error is
    ''' swallowed and the old lists stay.
    ''' </summary>
    Private Sub cboTypes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            'HistoryTypes
            cboResults.DataSource = HostFramework.Histories.GetHistoryTypes(CType(sender.SelectedItem, ActivityType))
            'Regarding picklists
            cboRegarding.DataSource = HostFramework.Activities.GetRegardingPicklist(CType(sender.SelectedItem, ActivityType)).Items
        Catch eX As Exception
        End Try
    End Sub

    Private Sub UiChkStartTimerAuto_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' IIf returns Object, so CStr turns the chosen TRUE or FALSE string back into text for
        ' Preferences.
        Preferences.SetValue("AutoRunTimer", CStr(IIf(sender.checked = True, "TRUE", "FALSE")))
    End Sub

    Private Sub UibtnAttach_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UibtnAttach.Click
        Dim oFileDialog As New OpenFileDialog
        oFileDialog.DefaultExt = "*.*"
        ' The dialog opens in the application's startup folder, and the chosen full path is placed
        ' in txtAttachments.
        oFileDialog.InitialDirectory = Application.StartupPath
        oFileDialog.Filter = "Help Files|*.chm|All Files| *.*"
        oFileDialog.Title = "Attachment"
        If oFileDialog.ShowDialog(Me) = DialogResult.OK Then txtAttachments.Text = oFileDialog.FileName
    End Sub

    Public Function AttachedToText(ByVal cContact As Act.Framework.Contacts.Contact) As String
        Dim sValue As String = String.Empty
        ' Comparing a string with Nothing treats an empty string as Nothing, so empty fields are
        ' skipped; when LastName is set, the contact's ToString text is used, not the LastName
        ' field.
        If cContact.LastName <> Nothing Then sValue += cContact.ToString.Trim

        ' The separator is always added, so a contact with only first name Ann and no company
        ' gives " , Ann [ ]".
        sValue += " , "

        If cContact.FirstName <> Nothing Then sValue += cContact.FirstName.ToString.Trim

        If cContact.Company <> Nothing Then
            sValue += " [" & cContact.Company.ToString.Trim & "]"
        Else
            sValue += " [ ]"
        End If
        Return sValue
    End Function

    Private Sub UiBtnSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnSettings.Click
        ' The settings dialog is modal; preferences are reloaded after it closes so new thresholds
        ' and colors take effect.
        Dim dlgNew As New frmHistoryTimerSettings(Me.HostApplication, Me.HostFramework, Me.Preferences)
        dlgNew.ShowDialog(Me.HostApplication)
        dlgNew.Dispose()
        SetTimerPreferences()
    End Sub

    Private Sub UibtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UibtnOK.Click
        If Timer1.Enabled Then
            ' Adds the running interval before saving; with a start at 10:00, a stop at 10:05, a
            ' restart at 10:10 and OK at 10:12, TotalTimeSpan is 7 minutes. StartTime is reset so
            ' a failed save and a later OK do not count the same time twice.
            TotalTimeSpan = TotalTimeSpan.Add(DateTime.Now.Subtract(StartTime))
            StartTime = DateTime.Now
        End If
        'Save after close form when ok button click
        If AddHistoryToContact() Then Me.Close()
    End Sub

    Private Sub UiBtnPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnPlay.Click, UiBtnStop.Click
        ' One handler serves both buttons and toggles on Timer1.Enabled; stopping adds the
        ' finished interval to TotalTimeSpan.
        If Timer1.Enabled Then
            Me.Timer1.Stop()
            Me.UiBtnPlay.Visible = False
            Me.UiBtnStop.Visible = True
            Me.cboDuration.Enabled = False
            Me.cboDurationValue.Enabled = True

            ' The fixed duration list reacts to selection only while stopped; starting removes
            ' this handler again.
            AddHandler Me.cboDurationValue.SelectedIndexChanged, AddressOf cboDurationValue_SelectedIndexChanged

            TotalTimeSpan = TotalTimeSpan.Add(DateTime.Now.Subtract(StartTime))
            Me.UiBtnReset.Enabled = True
        Else
            StartTime = System.DateTime.Now
            Timer1.Start()
            Me.UiBtnPlay.Visible = True
            Me.UiBtnStop.Visible = False
            Me.cboDuration.Enabled = True
            Me.cboDurationValue.Enabled = False

            RemoveHandler Me.cboDurationValue.SelectedIndexChanged, AddressOf cboDurationValue_SelectedIndexChanged

            Me.UiBtnReset.Enabled = False
        End If
        ' Refreshes the duration list, since its items depend on whether the timer is now running.
        SetTimerPopupItems()
    End Sub

    Private Sub txtAttachedTo_ButtonClick() Handles txtAttachedTo.ButtonClick
        Try
            Dim scLastName As ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.LASTNAME", True)
            Dim scFirstName As ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.FIRSTNAME", True)
            Dim criteria As SortCriteria() = New SortCriteria() {New SortCriteria(scLastName, ListSortDirection.Ascending), New SortCriteria(scFirstName, ListSortDirection.Ascending)}

            ' The picker lists all contacts sorted by last name and then first name, with the
            ' current list preselected, and requires a selection before OK.
            Dim ctlContactPicket As Act.UI.Contacts.ContactPickerDialog = New Act.UI.Contacts.ContactPickerDialog(HostApplication, HostFramework.Contacts.GetContacts(criteria), cContactList)
            ctlContactPicket.SelectedContactRequired = True
            If ctlContactPicket.ShowDialog() = DialogResult.OK Then
                cContactList = ctlContactPicket.SelectedContacts
            End If
            ctlContactPicket.Dispose()

            ' On Cancel the previous list is kept, and the text always shows the first contact in
            ' the list.
            txtAttachedTo.Text = AttachedToText(cContactList.Item(0))

        Catch eX As Exception
            Gallanex.Common.Utilities.LogError.Write(eX, "txtContact_ButtonClick")
        End Try
    End Sub
End Class
