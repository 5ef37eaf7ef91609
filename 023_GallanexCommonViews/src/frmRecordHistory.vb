' Records a new history entry or edits an existing one in the host framework, with a stopwatch
' that measures how long the entry took. The constructor restores the saved window geometry, fills
' the pick lists, and then loads either the existing History or the defaults for a new entry. The
' timer keeps its state in two fields: StartTime marks when the current run began, and
' TotalTimeSpan holds time already banked. Timer1_Tick combines them for the display, the rounded
' minutes and the threshold background colour. On OK, the running time is folded into
' TotalTimeSpan, and Save writes a new record or, when editing, writes a replacement and deletes
' the original.
Imports System.Runtime.InteropServices
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.ActivityAvailUsers
Imports Act.Framework.Companies
Imports Act.Framework.Contacts
Imports Act.Framework.Histories
Imports Act.Framework.Groups
Imports Act.Framework.SupplementalFiles
Imports Act.Shared
Imports Act.Shared.Collections
Imports Act.UI
Imports Act.UI.Contacts
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.SuperList
Imports Gallanex.Common.Classes.CustomEntities
Imports Gallanex.Common.Classes.Objects
Imports Gallanex.Common.Utilities
Imports System.text

''' <summary>
''' The history dialog. Its fields are shared by the constructor, the tick handler, the duration
''' combos and the save methods.
''' </summary>
Public Class frmRecordHistory

   Inherits Classes.CustomControls.FormGallanex

   Private HostApplication As ActApplication
   Private HostFramework As ActFramework
   Private Preferences As Preferences_Impact
   ''' <summary>
   ''' Nothing when the form creates a new entry; when editing, it is the record that Save replaces
   ''' and then deletes.
   ''' </summary>
   Private History As Act.Framework.Histories.History
   ''' <summary>
   ''' Set to False by the constructor when a History is passed in; it chooses the create or replace
   ''' branch in Save and AddHistoryToCompany.
   ''' </summary>
   Private lAddingNew As Boolean = True

   ''' <summary>
   ''' Moment the current stopwatch run began. It is reset on start, when a preset duration is
   ''' picked, and during setup, so the time since it is never added to TotalTimeSpan twice.
   ''' </summary>
   Private StartTime As Date
   Public LastTimeSpan As TimeSpan = New TimeSpan
   ''' <summary>
   ''' Banked duration, not counting the current run. Save uses it as the gap between the saved
   ''' start and end times.
   ''' </summary>
   Public TotalTimeSpan As TimeSpan = New TimeSpan
   ''' <summary>
   ''' TotalTimeSpan plus the time since StartTime, recomputed on every tick; the colour thresholds
   ''' are compared against its total minutes.
   ''' </summary>
   Public RunningTotalSpan As TimeSpan = New TimeSpan
   ''' <summary>
   ''' RunningTotalSpan rounded up to a whole multiple of numRoundTime minutes; this is the value
   ''' shown in cboDurationValue.
   ''' </summary>
   Public RunningTotalSpanRounded As TimeSpan = New TimeSpan
   Public lRoundUpTime As Boolean = False
   ''' <summary>
   ''' Rounding step in minutes, read from preferences; zero turns rounding off.
   ''' </summary>
   Public numRoundTime As Integer
   ''' <summary>
   ''' Minute thresholds for the background colour; zero turns a threshold off. They are checked in
   ''' order 1, 2, 3, so the highest threshold that has been passed decides the colour.
   ''' </summary>
   Public numThres1 As Integer
   Public numThres2 As Integer
   Public numThres3 As Integer
   ''' <summary>
   ''' Defaults, replaced by ARGB integers from preferences when those are set.
   ''' </summary>
   Public Thres1Color As Color = Color.White
   Public Thres2Color As Color = Color.LightYellow
   Public Thres3Color As Color = Color.Tomato

   ''' <summary>
   ''' Record lists attached to the entry. In edit mode they are copied from History; the contact
   ''' list can be replaced through the contact picker.
   ''' </summary>
   Private cContactList As Act.Framework.Contacts.ContactList
   Private cCompanyList As Act.Framework.Companies.CompanyList
   Private cGroupList As Act.Framework.Groups.GroupList
   Private cOpportunityList As Act.Framework.Opportunities.OpportunityList

   Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal Preferences As Preferences_Impact, ByVal History As Act.Framework.Histories.History)

      InitializeComponent()
      Me.HostApplication = HostApplication
      Me.HostFramework = HostFramework
      Me.Preferences = Preferences
      Me.History = History

      Try

         ' Geometry is restored before the controls are filled. PopulateDefault selects the
         ' "Other" type before the cboTypes handler is attached, so that first selection does not
         ' bind the results list.
         LoadPreferences()
         PopulateDefault()
         AddHandler cboTypes.SelectedIndexChanged, AddressOf cboTypes_SelectedIndexChanged

         ' A History passed in means edit mode. PopulateHistory sets TotalTimeSpan from the stored
         ' times, and the direct tick call that follows renders that duration without starting
         ' Timer1.
         If Not (History Is Nothing) Then
            ' We Are Editing
            lAddingNew = False
            PopulateHistory()
            'start the timer
            Timer1_Tick(Nothing, Nothing)
            ' Edit mode listens for preset duration picks straight away. A new entry gets this
            ' handler when its stopwatch is stopped.
            AddHandler cboDurationValue.SelectedIndexChanged, AddressOf cboDurationValue_SelectedIndexChanged            'changedindex event handler
         Else
            ' The OK button starts disabled for a new entry.
            UibtnOK.Enabled = False
            PopulateNewHistory()
         End If
      Catch ex As Exception
         ' A failure during setup is logged, and the form still opens with whatever was filled in.
         LogError.Write(ex, "frmRecordHistory:New")
      End Try
   End Sub

   ''' <summary>
   ''' Copies the stored entry into the controls. Selecting its activity type fires the cboTypes
   ''' handler, which rebinds cboResults before the result loop below searches it.
   ''' </summary>
   Private Sub PopulateHistory()
      Try

         cContactList = History.ContactList

         cCompanyList = History.CompanyList
         cGroupList = History.GroupList
         cOpportunityList = History.OpportunityList
         txtAttachedTo.Text = AttachedToText(cContactList)

         'Fill in Control box
         CalcboDate.Value = History.StartTime
         Dim ValueText As ObjectNamed

         ' Finds the activity type whose history types include the stored type id. The "Other"
         ' entry has a Nothing value and is skipped. Exit For leaves only the inner loop, so if
         ' several activity types contain the id, the last one wins.
         For Each ValueText In cboTypes.Items
            If Not ValueText.Value Is Nothing Then
               For Each Item In HostFramework.Histories.GetHistoryTypes(ValueText.Value)
                  If Item.HistoryTypeId = History.HistoryTypeID Then
                     cboTypes.SelectedItem = ValueText
                     cboTypes.Enabled = True
                     Exit For
                  End If
               Next
            End If
         Next

         ' Matches the stored type by name among the results that the type selection bound.
         For Each Value As HistoryType In cboResults.Items
            If Value.Name = History.HistoryType.Name Then
               cboResults.SelectedItem = Value
               cboResults.Enabled = True
               Exit For
            End If
         Next

         ' If no match enabled cboResults, the stored type is shown on its own. The data source
         ' must be cleared before Items can be changed directly, and then the single item is
         ' selected.
         If cboResults.Enabled = False Then
            cboResults.DataSource = Nothing
            cboResults.Items.Add(History.HistoryType)
            cboResults.SelectedIndex = 0
         End If

         If Not (cContactList Is Nothing) Then
            txtAttachedTo.Text = AttachedToText(cContactList)
         End If

         CalcboDate.Value = History.StartTime
         CalcboTime.Value = History.StartTime
         ' The stored length becomes the banked time. For example, start 10:00 and end 10:45 gives
         ' 45 minutes, and the timer display continues from there.
         TotalTimeSpan = History.EndTime - History.StartTime
         cboDurationValue.Text = History.Duration             ' Populate base time for timer control

         txtAttachments.Text = History.AttachmentDisplayName
         txtAttachments.Text = History.AttachmentDisplayName
         txtAssociated.Text = History.AssociationSummary

         ' Selects the entry's managing user by key; if no key matches, the bound list keeps its
         ' current selection.
         For Each User As AvailUser In cboUsers.Items
            If User.Key = History.ManageUserID Then
               cboUsers.SelectedItem = User
               Exit For
            End If
         Next

         cboRegarding.Text = History.Regarding
         UiChkPrivate.Checked = History.IsPrivate

         ' Chooses the details format: an RTF header loads as RTF, text starting with "<" is
         ' converted through ConvertMEMOtoASC, and anything else is loaded as plain text.
         If History.Details.StartsWith("{\rtf") Then
            Me.ursRTFEditor.TextRTF = History.Details
         ElseIf History.Details.StartsWith("<") Then
            ursRTFEditor.TextASC = Gallanex.Common.Classes.RTF.ConvertMEMOtoASC(History.Details.ToString, New RichTextBox)
         Else
            ursRTFEditor.TextASC = History.Details
         End If
      Catch ex As Exception
         LogError.Write(ex, "PopulateHistory")
      Finally

      End Try
   End Sub

   ''' <summary>
   ''' Sets defaults for a new entry: the current user's own record as managing user, the timer
   ''' state and the last activity type used.
   ''' </summary>
   Private Sub PopulateNewHistory()
      Try
         For Each User As AvailUser In cboUsers.Items
            If User.Key = HostFramework.Contacts.GetMyRecord.ID Then
               cboUsers.SelectedItem = User
               Exit For
            End If
         Next

         'If cOPportunityList has parents, add it by default.  
         If Not (cOpportunityList Is Nothing) Then
            txtAssociated.Text = cOpportunityList.Item(0).Name
         End If

         ' AttachedToText returns an empty string while the contact list is Nothing.
         txtAttachedTo.Text = AttachedToText(cContactList)

         ' Auto-start preference. Both buttons share one click handler, and the code shows
         ' UiBtnPlay while running and UiBtnStop while stopped. While running, the adjust list
         ' cboDuration is enabled and the preset list cboDurationValue is disabled.
         If Preferences.GetValue("AutoRunTimer.StartOnOpen") = "TRUE" Then
            'start the timer
            Timer1.Start()
            UiBtnPlay.Visible = True
            UiBtnStop.Visible = False
            cboDuration.Enabled = True
            cboDurationValue.Enabled = False
            ' Starts the run now, so the first tick shows close to zero elapsed time.
            StartTime = Date.Now
            UiBtnReset.Enabled = False
         Else
            ' Stopped layout: presets can be picked and the adjust list is locked.
            UiBtnPlay.Visible = False
            UiBtnStop.Visible = True
            cboDuration.Enabled = False
            cboDurationValue.Enabled = True
            UiBtnReset.Enabled = True
         End If

         Try
            ' Restores the type index that Save stored. An empty, non-numeric or out-of-range
            ' value throws and is ignored, which leaves "Other" selected. A valid index fires the
            ' cboTypes handler and fills the results list.
            cboTypes.SelectedIndex = Preferences.GetValue("Selected:Type")
         Catch ex As Exception

         End Try

      Catch ex As Exception
         LogError.Write(ex, "PopulateNewHistory")
      Finally

      End Try
   End Sub
   ''' <summary>
   ''' Clears and refills the pick lists and resets the date, time, users and timer settings. The
   ''' constructor calls it before either mode-specific routine.
   ''' </summary>
   Private Sub PopulateDefault()

      Try
         Me.cboTypes.Items.Clear()
         Me.cboResults.Items.Clear()
         Me.cboRegarding.Items.Clear()
         Me.cboTypes.DisplayMember = "Name"
         Me.cboResults.DisplayMember = "Name"
         Me.cboRegarding.DisplayMember = "Name"

         ' One entry per host activity type, each wrapped with its name so the combo can display
         ' it.
         For Each Activity In HostFramework.Activities.GetActivityTypes(False)
            cboTypes.Items.Add(New ObjectNamed(Activity, Activity.Name))
         Next

         'add Other Blank Item
         cboTypes.Items.Add(New ObjectNamed(Nothing, "Other"))
         ' Selects the trailing "Other" entry. The cboTypes handler is not attached yet, so this
         ' does not bind the results list.
         cboTypes.SelectedIndex = cboTypes.Items.Count - 1
         cboRegarding.SelectedItem = -1
         cboRegarding.SelectedText = ""
         cboRegarding.Text = ""

         ' Defaults the date and time to now; Save later joins the date part of one with the time
         ' of day of the other.
         CalcboDate.Value = Now.Date
         CalcboTime.Value = Now

         ' Binds the managing-user list to the host's available users; both setup routines select
         ' from it by key.
         Me.cboUsers.DataSource = HostFramework.Activities.GetAvailUsers

         cboRegarding.SelectedText = ""
         cboRegarding.Text = ""
         ' StartTime is set here so that any tick before the mode-specific setup measures from
         ' form creation.
         StartTime = Date.Now

         'Populate Popup menu Duration DropDownControl
         SetTimerPopupItems()

         'Set Timer Preferences
         SetTimerPreferences()

      Catch ex As Exception
         LogError.Write(ex, "PopulateDefault")
      End Try
   End Sub

   ''' <summary>
   ''' Restores size, position and the maximized state from keys named "Frm.&lt;form
   ''' name&gt;.&lt;field&gt;". An empty X value means nothing was saved, and the designer defaults
   ''' are kept. A value that cannot be converted to a number throws and is logged.
   ''' </summary>
   Private Sub LoadPreferences()
      'Load Preferences
      Try
         'set window position and size
         If Preferences.GetValue("Frm." & Me.Name & ".X") <> String.Empty Then
            Dim newSize As Size
            newSize = New Size(Preferences.GetValue("Frm." & Me.Name & ".Width"), Preferences.GetValue("Frm." & Me.Name & ".Height"))
            Me.Size = newSize

            ' The saved position is applied only if some screen's bounds contain that point. This
            ' keeps the form from opening on a monitor that is no longer attached.
            Dim newLocation As Point = New Point(Preferences.GetValue("Frm." & Me.Name & ".X"), Preferences.GetValue("Frm." & Me.Name & ".Y"))
            For Each display As Screen In Screen.AllScreens
               If display.Bounds.Contains(newLocation) Then
                  Me.Location = newLocation
                  Exit For
               End If
            Next

            If Preferences.GetValue("Frm." & Me.Name & ".Maximized") = "TRUE" Then
               Me.WindowState = FormWindowState.Maximized
            End If
         End If

      Catch ex As Exception
         LogError.Write(ex, "LoadPreferences:FormPosition")
      End Try

   End Sub

   ''' <summary>
   ''' Saves the geometry on validation as well as on close.
   ''' </summary>
   Private Sub frmDisposed(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Validating
      SaveSettings()
   End Sub

   Friend Sub FormClosing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
      SaveSettings()
   End Sub

   ''' <summary>
   ''' Writes the geometry keys that LoadPreferences reads. Failures are ignored.
   ''' </summary>
   Sub SaveSettings()
      'Save Preferences
      Try

         'form pos and size
         If Me.WindowState = FormWindowState.Normal Then
            ' In the normal state, the form's own bounds are stored.
            Preferences.SetValue("Frm." & Me.Name & ".X", Me.Location.X)
            Preferences.SetValue("Frm." & Me.Name & ".Y", Me.Location.Y)
            Preferences.SetValue("Frm." & Me.Name & ".Width", Me.Size.Width)
            Preferences.SetValue("Frm." & Me.Name & ".Height", Me.Size.Height)
            Preferences.SetValue("Frm." & Me.Name & ".Maximized", "FALSE")
         Else
            ' Any state other than normal, including minimized, stores the bounds of the screen
            ' that holds the form and marks it maximized.
            Preferences.SetValue("Frm." & Me.Name & ".X", Screen.FromControl(Me).Bounds.Location.X)
            Preferences.SetValue("Frm." & Me.Name & ".Y", Screen.FromControl(Me).Bounds.Location.Y)
            Preferences.SetValue("Frm." & Me.Name & ".Width", Screen.FromControl(Me).Bounds.Size.Width)
            Preferences.SetValue("Frm." & Me.Name & ".Height", Screen.FromControl(Me).Bounds.Size.Height)
            Preferences.SetValue("Frm." & Me.Name & ".Maximized", "TRUE")
         End If

      Catch

      End Try

   End Sub

   ''' <summary>
   ''' Reads the rounding step, thresholds and colours. Each value is replaced only when its
   ''' preference is non-empty, so defaults and earlier values survive. The method runs again after
   ''' the settings dialog closes.
   ''' </summary>
   Private Sub SetTimerPreferences()
      'Set Timer Preferences
      Try
         If Preferences.GetValue("AutoRunTimer.RoundUp") = "TRUE" Then
            lRoundUpTime = True
         Else
            lRoundUpTime = False
         End If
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
            ' Colours are stored as ARGB integers.
            Thres1Color = System.Drawing.Color.FromArgb(Preferences.GetValue("Thres1Color"))
         End If

         If Preferences.GetValue("Thres2Color") <> String.Empty Then
            Thres2Color = System.Drawing.Color.FromArgb(Preferences.GetValue("Thres2Color"))
         End If

         If Preferences.GetValue("Thres3Color") <> String.Empty Then
            Thres3Color = System.Drawing.Color.FromArgb(Preferences.GetValue("Thres3Color"))
         End If

      Catch ex As Exception
         LogError.Write(ex, "SetPreferences")
      End Try
   End Sub

   ''' <summary>
   ''' Rebuilds the adjust list for the current timer state. While running, it offers signed
   ''' adjustments with an empty separator entry; while stopped, it offers plain durations.
   ''' </summary>
   Private Sub SetTimerPopupItems()
      'Set popup menu item
      cboDuration.Items.Clear()
      If Timer1.Enabled = True Then
         cboDuration.Items.AddRange(New Object() {"+ 5 Minutes", "+ 10 Minutes", "+ 15 Minutes", "+ 30 Minutes", "+ 45 Minutes", "+ 1 Hour", "+ 2 Hours", "+ 3 Hours", "+ 4 Hours", "", "- 5 Minutes", "- 10 Minutes", "- 15 Minutes", "- 30 Minutes", "- 45 Minutes", "- 1 Hour", "- 2 Hours", "- 3 Hours", "- 4 Hours"})
      Else
         cboDuration.Items.AddRange(New Object() {"5 Minutes", "10 Minutes", "15 Minutes", "30 Minutes", "45 Minutes", "1 Hour", "2 Hours", "3 Hours", "4 Hours"})
      End If
   End Sub

   ''' <summary>
   ''' Refreshes the displays from StartTime and TotalTimeSpan. Timer1 calls it, and so do the
   ''' constructor and both duration handlers after they change the totals.
   ''' </summary>
   Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
      Dim diffTimespan As TimeSpan
      Dim newColor As System.Drawing.Color
      Dim TimeRounded As Double
      Try

         diffTimespan = Date.Now.Subtract(StartTime)
         RunningTotalSpan = TotalTimeSpan.Add(diffTimespan)
         ' Formats hh:mm:ss from the Hours component, so days are dropped: 25 hours displays as
         ' 01:00:00.
         cboDuration.Text = CType(RunningTotalSpan.Hours, String).PadLeft(2, "0"c) + ":" + CType(RunningTotalSpan.Minutes, String).PadLeft(2, "0"c) + ":" + CType(RunningTotalSpan.Seconds, String).PadLeft(2, "0"c)

         If numRoundTime <> 0 Then
            TimeRounded = RunningTotalSpan.TotalMinutes
            ' Rounds up to the step. With a 15-minute step and 37 min 20 s: 37.33 / 15 = 2.49, the
            ' ceiling is 3, and the result is 45 minutes.
            TimeRounded = Math.Ceiling(TimeRounded / numRoundTime) * numRoundTime
            RunningTotalSpanRounded = New TimeSpan(0, 0, TimeRounded, 0, 0)
         Else
            RunningTotalSpanRounded = RunningTotalSpan
         End If

         ' Shows whole minutes, rounded up again so a fractional total with rounding off still
         ' shows the next minute.
         cboDurationValue.Text = Math.Ceiling(RunningTotalSpanRounded.TotalMinutes).ToString & " Min"

         cboDuration.SelectedItem = cboDuration.Text

         'test for 1/2 second
         Select Case diffTimespan.Milliseconds
            ' Blinks the display: the first half of each second of the run shows white and the
            ' second half shows WhiteSmoke.
            Case Is < 500
               cboDuration.BackColor = Color.White
            Case Else
               cboDuration.BackColor = Color.WhiteSmoke
         End Select

         ' Starts from the default back colour, so dropping below every threshold clears the
         ' highlight. With thresholds 30, 60 and 90 at 65 minutes, the second colour is used.
         newColor = DefaultBackColor

         If numThres1 <> 0 Then
            If numThres1 <= RunningTotalSpan.TotalMinutes Then
               newColor = Thres1Color
            End If
         End If

         If numThres2 <> 0 Then
            If numThres2 <= RunningTotalSpan.TotalMinutes Then
               newColor = Thres2Color
            End If
         End If

         If numThres3 <> 0 Then
            If numThres3 <= RunningTotalSpan.TotalMinutes Then
               newColor = Thres3Color
            End If
         End If

         ' Comparing ARGB values avoids reassigning an equal colour whose name differs, which
         ' would repaint the form on every tick.
         If newColor.ToArgb <> Me.BackColor.ToArgb Then    'Only set backcolor if change
            Me.BackColor = newColor
         End If
      Catch ex As Exception
      End Try


   End Sub

   ''' <summary>
   ''' Writes the dialog to the host framework and returns True when the caller may close the form.
   ''' A new entry is created directly; an edit builds a replacement record and then deletes the
   ''' original.
   ''' </summary>
   Private Function Save() As Boolean
      'Returns TRUE if save is successful
      Try
         'Save Regarding to preferences
         Preferences.SetValue("Selected:Type", cboTypes.SelectedIndex)

         Dim regarding As String = String.Empty
         Dim details As String = String.Empty
         Dim attachFullName As String = String.Empty
         Dim attachPath As String = String.Empty

         regarding = cboRegarding.Text
         details = ursRTFEditor.TextRTF
         attachPath = txtAttachments.Text
         attachFullName = ""
         If txtAttachments.Text.LastIndexOf("\") <> -1 Then
            ' The display name is the text after the last backslash; a path with no backslash
            ' gives an empty name.
            attachFullName = txtAttachments.Text.Substring(txtAttachments.Text.LastIndexOf("\") + 1)
         End If

         'Create Attachment
         Dim attach As Act.Framework.SupplementalFiles.Attachment = Nothing
         ' An attachment is created when the box text is an existing file path. When editing and
         ' the box still shows the stored display name, the stored attachment is kept. Otherwise
         ' Nothing is passed, and the saved entry has no attachment.
         If System.IO.File.Exists(attachPath) Then
            attach = HostFramework.SupplementalFileManager.CreateAttachment(SupplementalFiles.AttachmentMate.File, attachPath, attachFullName, False)
         ElseIf Not lAddingNew AndAlso txtAttachments.Text = History.AttachmentDisplayName Then
            attach = History.Attachment
         End If

         ' Joins the date picker's date with the time picker's time of day; for example, 3 May
         ' plus 14:30 gives 3 May 14:30.
         Dim startDate As Date = CalcboDate.Value.Date + CalcboTime.Value.TimeOfDay

         'Create new history on disk
         If lAddingNew Then
            ' End time is the start plus the banked duration, which the OK handlers have already
            ' updated when the timer was running.
            Dim newHistory As Act.Framework.Histories.History = _
               HostFramework.Histories.CreateHistory(cContactList, Guid.Empty, _
               DirectCast(cboResults.SelectedItem, HistoryType), _
               UiChkPrivate.Checked, startDate, startDate + TotalTimeSpan, regarding, details, attach)
            ' The managing user is set only when a user is selected; otherwise the framework's
            ' default stays.
            If Not cboUsers.SelectedItem Is Nothing Then
               newHistory.ManageUserID = DirectCast(cboUsers.SelectedItem, AvailUser).Key
            End If
            ' Persists the new record.
            newHistory.Update()

            Return True
         End If


         'Add History to current contact

         Dim newHistory2 As Act.Framework.Histories.History = _
            HostFramework.Histories.CreateHistory(HostFramework.Contacts.GetMyRecord, Guid.Empty, _
            HostFramework.Histories.GetHistoryTypes()(0), False, Date.Now, Date.Now, regarding, details, attach)
         ' In edit mode, the replacement is created against the current user's own record with the
         ' first history type and the current time, and each field is then overwritten from the
         ' form. If no user is selected, the cast below fails before anything is written, and the
         ' outer handler logs it and returns False.
         newHistory2.Attachment = attach
         newHistory2.CompanyList = cCompanyList
         newHistory2.ContactList = cContactList
         newHistory2.GroupList = cGroupList
         newHistory2.OpportunityList = cOpportunityList
         newHistory2.Details = details
         newHistory2.HistoryType = CType(cboResults.SelectedItem, HistoryType)
         newHistory2.IsPrivate = UiChkPrivate.Checked
         newHistory2.ManageUserID = DirectCast(cboUsers.SelectedItem, AvailUser).Key
         newHistory2.Regarding = cboRegarding.Text
         newHistory2.StartTime = startDate
         newHistory2.EndTime = startDate + TotalTimeSpan

         ' The replacement is written before the original is deleted, so the entry always exists
         ' in at least one form.
         newHistory2.Update()

         'Remove original history
         Try
            ' If the delete throws, a message is shown and False keeps the dialog open; the
            ' replacement written above remains.
            HostFramework.Histories.DeleteHistory(History)
         Catch ex As Exception
            MessageBox.Show("The Act! SDK returned an error on 'History.Update()' method. Please contact them regarding this SDK message. It may not be supported at this time." & ControlChars.Cr & ControlChars.Cr & "SDK message: " & ex.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
         End Try

         Return True

      Catch ex As Exception
         ' Any other failure is logged, and False keeps the dialog open.
         LogError.Write(ex, "Save")
         Return False
      End Try
   End Function

   ''' <summary>
   ''' Creates the entry against the host's current company instead of the contact list. It is never
   ''' marked private, and no managing user is set. For an existing entry, it shows a message,
   ''' writes any new attachment onto the original and updates it, then returns False so the dialog
   ''' stays open.
   ''' </summary>
   Function AddHistoryToCompany() As Boolean
      Try

         Dim regarding As String = String.Empty
         Dim details As String = String.Empty
         Dim attachFullName As String = String.Empty
         Dim attachPath As String = String.Empty

         regarding = cboRegarding.Text
         details = ursRTFEditor.TextRTF
         attachPath = txtAttachments.Text
         attachFullName = ""
         If txtAttachments.Text.LastIndexOf("\") <> -1 Then
            attachFullName = txtAttachments.Text.Substring(txtAttachments.Text.LastIndexOf("\") + 1)
         End If

         'Create Attachment
         Dim attach As Act.Framework.SupplementalFiles.Attachment = Nothing
         ' An attachment is created only from an existing file path; this method does not keep the
         ' stored attachment.
         If System.IO.File.Exists(attachPath) Then
            attach = HostFramework.SupplementalFileManager.CreateAttachment(SupplementalFiles.AttachmentMate.File, attachPath, attachFullName, False)
         End If

         'Create new history on disk
         If lAddingNew Then
            Dim startDate As Date = CalcboDate.Value.Date + CalcboTime.Value.TimeOfDay
            ' Passes the contact list, a Nothing argument and the current company wrapped as a
            ' company list; the times come from the pickers plus the banked duration, as in Save.
            Dim newHistory As Act.Framework.Histories.History = _
               HostFramework.Histories.CreateHistory(cContactList, Nothing, HostFramework.Companies.GetCompanyAsCompanyList(HostApplication.ApplicationState.CurrentCompany), Guid.Empty, _
               CType(cboResults.SelectedItem, HistoryType), _
               False, startDate, startDate + TotalTimeSpan, regarding, details, attach)

            newHistory.Update()
            Return True
         End If

         MessageBox.Show("Not implimented at this time.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

         ' Edit mode changes the original record's attachment and nothing else.
         If Not attach Is Nothing Then
            History.Attachment = attach
         End If
         History.Update()

         Return False
      Catch ex As Exception
         LogError.Write(ex, "AddHistoryToContact")
         Return False
      End Try
   End Function

   ''' <summary>
   ''' Stops the timer and zeroes the banked time. StartTime is not touched here, because the start
   ''' branch of the play handler sets it again.
   ''' </summary>
   Private Sub UiBtnReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnReset.Click
      ' Reset Timer to 00:00:00 and Stop Timer
      Timer1.Stop()
      LastTimeSpan = New TimeSpan
      TotalTimeSpan = New TimeSpan
      ' Produce a timespan of 0 using New TimeSpan() constructor.

      cboDuration.Text = "00:00:00"
      ' Clears the minutes display; the next tick fills it again.
      cboDurationValue.Text = " "
      UiBtnPlay.Visible = False
      UiBtnStop.Visible = True
      UiBtnReset.Enabled = False
   End Sub

   Private Sub UiBtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnCancel.Click
      Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
      Me.Close()
   End Sub

   ''' <summary>
   ''' Rebinds the results and regarding lists for the chosen activity type. Both data sources are
   ''' cleared first, so a failure leaves them empty instead of bound to the old type.
   ''' </summary>
   Private Sub cboTypes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
      Try
         cboResults.DataSource = Nothing
         cboRegarding.DataSource = Nothing

         Dim oCombo As System.Windows.Forms.ComboBox = CType(sender, System.Windows.Forms.ComboBox)
         ' The selected value is read late-bound. For "Other" it is Nothing, and it is passed
         ' through as it is.
         cboResults.DataSource = HostFramework.Histories.GetHistoryTypes(oCombo.SelectedItem.value)

         ' before calling GetRegardingPicklist, check for SelectedItem.value = nothing
         If Not (oCombo.SelectedItem.value Is Nothing) Then
            ' The regarding picklist is bound only for a real activity type, so "Other" leaves it
            ' empty.
            cboRegarding.DataSource = HostFramework.Activities.GetRegardingPicklist(oCombo.SelectedItem.value).Items
         End If

      Catch ex As Exception
         LogError.Write(ex, "cboTypes_SelectedIndexChanged")
      Finally

      End Try
   End Sub

   ''' <summary>
   ''' Applies a signed adjustment from the running-timer list to the banked time. The empty
   ''' separator entry changes nothing.
   ''' </summary>
   Private Sub cboDuration_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDuration.SelectedIndexChanged
      Dim newTimeSpan As TimeSpan
      Dim SelectedText As String = cboDuration.Text

      Select Case SelectedText
         Case "+ 5 Minutes"
            newTimeSpan = New TimeSpan(0, 0, 5, 0, 0)
            TotalTimeSpan = TotalTimeSpan.Add(newTimeSpan)
         Case "+ 10 Minutes"
            newTimeSpan = New TimeSpan(0, 0, 10, 0, 0)
            TotalTimeSpan = TotalTimeSpan.Add(newTimeSpan)
         Case "+ 15 Minutes"
            newTimeSpan = New TimeSpan(0, 0, 15, 0, 0)
            TotalTimeSpan = TotalTimeSpan.Add(newTimeSpan)
         Case "+ 30 Minutes"
            newTimeSpan = New TimeSpan(0, 0, 30, 0, 0)
            TotalTimeSpan = TotalTimeSpan.Add(newTimeSpan)
         Case "+ 45 Minutes"
            newTimeSpan = New TimeSpan(0, 0, 45, 0, 0)
            TotalTimeSpan = TotalTimeSpan.Add(newTimeSpan)
         Case "+ 1 Hour"
            newTimeSpan = New TimeSpan(0, 1, 0, 0, 0)
            TotalTimeSpan = TotalTimeSpan.Add(newTimeSpan)
         Case "+ 2 Hours"
            newTimeSpan = New TimeSpan(0, 2, 0, 0, 0)
            TotalTimeSpan = TotalTimeSpan.Add(newTimeSpan)
         Case "+ 3 Hours"
            newTimeSpan = New TimeSpan(0, 3, 0, 0, 0)
            TotalTimeSpan = TotalTimeSpan.Add(newTimeSpan)
         Case "+ 4 Hours"
            newTimeSpan = New TimeSpan(0, 4, 0, 0, 0)
            TotalTimeSpan = TotalTimeSpan.Add(newTimeSpan)
         Case ""

         Case "- 5 Minutes"
            newTimeSpan = New TimeSpan(0, 0, -5, 0, 0)
            TotalTimeSpan = TotalTimeSpan.Add(newTimeSpan)
         Case "- 10 Minutes"
            newTimeSpan = New TimeSpan(0, 0, -10, 0, 0)
            TotalTimeSpan = TotalTimeSpan.Add(newTimeSpan)
         Case "- 15 Minutes"
            newTimeSpan = New TimeSpan(0, 0, -15, 0, 0)
            TotalTimeSpan = TotalTimeSpan.Add(newTimeSpan)
         Case "- 30 Minutes"
            newTimeSpan = New TimeSpan(0, 0, -30, 0, 0)
            TotalTimeSpan = TotalTimeSpan.Add(newTimeSpan)
         Case "- 45 Minutes"
            newTimeSpan = New TimeSpan(0, 0, -45, 0, 0)
            TotalTimeSpan = TotalTimeSpan.Add(newTimeSpan)
         Case "- 1 Hour"
            newTimeSpan = New TimeSpan(0, -1, 0, 0, 0)
            TotalTimeSpan = TotalTimeSpan.Add(newTimeSpan)
         Case "- 2 Hours"
            newTimeSpan = New TimeSpan(0, -2, 0, 0, 0)
            TotalTimeSpan = TotalTimeSpan.Add(newTimeSpan)
         Case "- 3 Hours"
            newTimeSpan = New TimeSpan(0, -3, 0, 0, 0)
            TotalTimeSpan = TotalTimeSpan.Add(newTimeSpan)
         Case "- 4 Hours"
            newTimeSpan = New TimeSpan(0, -4, 0, 0, 0)
            TotalTimeSpan = TotalTimeSpan.Add(newTimeSpan)
      End Select

      ' Keeps the banked time at zero or above: 10 banked minutes with "- 15 Minutes" gives -5,
      ' which is clamped to 0. Time elapsed in the current run is added on top of this, so the
      ' display can still be above zero.
      If TotalTimeSpan.Ticks < 0 Then
         TotalTimeSpan = New TimeSpan(0, 0, 0, 0, 0)   ' Produce TimeSpan of 0.
      End If

      ' Refreshes the display and colour at once instead of waiting for the next tick.
      Timer1_Tick(sender, e)
   End Sub


   ''' <summary>
   ''' Writes the auto-start preference that PopulateNewHistory reads the next time the form opens.
   ''' </summary>
   Private Sub UiChkStartTimerAuto_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
      'Checked Change
      Preferences.SetValue("AutoRunTimer.StartOnOpen", IIf(sender.checked = True, "TRUE", "FALSE"))
   End Sub

   Private Sub UibtnAttach_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UibtnAttach.Click
      Dim objOpenFileDialog As New OpenFileDialog
      objOpenFileDialog.DefaultExt = "*.*"
      objOpenFileDialog.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
      objOpenFileDialog.Filter = "All Files| *.*"
      objOpenFileDialog.Title = "Attachment"

      If objOpenFileDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
         ' The full path goes into the box; Save treats any existing path there as a new
         ' attachment.
         Me.txtAttachments.Text = objOpenFileDialog.FileName
      End If
   End Sub

   ''' <summary>
   ''' Builds "Last, First [Company]" for each contact, joined by "; ". The comma is written even
   ''' when a name is empty, and the bracket part is added only when a company is set. A Nothing
   ''' list returns an empty string; an error is logged and the text built so far is returned.
   ''' </summary>
   Function AttachedToText(ByVal cContactList As Act.Framework.Contacts.ContactList) As String
      'returns Summary of attached contacts
      Dim AttachedToList As String = String.Empty
      If cContactList Is Nothing Then
         Return String.Empty
      End If

      Try
         For Each item As Act.Framework.Contacts.Contact In cContactList
            If AttachedToList <> String.Empty Then AttachedToList &= ";" & " "
            If Not item.LastName = vbNullString Then
               AttachedToList &= item.LastName.ToString.Trim
            End If
            AttachedToList &= ", "
            If Not item.FirstName = vbNullString Then
               AttachedToList &= item.FirstName.ToString.Trim
            End If
            If Not item.Company = vbNullString Then
               AttachedToList &= " [" & item.Company.ToString.Trim & "]"
            End If
         Next
      Catch ex As Exception
         LogError.Write(ex, "AttachedToText")
      End Try

      Return AttachedToList
   End Function

   ''' <summary>
   ''' Opens the options dialog owned by the host application, then reloads the timer settings so a
   ''' changed step, threshold or colour applies from the next tick.
   ''' </summary>
   Private Sub UiBtnSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnSettings.Click
      ' frmRecordHistoryOptions
      Dim optionsForm As New frmRecordHistoryOptions(HostApplication, HostFramework, Preferences)
      optionsForm.ShowDialog(HostApplication)
      optionsForm.Dispose()
      SetTimerPreferences()
   End Sub

   Private Sub UibtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UibtnOK.Click
      ' While the timer runs, folds the time since StartTime into the total before saving. Save
      ' reads TotalTimeSpan for EndTime.
      If Timer1.Enabled Then
         TotalTimeSpan = TotalTimeSpan.Add(Date.Now.Subtract(StartTime))
      End If
      ' The form closes only when Save reports success.
      If Save() Then
         Me.DialogResult = Windows.Forms.DialogResult.OK
         Me.Close()
      End If
   End Sub

   ''' <summary>
   ''' Same time folding as the OK button, so the company entry gets the running duration.
   ''' </summary>
   Private Sub uiBtnOKCompany_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOKCompany.Click
      If Timer1.Enabled Then
         TotalTimeSpan = TotalTimeSpan.Add(Date.Now.Subtract(StartTime))
      End If
      If AddHistoryToCompany() Then
         Me.DialogResult = Windows.Forms.DialogResult.OK
         Me.Close()
      End If
   End Sub

   ''' <summary>
   ''' Toggles the stopwatch for both buttons. Stopping banks the elapsed time, enables the preset
   ''' list and attaches its handler. Starting takes a new StartTime, so banked time is not counted
   ''' twice, and detaches the preset handler so the minutes the tick writes into cboDurationValue
   ''' do not reach it. Both branches then rebuild the adjust list for the new state.
   ''' </summary>
   Private Sub UiBtnPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnPlay.Click, UiBtnStop.Click
      ' Start and Stop Timer
      If Timer1.Enabled = True Then
         Timer1.Stop()
         UiBtnPlay.Visible = False
         UiBtnStop.Visible = True
         cboDuration.Enabled = False
         cboDurationValue.Enabled = True
         AddHandler cboDurationValue.SelectedIndexChanged, AddressOf cboDurationValue_SelectedIndexChanged
         TotalTimeSpan = TotalTimeSpan.Add(Date.Now.Subtract(StartTime))
         UiBtnReset.Enabled = True
      Else
         StartTime = Date.Now
         Timer1.Start()
         UiBtnPlay.Visible = True
         UiBtnStop.Visible = False
         cboDuration.Enabled = True
         cboDurationValue.Enabled = False
         RemoveHandler cboDurationValue.SelectedIndexChanged, AddressOf cboDurationValue_SelectedIndexChanged
         UiBtnReset.Enabled = True
      End If

      'Populate Popup menu Duration DropDownControl
      SetTimerPopupItems()
   End Sub

   ''' <summary>
   ''' Replaces the banked time with a preset read from the combo's text; any text not listed,
   ''' including the minutes the tick writes, gives zero. StartTime is reset so the display shows
   ''' the preset exactly: with rounding off, "1 Hr 30 Min" shows "90 Min".
   ''' </summary>
   Private Sub cboDurationValue_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
      LastTimeSpan = New TimeSpan
      TotalTimeSpan = New TimeSpan
      ' Produce a timespan of 0 using New TimeSpan() constructor.
      Select Case sender.text
         Case "15 Min"
            TotalTimeSpan = New TimeSpan(0, 15, 0)
         Case "30 Min"
            TotalTimeSpan = New TimeSpan(0, 30, 0)
         Case "45 Min"
            TotalTimeSpan = New TimeSpan(0, 45, 0)
         Case "1 Hr"
            TotalTimeSpan = New TimeSpan(1, 0, 0)
         Case "1 Hr 30 Min"
            TotalTimeSpan = New TimeSpan(1, 30, 0)
         Case "2 Hr"
            TotalTimeSpan = New TimeSpan(2, 0, 0)
         Case "2 Hr 30 Min"
            TotalTimeSpan = New TimeSpan(2, 30, 0)
         Case "3 Hr"
            TotalTimeSpan = New TimeSpan(3, 0, 0)
         Case "3 Hr 30 Min"
            TotalTimeSpan = New TimeSpan(3, 30, 0)
         Case "4 Hr"
            TotalTimeSpan = New TimeSpan(4, 0, 0)
         Case "4 Hr 30 Min"
            TotalTimeSpan = New TimeSpan(4, 30, 0)
         Case Else
            TotalTimeSpan = New TimeSpan(0, 0, 0)
      End Select
      StartTime = Date.Now
      ' The handler detaches itself while the tick rewrites cboDurationValue.Text, and reattaches
      ' afterwards only while the timer is stopped, which matches the play handler.
      RemoveHandler cboDurationValue.SelectedIndexChanged, AddressOf cboDurationValue_SelectedIndexChanged
      Timer1_Tick(sender, e)
      If Timer1.Enabled = False Then
         AddHandler cboDurationValue.SelectedIndexChanged, AddressOf cboDurationValue_SelectedIndexChanged
      End If
   End Sub

   ''' <summary>
   ''' Opens the contact picker over all contacts, sorted ascending by last name and then first
   ''' name, with the current list preselected and a selection required. Cancelling keeps the list,
   ''' and the summary text is rebuilt either way.
   ''' </summary>
   Private Sub txtAttachedTo_ButtonClick() Handles txtAttachedTo.Click
      Try
         Dim LastName As ContactFieldDescriptor = Me.HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.LASTNAME", True)
         Dim FirstName As ContactFieldDescriptor = Me.HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.FIRSTNAME", True)

         Dim ContactsSortOrder As SortCriteria() = New SortCriteria() {New SortCriteria(LastName, System.ComponentModel.ListSortDirection.Ascending), New SortCriteria(FirstName, System.ComponentModel.ListSortDirection.Ascending)}
         Dim activityDialog As New ContactPickerDialog(HostApplication, HostFramework.Contacts.GetContacts(ContactsSortOrder), cContactList)
         activityDialog.SelectedContactRequired = True
         If activityDialog.ShowDialog = DialogResult.OK Then
            cContactList = activityDialog.SelectedContacts
         End If
         txtAttachedTo.Text = AttachedToText(cContactList)
      Catch ex As Exception
         Utilities.LogError.Write(ex, "txtContact_ButtonClick")
      End Try

   End Sub

   ''' <summary>
   ''' Same picker as clicking the attached-to box, reached from the contacts button.
   ''' </summary>
   Private Sub UiBbtnContacts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBbtnContacts.Click
      Try
         Dim LastName As ContactFieldDescriptor = Me.HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.LASTNAME", True)
         Dim FirstName As ContactFieldDescriptor = Me.HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.FIRSTNAME", True)

         Dim ContactsSortOrder As SortCriteria() = New SortCriteria() {New SortCriteria(LastName, System.ComponentModel.ListSortDirection.Ascending), New SortCriteria(FirstName, System.ComponentModel.ListSortDirection.Ascending)}
         Dim activityDialog As New ContactPickerDialog(HostApplication, HostFramework.Contacts.GetContacts(ContactsSortOrder), cContactList)
         activityDialog.SelectedContactRequired = True
         If activityDialog.ShowDialog = DialogResult.OK Then
            cContactList = activityDialog.SelectedContacts
         End If
         txtAttachedTo.Text = AttachedToText(cContactList)
      Catch ex As Exception
         Utilities.LogError.Write(ex, "UiBbtnContacts_Click")
      End Try
   End Sub

   Private Sub UiBtnAssociatedWith_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnAssociatedWith.Click
      'add an item to list

   End Sub

   ''' <summary>
   ''' Opens the file in the box through the shell if it exists, and otherwise the stored
   ''' attachment's file. For a new entry, History is Nothing, so that second check throws, and the
   ''' exception is logged.
   ''' </summary>
   Private Sub txtAttachments_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtAttachments.MouseClick
      Try
         If System.IO.File.Exists(txtAttachments.Text) Then
            'Show The File
            System.Diagnostics.Process.Start(txtAttachments.Text)
         ElseIf System.IO.File.Exists((History.Attachment.FileName)) Then
            'Show The File
            System.Diagnostics.Process.Start(History.Attachment.FileName)
         End If
      Catch ex As Exception
         LogError.Write(ex, "txtAttachments_MouseClick")
      End Try
   End Sub

   ''' <summary>
   ''' Schedules a follow-up of the first activity type. When both custom sub-entity managers exist,
   ''' the edit style comes from the calendar types file; otherwise the host's own scheduling dialog
   ''' is used.
   ''' </summary>
   Private Sub UiBtnFollowUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnFollowUp.Click
      Try
         Cursor.Current = Cursors.WaitCursor
         Dim GallanexExtendedActivityEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager(Me.HostFramework, ACTData.GALLANEX_EXTENDED_ACTIVITY)
         Dim GallanexRelationEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager(Me.HostFramework, ACTData.GALLANEX_RELATION_ENTITY_NAME)

         If Not GallanexExtendedActivityEntityManager Is Nothing And Not GallanexRelationEntityManager Is Nothing Then
            Dim xmlfiledatacalendartypes As DataSet = Nothing
            xmlfiledatacalendartypes = Gallanex.Common.Classes.Activities.LoadActivityTypesFromXML(HostFramework, Preferences.xmlFileNameCalendarTypesEditForm, False)
            Dim activityEditStyle As Gallanex.Common.Classes.Activities.EditStyle = Gallanex.Common.Classes.Activities.GetEditStyle(xmlfiledatacalendartypes, Me.HostFramework.Activities.GetActivityType(0).Name)

            ' Holding Ctrl and Alt forces the OutlookEdit style, which hands the activity to the
            ' host's scheduling dialog.
            If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown = True Then
               activityEditStyle = Gallanex.Common.Classes.Activities.EditStyle.OutlookEdit
            End If

            If activityEditStyle = Gallanex.Common.Classes.Activities.EditStyle.OutlookEdit Then
               Me.HostApplication.UIActivityManager.ScheduleNewActivity(HostFramework.Activities.GetActivityType(0))
            Else
               ' Other styles use the custom activity editor in add mode for the host's current
               ' contact, passing both entity managers.
               Gallanex.Common.Classes.Activities.NewActivity(HostApplication, HostFramework, GallanexEnumorators.EntityDataMode.Add, HostFramework.Activities.GetActivityType(0), Me.HostApplication.ApplicationState.CurrentContact, "", activityEditStyle, GallanexExtendedActivityEntityManager, GallanexRelationEntityManager)
            End If
         Else
            Me.HostApplication.UIActivityManager.ScheduleNewActivity(HostFramework.Activities.GetActivityType(0))
         End If

      Catch ex As Exception
         LogError.Write(ex, "mnuCall_Click")
      End Try

   End Sub

End Class
