' Provides a dialog for logging a timed history entry against the current contact or company, with
' an optional stopwatch to measure its duration. The constructor stores the host objects and calls
' LoadPreferences, which restores window placement, fills the picklists from the framework, sets
' the timer mode and reads the timer settings. Play/Stop, the two OK buttons and Reset share
' StartTime and TotalTimeSpan: each stop, and each OK while Timer1 is enabled, adds Now minus
' StartTime to the total. The OK buttons then call AddHistoryToContact or AddHistoryToCompany,
' which build the history from the form fields, and the form closes only when these return True.
' Window placement is written back to Preferences on validating and on closing.
Imports Gallanex.Common.Classes.Views
Imports Gallanex.Common.Views.MainView
Imports Gallanex.Common.Utilities
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Shared.Collections
Imports Act.Framework.Contacts
Imports Act.Framework.SupplementalFiles
Imports Act.Framework.Histories
Imports Gallanex.Common.Classes.CustomControls
Imports Act.Framework.Companies
Imports Act.Framework.Groups

''' <summary>
''' Form Used for Contact or Company History timers
''' </summary>
Partial Public Class frmRecordHistory

    ''' <summary>
    ''' LoadPreferences and the save methods use these without null checks, so the constructor must
    ''' receive real instances.
    ''' </summary>
    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    Private Preferences As Gallanex.Common.Classes.Preferences_Impact
    ''' <summary>
    ''' Non-null only when an existing history was passed in; the save functions then call Update on
    ''' it instead of creating a new one.
    ''' </summary>
    Private History As Act.Framework.Histories.History
    ''' <summary>
    ''' Stays True unless the constructor receives a history; it selects the create path in
    ''' AddHistoryToContact and AddHistoryToCompany.
    ''' </summary>
    Private lAddingNew As Boolean = True

    ''' <summary>
    ''' Start of the current running segment; set at load and each time the timer starts, and
    ''' subtracted from Now when the timer stops or OK is pressed.
    ''' </summary>
    Private StartTime As Date

    Public LastTimeSpan As TimeSpan = New TimeSpan() 'Get duration of last start/stop
    ''' <summary>
    ''' Sum of completed running segments, used as the history duration; e.g. running 10:00 to
    ''' 10:12, then 10:20 until OK at 10:25, gives 17 minutes.
    ''' </summary>
    Public TotalTimeSpan As TimeSpan = New TimeSpan() 'Get Total duration since reset
    Public RunningTotalSpan As TimeSpan = New TimeSpan() 'Running Time
    Public RunningTotalSpanRounded As TimeSpan = New TimeSpan() 'Running Time Rounded

    ''' <summary>
    ''' Rounding step and the three threshold times; they stay zero until SetTimerPreferences finds
    ''' a saved value.
    ''' </summary>
    Public numRoundTime As Integer
    Public numThres1 As Integer
    Public numThres2 As Integer
    Public numThres3 As Integer

    ''' <summary>
    ''' Defaults used when no threshold color is saved; SetTimerPreferences replaces them from
    ''' stored ARGB integers.
    ''' </summary>
    Public Thres1Color As System.Drawing.Color = Color.White
    Public Thres2Color As System.Drawing.Color = Color.LightYellow
    Public Thres3Color As System.Drawing.Color = Color.Tomato

    ''' <summary>
    ''' LoadPreferences replaces this with a new instance before docking it into Panel1, so the save
    ''' methods read the docked editor's text.
    ''' </summary>
    Friend ursRTFEditor As New Gallanex.Common.Utilities.ursRTFEditor

    ''' <summary>
    ''' Filled from the application's current contact and company at load; the contact list is
    ''' replaced when the user picks contacts via the Attached To button, and both lists go to
    ''' CreateHistory.
    ''' </summary>
    Private cContactList As Act.Framework.Contacts.ContactList
    Private cCompanyList As Act.Framework.Companies.CompanyList

    ''' <summary>
    '''  New Contact
    ''' </summary>
    Public Sub New(HostApplication As Act.UI.ActApplication, HostFramework As Act.Framework.ActFramework, Preferences As Gallanex.Common.Classes.Preferences_Impact, History As Act.Framework.Histories.History)
        ' InitializeComponent must run before LoadPreferences because LoadPreferences writes to
        ' the designer controls; a passed history switches the form to edit mode.
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.Preferences = Preferences
        Me.History = History

        Call Me.LoadPreferences()
        If Me.History IsNot Nothing Then
            lAddingNew = False
            Call Me.PopulateHistory()
        End If
    End Sub
    ''' <summary>
    ''' Populate history if passed in
    ''' </summary>
    Private Sub PopulateHistory()
        ' In edit mode only a warning is shown here; the fields are not filled from the passed
        ' history.
        Try

            MessageBox.Show("Not implimented at this time.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Catch ex As Exception
            LogError.Write(ex, "PopulateHistory")
        End Try
    End Sub

    ''' <summary>
    ''' Load Preferences from XML settings file
    ''' </summary>
    Private Sub LoadPreferences()
        Try
            ' Size and position are restored only if a saved X exists, and the saved point is
            ' applied only when it lies on a currently attached screen, so a form saved on a
            ' detached monitor keeps its default location. A value CInt cannot convert throws and
            ' skips the rest of this block.
            If Preferences.GetValue("Frm." & Name & ".X") <> String.Empty Then
                Size = New System.Drawing.Size(CInt(Preferences.GetValue("Frm." & Name & ".Width")), CInt(Preferences.GetValue("Frm." & Name & ".Height")))
                Dim cPoint As New System.Drawing.Point(CInt(Preferences.GetValue("Frm." & Name & ".X")), CInt(Preferences.GetValue("Frm." & Name & ".Y")))
                For Each crtScreen As System.Windows.Forms.Screen In System.Windows.Forms.Screen.AllScreens
                    If crtScreen.Bounds.Contains(cPoint) Then
                        Me.Location = cPoint
                        Exit For
                    End If
                Next
                If Preferences.GetValue("Frm." & Name & ".Maximized") = "TRUE" Then
                    WindowState = FormWindowState.Maximized
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "LoadPreferences:FormPosition")
        End Try

        ' The contact and company lists reflect the records current in the application when the
        ' dialog opens.
        Try
            'Load Company/Contact/Phone
            cContactList = HostFramework.Contacts.GetContactAsContactList(HostApplication.ApplicationState.CurrentContact)
            cCompanyList = HostFramework.Companies.GetCompanyAsCompanyList(HostApplication.ApplicationState.CurrentCompany)

            Me.txtAttachedTo.Text = AttachedToText(HostApplication.ApplicationState.CurrentContact)

            'Load Picklists 
            Me.cboTypes.DataSource = HostFramework.Activities.GetActivityTypes(False)

            ' Results and Regarding depend on the selected activity type, so they are bound only
            ' after cboTypes has its data and a selection.
            Me.cboResults.DisplayMember = "Name"
            Me.cboResults.DataSource = HostFramework.Histories.GetHistoryTypes(cboTypes.SelectedItem)
            Me.cboRegarding.DataSource = HostFramework.Activities.GetRegardingPicklist(cboTypes.SelectedItem).Items
            ' Clears Regarding so the field starts empty rather than on a picklist entry.
            Me.cboRegarding.SelectedItem = -1
            Me.cboRegarding.SelectedText = ""
            Me.cboRegarding.Text = ""

            ' Date and time pickers default to now; AddHistoryToContact joins their date part and
            ' time of day into the history start.
            Me.CalcboDate.Value = Now.Date
            Me.CalcboTime.Value = Now

            Me.cboUsers.DataSource = HostFramework.Activities.GetAvailUsers()

            Me.cboRegarding.SelectedText = ""
            Me.cboRegarding.Text = ""

            ' An auto-run timer counts from dialog load: while the timer runs, both OK handlers
            ' add Now minus StartTime to TotalTimeSpan.
            StartTime = System.DateTime.Now

            'Set Timer Mode
            If Preferences.GetValue("AutoRunTimer") = "TRUE" Then
                ' Auto-run mode starts the stopwatch at once and shows the running layout: offset
                ' list enabled, manual value disabled, Reset disabled. The duration list built
                ' below depends on Timer1.Enabled, so it must be built after this start.
                Me.Timer1.Start()

                Me.UiBtnPlay.Visible = True
                Me.UiBtnStop.Visible = False
                Me.cboDuration.Enabled = True
                Me.cboDurationValue.Enabled = False
                StartTime = System.DateTime.Now

                Me.UiBtnReset.Enabled = False
            Else

                ' Manual mode leaves the timer stopped so the user sets the duration directly;
                ' Reset stays enabled.
                Me.UiBtnPlay.Visible = False
                Me.UiBtnStop.Visible = True
                Me.cboDuration.Enabled = False
                Me.cboDurationValue.Enabled = True
                Me.UiBtnReset.Enabled = True

            End If

            ''Set Timer Menu
            Call SetTimerPopupItems()
            ' SetTimerPreferences has its own error handling, so a bad stored value there does not
            ' abort the rest of loading.
            Call SetTimerPreferences()

        Catch ex As Exception
            LogError.Write(ex, "LoadPreferences")
        End Try

        'Load rtf savenote Control save note textbox
        Me.ursRTFEditor = New Gallanex.Common.Utilities.ursRTFEditor
        ' The editor is created and docked outside the try blocks, so the notes area appears even
        ' if loading the picklists failed.
        Me.ursRTFEditor.Dock = DockStyle.Fill

        Panel1.Controls.Add(ursRTFEditor)
        ' Attached only after the load-time binding of cboTypes, so that first selection does not
        ' re-query the picklists; later type changes do.
        AddHandler cboTypes.SelectedIndexChanged, AddressOf Me.cboTypes_SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Placement is saved on Validating as well as on Closing; SaveSettings writes the same keys
    ''' each time, so repeated calls just rewrite them.
    ''' </summary>
    Private Sub frmDisposed(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Validating
        Call SaveSettings()
    End Sub

    Friend Sub FormClosing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Call SaveSettings()
    End Sub

    ''' <summary>
    ''' In the Normal state the form's own bounds are stored; in any other state, minimized
    ''' included, the bounds of the screen holding the form are stored with Maximized set to TRUE,
    ''' which LoadPreferences uses to reopen maximized. Errors are ignored.
    ''' </summary>
    Public Sub SaveSettings()
        Try
            If Me.WindowState = FormWindowState.Normal Then
                Preferences.SetValue("Frm." & Name & ".X", CStr(Me.Location.X))
                Preferences.SetValue("Frm." & Name & ".Y", CStr(Me.Location.Y))
                Preferences.SetValue("Frm." & Name & ".Width", CStr(Me.Size.Width))
                Preferences.SetValue("Frm." & Name & ".Height", CStr(Me.Size.Height))
                Preferences.SetValue("Frm." & Name & ".Maximized", "FALSE")
            Else
                Preferences.SetValue("Frm." & Name & ".X", CStr(Screen.FromControl(Me).Bounds.Location.X))
                Preferences.SetValue("Frm." & Name & ".Y", CStr(Screen.FromControl(Me).Bounds.Location.Y))
                Preferences.SetValue("Frm." & Name & ".Width", CStr(Screen.FromControl(Me).Bounds.Size.Width))
                Preferences.SetValue("Frm." & Name & ".Height", CStr(Screen.FromControl(Me).Bounds.Size.Height))
                Preferences.SetValue("Frm." & Name & ".Maximized", "TRUE")
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Each key overrides its field only when a value is saved; colors are stored as ARGB integers.
    ''' A value CInt cannot convert throws, and the keys after it keep their current values.
    ''' </summary>
    Private Sub SetTimerPreferences()
        Try

            If Preferences.GetValue("RoundTimer") <> String.Empty Then
                Me.numRoundTime = CInt(Preferences.GetValue("RoundTimer"))
            End If
            If Preferences.GetValue("Thres1Time") <> String.Empty Then
                Me.numThres1 = CInt(Preferences.GetValue("Thres1Time"))
            End If
            If Preferences.GetValue("Thres2Time") <> String.Empty Then
                Me.numThres2 = CInt(Preferences.GetValue("Thres2Time"))
            End If
            If Preferences.GetValue("Thres3Time") <> String.Empty Then
                Me.numThres3 = CInt(Preferences.GetValue("Thres3Time"))
            End If

            If Preferences.GetValue("Thres1Color") <> String.Empty Then
                Me.Thres1Color = System.Drawing.Color.FromArgb(CInt(Preferences.GetValue("Thres1Color")))
            End If
            If Preferences.GetValue("Thres2Color") <> String.Empty Then
                Me.Thres2Color = System.Drawing.Color.FromArgb(CInt(Preferences.GetValue("Thres2Color")))
            End If
            If Preferences.GetValue("Thres3Color") <> String.Empty Then
                Me.Thres3Color = System.Drawing.Color.FromArgb(CInt(Preferences.GetValue("Thres3Color")))
            End If

        Catch ex As Exception
            LogError.Write(ex, "SetPreferences")
        End Try
    End Sub

    ''' <summary>
    ''' Running timer: signed offsets for adjusting elapsed time, with a blank entry separating
    ''' additions from subtractions. Stopped timer: plain durations to choose outright. The list is
    ''' rebuilt whenever Timer1 changes state.
    ''' </summary>
    Private Sub SetTimerPopupItems()
        Me.cboDuration.Items.Clear()
        If Timer1.Enabled Then
            Me.cboDuration.Items.AddRange(New Object() {"+ 5 Minutes", _
                                                   "+ 10 Minutes", _
                                                   "+ 15 Minutes", _
                                                   "+ 30 Minutes", _
                                                   "+ 45 Minutes", _
                                                   "+ 1 Hour", _
                                                   "+ 2 Hours", _
                                                   "+ 3 Hours", _
                                                   "+ 4 Hours", _
                                                   "", _
                                                   "- 5 Minutes", _
                                                   "- 10 Minutes", _
                                                   "- 15 Minutes", _
                                                   "- 30 Minutes", _
                                                   "- 45 Minutes", _
                                                   "- 1 Hour", _
                                                   "- 2 Hours", _
                                                   "- 3 Hours", _
                                                   "- 4 Hours"})
        Else
            Me.cboDuration.Items.AddRange(New Object() {"5 Minutes", _
                                                  "10 Minutes", _
                                                  "15 Minutes", _
                                                  "30 Minutes", _
                                                  "45 Minutes", _
                                                  "1 Hour", _
                                                  "2 Hours", _
                                                  "3 Hours", _
                                                  "4 Hours"})
        End If

    End Sub

    ''' <summary>
    ''' Add history item to attached contact
    ''' </summary>
    Public Function AddHistoryToContact() As Boolean
        ' Creates a new contact history, or in edit mode updates the passed one; returns True only
        ' when a new history was created, which is what lets UibtnOK_Click close the form.
        Try

            Dim sRegarding As String = String.Empty
            Dim sDetails As String = String.Empty
            Dim sAttachment As String = String.Empty
            Dim sAttachmentFileName As String = String.Empty

            Dim attachment As Act.Framework.SupplementalFiles.Attachment


            'Get details of history
            sRegarding = Me.cboRegarding.Text
            ' Notes are saved as RTF from the docked editor.
            sDetails = ursRTFEditor.TextRTF
            sAttachment = txtAttachments.Text
            sAttachmentFileName = ""
            ' The display name is the text after the last backslash, e.g. folder\report.txt gives
            ' report.txt; with no backslash it stays empty.
            If Me.txtAttachments.Text.LastIndexOf("\") <> -1 Then
                sAttachmentFileName = Me.txtAttachments.Text.Substring(Me.txtAttachments.Text.LastIndexOf("\") + 1)
            End If

            'Setup Attachment
            attachment = Nothing
            ' An attachment is created only for a path that exists, so an empty or mistyped path
            ' saves the history without one.
            If System.IO.File.Exists(sAttachment) = True Then
                attachment = HostFramework.SupplementalFileManager.CreateAttachment(CType(2, Act.Framework.SupplementalFiles.AttachmentMate), sAttachment, sAttachmentFileName, False)
            End If

            'Add history to contact
            If lAddingNew Then
                Dim NewHistory As Act.Framework.Histories.History
                ' Start joins the picker date with the picker time; e.g. that date at midnight
                ' plus 14:30 gives 14:30 that day, and with a TotalTimeSpan of 25 minutes the end
                ' is 14:55. A zero total gives equal start and end.
                Dim dStart As Date = Me.CalcboDate.Value.Date + Me.CalcboTime.Value.TimeOfDay
                NewHistory = HostFramework.Histories.CreateHistory(cContactList, Guid.Empty, Me.cboResults.SelectedItem, Me.UiChkPrivate.Checked, dStart, dStart + Me.TotalTimeSpan, sRegarding, sDetails, attachment)
                ' The managing user is set only when one is selected in cboUsers.
                If Not Me.cboUsers.SelectedItem Is Nothing Then
                    NewHistory.ManageUserID = CType(Me.cboUsers.SelectedItem, Act.Framework.ActivityAvailUsers.AvailUser).Key
                End If

                NewHistory.Update()

                Return True
            End If

            ' Edit mode: after the warning the attachment is still set on the passed history and
            ' it is saved, then the function falls through to return False, so the form stays
            ' open.
            MessageBox.Show("Not implimented at this time.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)

            If Not attachment Is Nothing Then
                Me.History.Attachment = attachment
            End If

            Me.History.Update()

        Catch ex As Exception
            LogError.Write(ex, "AddHistoryToContact")
            ' Failures are logged and returned as False, leaving the form open with the entered
            ' data.
            Return False
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Add history item to attached company
    ''' </summary>
    Public Function AddHistoryToCompany() As Boolean
        ' Same flow as AddHistoryToContact, but the history is linked to both the contact list and
        ' the company list, the private flag is always False and no managing user is set.
        Try

            Dim sRegarding As String = String.Empty
            Dim sDetails As String = String.Empty
            Dim sAttachment As String = String.Empty
            Dim sAttachmentFileName As String = String.Empty

            Dim attachment As Act.Framework.SupplementalFiles.Attachment


            'Get details of history
            sRegarding = Me.cboRegarding.Text
            sDetails = ursRTFEditor.TextRTF
            sAttachment = txtAttachments.Text
            sAttachmentFileName = ""
            If Me.txtAttachments.Text.LastIndexOf("\") <> -1 Then
                sAttachmentFileName = Me.txtAttachments.Text.Substring(Me.txtAttachments.Text.LastIndexOf("\") + 1)
            End If

            'Setup Attachment
            attachment = Nothing
            If System.IO.File.Exists(sAttachment) = True Then
                attachment = HostFramework.SupplementalFileManager.CreateAttachment(CType(2, Act.Framework.SupplementalFiles.AttachmentMate), sAttachment, sAttachmentFileName, False)
            End If

            If lAddingNew Then
                Dim NewHistory As Act.Framework.Histories.History
                Dim oc As New Guid
                ' The span ends now and starts TotalTimeSpan earlier, without using the date and
                ' time pickers; e.g. 25 minutes at 15:00 gives 14:35 to 15:00.
                NewHistory = HostFramework.Histories.CreateHistory(cContactList, CType(Nothing, Act.Framework.Groups.GroupList), cCompanyList, oc, Me.cboResults.SelectedItem, False, System.DateTime.Now.Subtract(Me.TotalTimeSpan), System.DateTime.Now, sRegarding, sDetails, attachment)

                NewHistory.Update()

                Return True
            End If

            ' Edit mode behaves as in AddHistoryToContact: the passed history is updated and False
            ' is returned.
            MessageBox.Show("Not implimented at this time.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)


            If Not attachment Is Nothing Then
                Me.History.Attachment = attachment
            End If
            Me.History.Update()

        Catch ex As Exception
            LogError.Write(ex, "AddHistoryToContact")
            Return False
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Stops the timer, zeroes the accumulated time and shows the stopped layout, disabling Reset
    ''' until the timer is stopped again. StartTime is left alone because the next start overwrites
    ''' it.
    ''' </summary>
    Private Sub UiBtnReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnReset.Click
        Me.Timer1.Stop()
        Me.LastTimeSpan = New TimeSpan()
        Me.TotalTimeSpan = New TimeSpan()
        Me.cboDuration.Text = "00:00:00"
        Me.cboDurationValue.Text = " "
        Me.UiBtnPlay.Visible = False
        Me.UiBtnStop.Visible = True
        Me.UiBtnReset.Enabled = False
    End Sub

    Private Sub UiBtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnCancel.Click
        Call Me.Close()
    End Sub

    ''' <summary>
    ''' Rebinds Results and Regarding to the newly chosen activity type; sender is read late-bound,
    ''' and any error is silently ignored, leaving the previous lists.
    ''' </summary>
    Private Sub cboTypes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            Me.cboResults.DataSource = HostFramework.Histories.GetHistoryTypes(sender.SelectedItem)
            Me.cboRegarding.DataSource = HostFramework.Activities.GetRegardingPicklist(sender.SelectedItem).Items

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Stores the auto-run choice, which LoadPreferences reads the next time the form opens; the
    ''' current timer is not affected.
    ''' </summary>
    Private Sub UiChkStartTimerAuto_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Preferences.SetValue("AutoRunTimer", IIf(sender.checked = True, "TRUE", "FALSE"))
    End Sub


    ''' <summary>
    ''' Only the path is stored here; the attachment itself is created when the history is saved.
    ''' </summary>
    Private Sub UibtnAttach_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UibtnAttach.Click
        Dim openFD As New OpenFileDialog
        openFD.DefaultExt = "*.*"
        openFD.InitialDirectory = Application.StartupPath
        openFD.Filter = "Help Files|*.chm|All Files| *.*"
        openFD.Title = "Attachment"


        If openFD.ShowDialog(Me) = DialogResult.OK Then
            Me.txtAttachments.Text = openFD.FileName
        End If

    End Sub

    ''' <summary>
    ''' Builds the Attached To text from the contact's trimmed ToString (only when a last name is
    ''' set), a comma separator, the trimmed first name and the company in brackets; e.g. no first
    ''' name and no company gives '&lt;text&gt; ,  [ ]'. A null contact throws.
    ''' </summary>
    Public Function AttachedToText(ByVal cContact As Contact) As String
        Dim sAttachTo As String = String.Empty

        If cContact.LastName <> Nothing Then
            sAttachTo = sAttachTo & cContact.ToString.Trim
        End If
        sAttachTo = sAttachTo & " , "
        If cContact.FirstName <> Nothing Then
            sAttachTo = sAttachTo & cContact.FirstName.ToString.Trim
        End If
        If cContact.Company <> Nothing Then
            sAttachTo = sAttachTo & " " & "[" & cContact.Company.ToString.Trim & "]"
        Else
            sAttachTo = sAttachTo & " " & "[" & " " & "]"
        End If

        Return sAttachTo
    End Function

    ''' <summary>
    ''' The options dialog is modal; timer preferences are reread afterwards so changed thresholds
    ''' and colors take effect in this form.
    ''' </summary>
    Private Sub UiBtnSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnSettings.Click
        Dim frmSettings As New frmRecordHistoryOptions
        frmSettings.ShowDialog(HostApplication)
        frmSettings.Dispose()
        Call SetTimerPreferences()

    End Sub

    Private Sub UibtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UibtnOK.Click
        ' While the timer runs, the segment since the last StartTime is added before the history
        ' is written.
        If Me.Timer1.Enabled Then
            Me.TotalTimeSpan = TotalTimeSpan.Add(System.DateTime.Now.Subtract(StartTime))
        End If

        ' The form closes only when the history was created; otherwise it stays open so the user
        ' can retry.
        If AddHistoryToContact() = True Then
            Call Me.Close()
        End If
    End Sub

    Private Sub uiBtnOKCompany_Click(sender As System.Object, e As System.EventArgs) Handles uiBtnOKCompany.Click
        ' Adds the running segment before saving, just as the contact OK button does.
        If Me.Timer1.Enabled Then
            Me.TotalTimeSpan = TotalTimeSpan.Add(System.DateTime.Now.Subtract(StartTime))
        End If

        If AddHistoryToCompany() = True Then
            Call Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' One handler serves both buttons and toggles on Timer1.Enabled. Stopping adds the elapsed
    ''' segment to TotalTimeSpan, enables the manual value list and subscribes its handler; starting
    ''' resets StartTime, enables the offset list and removes that handler, so the handler is active
    ''' only while stopped.
    ''' </summary>
    Private Sub UiBtnPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnStop.Click, UiBtnPlay.Click
        If Me.Timer1.Enabled Then
            Me.Timer1.Stop()
            Me.UiBtnPlay.Visible = False
            Me.UiBtnStop.Visible = True
            Me.cboDuration.Enabled = False
            Me.cboDurationValue.Enabled = True
            AddHandler cboDurationValue.SelectedIndexChanged, AddressOf cboDurationValue_SelectedIndexChanged

            Me.TotalTimeSpan = TotalTimeSpan.Add(System.DateTime.Now.Subtract(StartTime))
            Me.UiBtnReset.Enabled = True
        Else
            StartTime = System.DateTime.Now


            Me.Timer1.Start()

            Me.UiBtnPlay.Visible = True
            Me.UiBtnStop.Visible = False
            Me.cboDuration.Enabled = True
            Me.cboDurationValue.Enabled = False
            RemoveHandler cboDurationValue.SelectedIndexChanged, AddressOf cboDurationValue_SelectedIndexChanged

            Me.UiBtnReset.Enabled = False
        End If
        ' Rebuilt after the toggle so the duration list matches the new timer state.
        SetTimerPopupItems()
    End Sub

    Private Sub txtAttachedTo_ButtonClick() Handles txtAttachedTo.ButtonClick

        Try
            ' Contacts offered in the picker are sorted by last name, then first name, and the
            ' current contact list is passed along with them.
            Dim LastName As Act.Framework.Contacts.ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.LASTNAME", True)
            Dim FirstName As Act.Framework.Contacts.ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.FIRSTNAME", True)
            Dim criteria() As Act.Shared.Collections.SortCriteria = {New Act.Shared.Collections.SortCriteria(LastName, ComponentModel.ListSortDirection.Ascending), _
                                                                     New Act.Shared.Collections.SortCriteria(FirstName, ComponentModel.ListSortDirection.Ascending)}

            'Create the ContactPickerDialog to allow the user to select a contact
            Dim contactPickerDialog As New Act.UI.Contacts.ContactPickerDialog(HostApplication, HostFramework.Contacts.GetContacts(criteria), cContactList)


            'Display the contact picker dialog to allow the user to select a contact
            contactPickerDialog.SelectedContactRequired = True
            If contactPickerDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then

                'If the user selected a contact, keep the selected contacts
                cContactList = contactPickerDialog.SelectedContacts

            End If
            ' The text is refreshed from the first contact even when the dialog is cancelled; an
            ' empty list throws and is logged.
            Me.txtAttachedTo.Text = AttachedToText(cContactList(0))
        Catch ex As Exception
            LogError.Write(ex, "txtContact_ButtonClick")
        End Try

    End Sub

End Class
