Imports Gallanex.Common.Utilities
Imports System.IO
Imports Act.Framework
Imports Gallanex.Common.Classes
Imports Act.UI
Imports Janus.Windows.Schedule
Imports Janus.Windows.CalendarCombo

Public Class frmAlertEdit

   Private HostApplication As ActApplication
   Private HostFramework As ActFramework
   Private PreferencesSmartNotes As Preferences_SmartNotes
   Private PreferencesImpact As Preferences_Impact

   Private PluginMode As GallanexEnumorators.PluginMode

   ''' <summary>
   ''' The alert being edited. Its Tag holds the selected query file names, each ending in ";".
   ''' </summary>
   Private Appointment As ScheduleAppointment
   ''' <summary>
   ''' The full alert schedule that is written out when OK is clicked.
   ''' </summary>
   Private Schedule As Schedule

   ''' <summary>
   ''' Creates a new instance of this form.
   ''' </summary>
   ''' <param name="HostApplication">A reference to an instance of an Act.UI.ActApplication.</param>
   ''' <param name="HostFramework">A reference to an instance of an Act.Framework.ActFramework.</param>
   Public Sub New(ByVal HostApplication As ActApplication, _
                  ByVal HostFramework As ActFramework, _
                  ByVal PreferencesSmartNotes As Preferences_SmartNotes, _
                  ByVal PreferencesImpact As Preferences_Impact, _
                  ByVal ScheduleEmailAlerts As Schedule, _
                  ByVal ScheduleAppointment As ScheduleAppointment)

      ' This call is required by the Windows Form Designer.
      InitializeComponent()

      ' Handle on the Act objects
      Me.HostApplication = HostApplication
      Me.HostFramework = HostFramework

      ' Handle on the Gallanex End User Preferences (User Settings) object
      Me.PreferencesSmartNotes = PreferencesSmartNotes
      Me.PreferencesImpact = PreferencesImpact

      ' Handle on the Janus Schedule object
      Me.Appointment = ScheduleAppointment
      Me.Schedule = ScheduleEmailAlerts

      ' Add any initialization after the InitializeComponent() call.
      Try
         If Me.Appointment Is Nothing Then
            ' A new alert starts at midnight today and ends five minutes later, matching the
            ' duration PopulateUI enforces.
            Me.Appointment = New ScheduleAppointment(Now.Date, Now.Date.AddMinutes(5))
         End If

         ' Load the form's controls and data
         cboApplyEntity.SelectedIndex = 0

         ' Update the UI
         Me.PopulateUI()

      Catch ex As Exception
      End Try

   End Sub

   ''' <summary>
   ''' Updates the user interface based on the current settings
   ''' </summary>
   Private Sub PopulateUI()

      Try

         ' Populate the date/time picker controls
         Appointment.Duration = New TimeSpan(0, 5, 0)
         Me.Appointment.Reminder.Enabled = True
         Me.lblRecurrenceInfo.Text = Me.GetRecurrenceInfoText

         Dim interval As DateTime = Me.Appointment.StartTime
         Me.jsccStartDate.Value = interval.Date
         ' The time control gets the full value, but only its TimeOfDay is read back, so its date
         ' part does not matter.
         Me.jsccStartTime.Value = interval

      Catch ex As Exception
         LogError.Write(ex, "PopulateUI")
      End Try

   End Sub

#Region " Helper Methods "

   ''' <summary>
   ''' Converts values from a tri-state checkbox to a true or false.
   ''' </summary>
   ''' <param name="triState">The TriState object to transform into a true or false.</param>
   ''' <returns>True or false</returns>
   ''' <remarks>
   ''' Used for all Checked Boolean values to be stored as True or False.
   ''' </remarks>
   Private Function TransformTriStateValues(ByVal triState As Janus.Windows.Schedule.TriState) As Boolean

      ' Any state other than True, including an indeterminate one, becomes False.
      If triState = Janus.Windows.Schedule.TriState.True Then
         Return True
      Else
         Return False
      End If

   End Function

   ''' <summary>
   ''' Converts true or false to a value understood by the Janus tristate object.
   ''' </summary>
   ''' <param name="Value">A boolean value.</param>
   ''' <returns>a value with the Janus Tristate object will accept: on, off, unknown.</returns>
   ''' <remarks>
   ''' A boolean value of true or false typically stored in a database is not understood
   ''' by the tristate check box. This method converts it to useful values for the janus tristate object.
   ''' </remarks>
   Private Function TransformTriStateValues(ByVal Value As Boolean) As Janus.Windows.Schedule.TriState

      If Value = True Then
         Return Janus.Windows.Schedule.TriState.True
      Else
         Return Janus.Windows.Schedule.TriState.False
      End If

   End Function

   ''' <summary>
   ''' Concatenates the separate date and time values into a complete start date/time value.
   ''' </summary>
   ''' <returns>Start date/time value.</returns>
   Private Function GetCompleteStartDate() As DateTime

      ' Takes only the date from the date control and only the time from the time control. For
      ' example, a date control showing any time plus a time control at 9:30 gives 9:30 on the
      ' chosen date.
      GetCompleteStartDate = Me.jsccStartDate.Value.Date
      GetCompleteStartDate = GetCompleteStartDate.Add(Me.jsccStartTime.Value.TimeOfDay)

   End Function

   ''' <summary>
   ''' Concatenates the enumerated days of the week into a comma delimited string.
   ''' </summary>
   ''' <param name="daysOfWeek">A days of week enumerator object.</param>
   ''' <returns>A string of days of week.</returns>
   ''' <remarks>Note the comma space after the last day of the week string.
   ''' This method correctly removes that before returning the string.</remarks>
   Private Function GetDayOfWeekText(ByVal daysOfWeek As ScheduleDayOfWeek) As String

      GetDayOfWeekText = ""

      If (daysOfWeek And ScheduleDayOfWeek.Monday) <> 0 Then
         GetDayOfWeekText = GetDayOfWeekText & "Monday, "
      End If
      If (daysOfWeek And ScheduleDayOfWeek.Tuesday) <> 0 Then
         GetDayOfWeekText = GetDayOfWeekText & "Tuesday, "
      End If
      If (daysOfWeek And ScheduleDayOfWeek.Wednesday) <> 0 Then
         GetDayOfWeekText = GetDayOfWeekText & "Wednesday, "
      End If
      If (daysOfWeek And ScheduleDayOfWeek.Thursday) <> 0 Then
         GetDayOfWeekText = GetDayOfWeekText & "Thursday, "
      End If
      If (daysOfWeek And ScheduleDayOfWeek.Friday) <> 0 Then
         GetDayOfWeekText = GetDayOfWeekText & "Friday, "
      End If
      If (daysOfWeek And ScheduleDayOfWeek.Saturday) <> 0 Then
         GetDayOfWeekText = GetDayOfWeekText & "Saturday, "
      End If
      If (daysOfWeek And ScheduleDayOfWeek.Sunday) <> 0 Then
         GetDayOfWeekText = GetDayOfWeekText & "Sunday, "
      End If

      ' Remove the trailing comma space
      GetDayOfWeekText = GetDayOfWeekText.Remove(GetDayOfWeekText.Length - 2, 2)

   End Function

#End Region

   ''' <summary>
   ''' Gets a description of the recurrence pattern.
   ''' </summary>
   Private Function GetRecurrenceInfoText() As String

      Try

         Dim recurrenceInfo As String = "Occurs every "

         ' Check whether a recurrence pattern has been created
         Dim PluginRecurrencePattern As RecurrencePattern = Appointment.RecurrencePattern
         ' With no pattern yet, a default one effective today is described instead, so the label
         ' never shows an empty pattern.
         If PluginRecurrencePattern Is Nothing Then
            PluginRecurrencePattern = New RecurrencePattern()
            PluginRecurrencePattern.PatternStartDate = Now.Date
         End If
         ' Append recurrence pattern based on recurrence type
         Select Case PluginRecurrencePattern.RecurrenceType

               ' Daily recurrence
            Case RecurrenceType.Daily
               Select Case PluginRecurrencePattern.DailyRecurrenceMode
                  Case DailyRecurrenceMode.EveryNDays
                     ' An interval of 1 reads "every day". An interval of 3 reads "every 3 days".
                     If PluginRecurrencePattern.Interval = 1 Then
                        recurrenceInfo = recurrenceInfo & "day"
                     Else
                        recurrenceInfo = recurrenceInfo & PluginRecurrencePattern.Interval & " days"
                     End If
                  Case DailyRecurrenceMode.EveryWeekDay
                     recurrenceInfo = recurrenceInfo & "weekday"
                  Case DailyRecurrenceMode.EveryWeekendDay
                     recurrenceInfo = recurrenceInfo & "weekend day"
               End Select

               ' Weekly recurrence
            Case RecurrenceType.Weekly
               ' An interval of 1 gives "Occurs every Monday, Friday". An interval of 2 gives
               ' "Occurs every 2 weeks on Monday, Friday".
               If PluginRecurrencePattern.Interval > 1 Then
                  recurrenceInfo = recurrenceInfo & PluginRecurrencePattern.Interval & " weeks on "
               End If
               recurrenceInfo = recurrenceInfo & Me.GetDayOfWeekText(PluginRecurrencePattern.DayOfWeek)

               ' Monthly recurrence
            Case RecurrenceType.Monthly
               ' Intervals of 0 and 1 are both described as every month.
               If PluginRecurrencePattern.Interval <= 1 Then
                  recurrenceInfo = recurrenceInfo & "day " & PluginRecurrencePattern.DayOfMonth & " of every month"
               Else
                  recurrenceInfo = recurrenceInfo & "day " & PluginRecurrencePattern.DayOfMonth & " of every " & PluginRecurrencePattern.Interval & " months"
               End If

               ' Monthly recurrence modifier
            Case RecurrenceType.MonthNth
               recurrenceInfo = recurrenceInfo & PluginRecurrencePattern.OccurrenceInMonth & " " & Me.GetDayOfWeekText(PluginRecurrencePattern.DayOfWeek)
               If PluginRecurrencePattern.Interval <= 1 Then
                  recurrenceInfo = recurrenceInfo & " of every month"
               Else
                  recurrenceInfo = recurrenceInfo & " of every " & PluginRecurrencePattern.Interval & " months"
               End If

               ' Yearly recurrence
            Case RecurrenceType.Yearly
               ' GetMonthName accepts only 1 to 13. Any other MonthOfYear throws and the label
               ' shows "n/a".
               recurrenceInfo = recurrenceInfo & Globalization.DateTimeFormatInfo.CurrentInfo.GetMonthName(PluginRecurrencePattern.MonthOfYear) & " " & PluginRecurrencePattern.DayOfMonth

               ' Yearly recurrence modifier
            Case RecurrenceType.YearNth
               recurrenceInfo = recurrenceInfo & PluginRecurrencePattern.OccurrenceInMonth & " " & Me.GetDayOfWeekText(PluginRecurrencePattern.DayOfWeek)
               recurrenceInfo = recurrenceInfo & " of " & Globalization.DateTimeFormatInfo.CurrentInfo.GetMonthName(PluginRecurrencePattern.MonthOfYear)

         End Select

         ' Append other properties of the recurrence pattern

         recurrenceInfo = recurrenceInfo & " effective " & PluginRecurrencePattern.PatternStartDate.ToShortDateString

         ' StartTime is a time of day. It is added to today's date only so that ToShortTimeString
         ' can format it in the current culture.
         Dim localMidnight As DateTime = Now.Date.Add(PluginRecurrencePattern.StartTime)

         recurrenceInfo = recurrenceInfo & " at " & localMidnight.ToShortTimeString

         Return recurrenceInfo

      Catch ex As Exception
         LogError.Write(ex, "GetRecurrenceInfoText")
      End Try

      ' Reached only when building the text threw an exception.
      Return "n/a"

   End Function

   ''' <summary>
   ''' Saves the Smart Notes User Settings information.
   ''' </summary>
   Private Sub SaveSmartRuleTable()

      Try
         ' Write the control values and the ticked queries back to the alert.
         Me.Appointment.StartTime = Me.GetCompleteStartDate()
         Me.Appointment.Duration = New TimeSpan(0, 5, 0)
         Dim QueryExtension As String = ".qry"
         If Me.cboApplyEntity.SelectedItem IsNot Nothing Then
            Select Case Me.cboApplyEntity.SelectedItem.ToString.ToUpper
               Case "COMPANIES"
                  QueryExtension = ".cry"
               Case "GROUPS"
                  QueryExtension = ".gry"
               Case "OPPORTUNITIES"
                  QueryExtension = ".ory"
            End Select
         End If
         Dim SelectedQueries As String = ""
         For Each QueryName As Object In Me.lstQueriesContacts.CheckedItems
            SelectedQueries = SelectedQueries & QueryName.ToString & QueryExtension & ";"
         Next
         Me.Appointment.Tag = SelectedQueries
         If Not Me.Schedule.Appointments.Contains(Me.Appointment) Then
            Me.Schedule.Appointments.Add(Me.Appointment)
         End If

         ' Saves the whole schedule, not just this appointment. uiBtnSave has DialogResult OK, so
         ' the form closes even if saving fails; the failure is only logged.
         PreferencesSmartNotes.SaveRulesEmail(Me.Schedule)

      Catch ex As Exception
         LogError.Write(ex, "SaveSmartRuleTable")
      End Try

   End Sub

   Private Sub RefreshQueryListAll()

      Try
         Dim info As FileInfo

         ' The list is rebuilt from disk each time, so check marks always come from
         ' Appointment.Tag again. Ticks the user made but did not store in Tag are lost on every
         ' refresh.
         Me.lstQueriesContacts.Items.Clear()
         Dim QueryPath As New DirectoryInfo(Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Queries\")
         ' Each record type has its own query extension: QRY for contacts, CRY for companies, GRY
         ' for groups and ORY for opportunities. No selection or an unknown item falls back to
         ' contacts.
         Dim Filter As String = "*.QRY"
         If Not cboApplyEntity.SelectedItem Is Nothing Then
            ' These case labels must match the cboApplyEntity item texts after ToUpper. Renaming
            ' an item in the designer silently falls through to the contacts extension.
            Select Case cboApplyEntity.SelectedItem.ToString.ToUpper
               Case "CONTACTS"
                  Filter = "*.QRY"
               Case "COMPANIES"
                  Filter = "*.CRY"
               Case "GROUPS"
                  Filter = "*.GRY"
               Case "OPPORTUNITIES"
                  Filter = "*.ORY"
               Case Else
                  Filter = "*.QRY"
            End Select
         End If
         For Each info In QueryPath.GetFiles(Filter)
            If Appointment.Tag Is Nothing Then
               ' Cuts the last four characters, the dot and the three-letter extension. For
               ' example, "Leads.qry" is listed as "Leads".
               Me.lstQueriesContacts.Items.Add(info.Name.Substring(0, info.Name.Length - 4), False)
            Else
               ' A query is checked when Appointment.Tag contains its full file name with
               ' extension, followed by ";", compared in upper case. For example, a Tag of
               ' "Leads.qry;Old.qry;" checks "Leads" and "Old".
               Me.lstQueriesContacts.Items.Add(info.Name.Substring(0, info.Name.Length - 4), ((";" & Appointment.Tag.ToString.ToUpper).Contains(";" & info.Name.Substring(0, info.Name.Length).ToUpper & ";")))
            End If
         Next

      Catch ex As Exception
         LogError.Write(ex, "LoadQueryList")
      End Try

   End Sub

   Private Sub uiBtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnSave.Click
      SaveSmartRuleTable()
   End Sub

   Private Sub btnQueryNewContact_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQueryNewContact.Click

      Try
         ' SelectedItem is not checked for Nothing here. The constructor selects index 0, and the
         ' DropDownList style keeps a selection from then on.
         Select Case Me.cboApplyEntity.SelectedItem.ToString.ToUpper
            Case "CONTACTS"
               HostApplication.UILookupManager.ShowAdvancedQuery(Nothing)

            Case "COMPANIES"
               HostApplication.UILookupManager.ShowAdvancedCompanyQuery(Nothing)

            Case "GROUPS"
               HostApplication.UILookupManager.ShowAdvancedGroupQuery(Nothing)

            Case "OPPORTUNITIES"
               HostApplication.UILookupManager.ShowAdvancedOpportunityQuery(Nothing)

            Case Else
               HostApplication.UILookupManager.ShowAdvancedQuery(Nothing)
         End Select

         ' Reloads from disk so that query files now in the Queries folder are listed and their
         ' check marks are taken again from Appointment.Tag.
         Me.RefreshQueryListAll()

      Catch ex As Exception
         LogError.Write(ex, "btnCreateQuery_Click")
      End Try

   End Sub

   Private Sub btnQueryEditContact_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQueryEditContact.Click

      Try
         ' An index of -1 means no query is selected.
         If Me.lstQueriesContacts.SelectedIndex > -1 Then
            Select Case Me.cboApplyEntity.SelectedItem.ToString.ToUpper
               Case "CONTACTS"
                  ' The extensions here must match the filters in RefreshQueryListAll. The file is
                  ' closed before the query window opens.
                  Dim Criteria As Act.Framework.Lookups.Criteria()
                  Using File As New FileStream(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Queries\" & Me.lstQueriesContacts.SelectedItem.ToString & ".qry", FileMode.Open)
                     Criteria = HostFramework.Lookups.LoadLookupCriteria(File)
                  End Using
                  HostApplication.UILookupManager.ShowAdvancedQuery(Criteria)
               Case "COMPANIES"
                  Dim Criteria As Act.Framework.Lookups.Criteria()
                  Using File As New FileStream(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Queries\" & Me.lstQueriesContacts.SelectedItem.ToString & ".cry", FileMode.Open)
                     Criteria = HostFramework.Lookups.LoadLookupCriteria(File)
                  End Using
                  HostApplication.UILookupManager.ShowAdvancedCompanyQuery(Criteria)
               Case "GROUPS"
                  Dim Criteria As Act.Framework.Lookups.Criteria()
                  Using File As New FileStream(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Queries\" & Me.lstQueriesContacts.SelectedItem.ToString & ".gry", FileMode.Open)
                     Criteria = HostFramework.Lookups.LoadLookupCriteria(File)
                  End Using
                  HostApplication.UILookupManager.ShowAdvancedGroupQuery(Criteria)
               Case "OPPORTUNITIES"
                  Dim Criteria As Act.Framework.Lookups.Criteria()
                  Using File As New FileStream(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Queries\" & Me.lstQueriesContacts.SelectedItem.ToString & ".ory", FileMode.Open)
                     Criteria = HostFramework.Lookups.LoadLookupCriteria(File)
                  End Using
                  HostApplication.UILookupManager.ShowAdvancedOpportunityQuery(Criteria)
               Case Else
                  Dim Criteria As Act.Framework.Lookups.Criteria()
                  Using File As New FileStream(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Queries\" & Me.lstQueriesContacts.SelectedItem.ToString & ".qry", FileMode.Open)
                     Criteria = HostFramework.Lookups.LoadLookupCriteria(File)
                  End Using
                  HostApplication.UILookupManager.ShowAdvancedQuery(Criteria)
            End Select
         Else
            MessageBox.Show("Please select an item from the list.", "Smart Notes", MessageBoxButtons.OK, MessageBoxIcon.Information)
         End If
         RefreshQueryListAll()

      Catch ex As Exception
         LogError.Write(ex, "btnQueryEdit_Click")
      End Try

   End Sub

   Private Sub btnQueryDeleteContact_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQueryDeleteContact.Click

      Try
         If Me.lstQueriesContacts.SelectedIndex > -1 Then
            ' Uses the same extension mapping and contacts fallback as RefreshQueryListAll, so the
            ' file deleted is the one that was listed.
            Dim QueryExtension As String = ".qry"
            If Me.cboApplyEntity.SelectedItem IsNot Nothing Then
               Select Case Me.cboApplyEntity.SelectedItem.ToString.ToUpper
                  Case "COMPANIES"
                     QueryExtension = ".cry"
                  Case "GROUPS"
                     QueryExtension = ".gry"
                  Case "OPPORTUNITIES"
                     QueryExtension = ".ory"
               End Select
            End If
            Dim QueryPath As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Queries\" & Me.lstQueriesContacts.SelectedItem.ToString & QueryExtension
            ' If the file is already gone, nothing is deleted and no message is shown. The list is
            ' still refreshed below.
            If File.Exists(QueryPath) Then
               ' Button2 (No) is the default, so pressing Enter does not delete the file.
               If MessageBox.Show("Delete the query file named '" & Me.lstQueriesContacts.SelectedItem.ToString & "'?", "Smart Notes", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                  File.Delete(QueryPath)
               End If
            End If
         Else
            MessageBox.Show("Please select an item from the list.", "Smart Notes", MessageBoxButtons.OK, MessageBoxIcon.Information)
         End If
         RefreshQueryListAll()

      Catch ex As Exception
         LogError.Write(ex, "btnQueryDelete_Click")
      End Try

   End Sub

   Private Sub cboEntity_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboApplyEntity.SelectedIndexChanged
      RefreshQueryListAll()
   End Sub

   Private Sub uiBtnEditRecurrence_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnEditRecurrence.Click

      ' Create instance of the recurrence pattern form
      Dim recurrencePatternForm As New frmRecurrencePattern

      ' Display the form
      recurrencePatternForm.ShowRecurrenceForm(Me.Appointment)

      ' Extract the recurrence information if the dialog result was OK
      If recurrencePatternForm.DialogResult = DialogResult.OK Then

         ' Check whether appointment is an occurrence
         If Not Appointment.MasterAppointment Is Nothing Then

            ' Use the master appointment 
            ' when an occurrence of a regularly occurring appointment is moved 
            ' using this method, the start time etc., of the given occurrence 
            ' are adjusted accordingly to the recurrence pattern.
            Appointment = Appointment.MasterAppointment
            Me.lblRecurrenceInfo.Text = Me.GetRecurrenceInfoText

         Else

            ' Otherwise, update the recurrence info text
            Me.lblRecurrenceInfo.Text = Me.GetRecurrenceInfoText

         End If
      End If

   End Sub

End Class
