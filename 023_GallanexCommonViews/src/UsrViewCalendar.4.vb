' Rebuilds the calendar from stored preferences and the current filter selections. It registers
' the appointment fields on the schedule, the day view and the timeline. It gathers the enabled
' type, priority, resource and user rows into arrays and queries the activities for the visible
' date range. It then adds those activities, plus any enabled project sub-entities, as
' appointments. Display settings read at the start are stored in class-level fields before any
' appointment is added, so they are in place when `AddActivityToSchedule` and
' `AddSubEntityToSchedule` run. The colours, icons, filters, timeline groups and the auto-refresh
' timer are reapplied only after the items are in place.
Imports System.IO.Path

Imports Microsoft.Win32.TaskScheduler

Imports Act.Framework
Imports Act.Framework.Utils
Imports Act.Framework.MutableEntities
Imports Act.Framework.ActivityResources
Imports Act.Framework.ActivityResources.QueryExtensions
Imports Act.Framework.Activities
Imports Act.Framework.Activities.QueryExtensions
Imports Act.Framework.CustomEntities
Imports Act.Framework.CustomEntities.QueryExtensions

Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.GridEx

Imports Janus.Windows.Schedule
Imports Janus.Windows.TimeLine
Imports System.ComponentModel
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Dashboards
Imports DevComponents.DotNetBar
Imports DevExpress.XtraReports.UI
Imports Gallanex.Common.Reporting

Partial Public Class UsrViewCalendar
	Inherits System.Windows.Forms.UserControl

#Region "RefreshCalendar"
	''' <summary>
	''' Refreshes the whole calendar. The view-dependent layout settings at the top are applied
	''' first, even when there is no host or login. All data work happens inside a `Try`, whose
	''' `Finally` always restores the cursor and closes the progress form.
	''' </summary>
	Public Sub RefreshCalendar()

		' In work-week view, `Dates` is padded by appending the day after its last date until it
		' holds at least `WorkWeekDaysCount` days. For example, with one date and a count of 5,
		' four following days are added.
		If Schedule1.View = ScheduleView.WorkWeek Then
			Do Until Schedule1.Dates.Count > WorkWeekDaysCount - 1
				Schedule1.Dates.Add(Schedule1.Dates(Schedule1.Dates.Count - 1).AddDays(1))
			Loop
			calendar1.SelectionStyle = CalendarSelectionStyle.WorkWeek
		Else
			calendar1.SelectionStyle = CalendarSelectionStyle.Schedule
		End If

		' Only the exact string "TRUE" hides the all-day area; an empty or any other value shows
		' it.
		If PreferencesCVP.GetValue("Calendar.Hide.Timeless") = "TRUE" Then
			Schedule1.ShowAllDayArea = False
		Else
			Schedule1.ShowAllDayArea = True
		End If

		' Day and week views get a light selection colour with `Blend` 0; every other view gets a
		' darker blue with `Blend` 1.
		If Schedule1.View = ScheduleView.DayView Or Schedule1.View = ScheduleView.Week Then
			Schedule1.SelectedFormatStyle.BackColor = Color.FromArgb(153, 180, 209)
			Schedule1.SelectedFormatStyle.Blend = 0
		Else
			Schedule1.SelectedFormatStyle.BackColor = Color.FromArgb(3, 30, 209)
			Schedule1.SelectedFormatStyle.Blend = 1
		End If

		' Everything below needs a host framework, a logged-on user, a preferences object and a
		' master switch set to "TRUE"; if any is missing, the refresh stops here with only the
		' layout settings above applied.
		If HostFramework Is Nothing Then Return
		If Not HostFramework.IsLoggedOn Then Return
		If PreferencesCVP Is Nothing Then Return
		If PreferencesCVP.GetValue("MasterSwitch") <> "TRUE" Then Return

		' Rebuilt each refresh: the task grid columns are taken in display position order, and
		' only visible ones are kept.
		GridEXVisibleColumnList = New System.Collections.ArrayList
		For iColumn As Integer = 0 To usrGridExSchedule.GridEXTasks.RootTable.Columns.Count - 1
			Dim xColumn As GridEXColumn = usrGridExSchedule.GridEXTasks.RootTable.Columns.GetColumnInPosition(iColumn)
			If xColumn.Visible Then GridEXVisibleColumnList.Add(xColumn)
		Next

		' The drop-downs and header dates are synced to the schedule date before any data is
		' loaded. Timeline selectors are rebound only in timeline mode.
		SyncCalendarDropDowns(Schedule1.Date)
		SyncACTHeaderDates()
		If ViewModeCurrent = ViewMode.Timeline Then BindSelectorsAll()

		' The current cursor is kept so the `Finally` block can put it back after the wait cursor.
		Dim cCurCursor As Cursor = Cursor.Current
		Try

			' A new progress form is created on every refresh. It is shown only when more than
			' 1000 activities are loaded, but it is always closed in `Finally`.
			oProgress = New frmProgressBar
			oProgress.Text = "I-Calendar"
			oProgress.Owner = HostApplication
			Cursor.Current = Cursors.WaitCursor

			sContactsDisplayType = PreferencesCVP.GetValue("Schedule.ContactsDisplay")
			sContactsDisplayOrder = PreferencesCVP.GetValue("Schedule.ContactsDisplayOrder")
			' An empty display order falls back to "LASTNAME".
			If sContactsDisplayOrder = String.Empty Then sContactsDisplayOrder = "LASTNAME"

			lisOrganzer = PreferencesCVP.GetValue("Calendar.ACTInvitationAlwaysAccept") = "TRUE"
			sAccessorName = HostFramework.Contacts.GetMyRecord.FullName

			' `IIf` returns `Object`, so the `True`/`False` result is converted back into the
			' Boolean field; any value but "TRUE" means `False`.
			lEachFieldOnItsOwnLine = IIf(PreferencesCVP.GetValue("Schedule.EachFieldOnItsOwnLine") = "TRUE", True, False)
			lFieldLabel = IIf(PreferencesCVP.GetValue("Schedule.FieldLabels") = "TRUE", True, False)
			' The label length defaults to 3. An unparsable stored value is swallowed by the empty
			' `Catch`, leaving 3.
			lFieldLabelLength = 3
			If PreferencesCVP.GetValue("Schedule.FieldLabels.Length") <> String.Empty Then
				Try
					lFieldLabelLength = Convert.ToInt32(PreferencesCVP.GetValue("Schedule.FieldLabels.Length"))
				Catch ex As Exception

				End Try
			End If

			lCompressBlankFields = IIf(PreferencesCVP.GetValue("Schedule.CompressBlankFields") = "TRUE", True, False)
			sDividerCharacter = PreferencesCVP.GetValue("Schedule.FieldDivider").ToString

			' "(none)" becomes a single space; any other divider is padded on both sides, so "|"
			' becomes " | ".
			If sDividerCharacter = "(none)" Then

				sDividerCharacter = " "
			Else

				sDividerCharacter = " " & sDividerCharacter & " "
			End If

			lHideMyName = PreferencesCVP.GetValue("Schedule.HideMyName")
			lHideIconAndText = IIf(PreferencesCVP.GetValue("Schedule.HideIconAndText") = "TRUE", True, False)
			lShowOutlook = IIf(PreferencesCVP.GetValue("Calendar.Show.OutlookTasks") = "TRUE", True, False)
			lShowActColorRules = IIf(PreferencesCVP.GetValue("Calendar.Color.UseACTColors") = "TRUE", True, False)
			lShowInvitations = IIf(PreferencesCVP.GetValue("Calendar.ACTInvitationAlwaysShow") = "TRUE", True, False)
			lShowSecondaryIcons = IIf(PreferencesCVP.GetValue("Schedule.DisplayIconsSecondary") = "TRUE", True, False)
			lShowMultipleResources = IIf(PreferencesCVP.GetValue("Calendar.MultipleResources") = "TRUE", True, False)

			lInvitationStatus = IIf(PreferencesCVP.GetValue("Schedule.DisplayIconsInvitations") = "TRUE", True, False)
			lProjectStatus = IIf(PreferencesCVP.GetValue("Schedule.DisplayIconProjectTotals") = "TRUE", True, False)

			' `HourFormat` keeps its previous value when the preference is empty or is not a whole
			' number.
			If PreferencesCVP.GetValue("Calendar.HourFormat") <> String.Empty Then
				Try
					HourFormat = Convert.ToInt32(PreferencesCVP.GetValue("Calendar.HourFormat"))
				Catch ex As Exception

				End Try
			End If

			' An empty field list on `Schedule1` is taken as the first run. Both schedule controls
			' then get the same fields in the same order, and later checks look only at
			' `Schedule1.Fields` on the assumption that they stay in step.
			If Schedule1.Fields.Count = 0 Then
#Region "Add Schedule Fields"
				Schedule1.Fields.Add(New ScheduleField("isCleared"))
				ScheduleDayView.Fields.Add(New ScheduleField("isCleared"))

				Schedule1.Fields.Add(New ScheduleField("ico_TypeName"))
				ScheduleDayView.Fields.Add(New ScheduleField("ico_TypeName"))

				Schedule1.Fields.Add(New ScheduleField("ico_Invitation"))
				ScheduleDayView.Fields.Add(New ScheduleField("ico_Invitation"))

				Schedule1.Fields.Add(New ScheduleField("ico_IsRecurringEvent"))
				ScheduleDayView.Fields.Add(New ScheduleField("ico_IsRecurringEvent"))

				Schedule1.Fields.Add(New ScheduleField("ico_hasDetails"))
				ScheduleDayView.Fields.Add(New ScheduleField("ico_hasDetails"))

				Schedule1.Fields.Add(New ScheduleField("ico_IsAlarmed"))
				ScheduleDayView.Fields.Add(New ScheduleField("ico_IsAlarmed"))

				Schedule1.Fields.Add(New ScheduleField("ico_IsPrivate"))
				ScheduleDayView.Fields.Add(New ScheduleField("ico_IsPrivate"))

				Schedule1.Fields.Add(New ScheduleField("ico_ActivitySeries"))
				ScheduleDayView.Fields.Add(New ScheduleField("ico_ActivitySeries"))

				Schedule1.Fields.Add(New ScheduleField("ico_ProjectTotals"))
				ScheduleDayView.Fields.Add(New ScheduleField("ico_ProjectTotals"))

				Schedule1.Fields.Add(New ScheduleField("EntityManagerName"))
				ScheduleDayView.Fields.Add(New ScheduleField("EntityManagerName"))

				Schedule1.Fields.Add(New ScheduleField("ScheduledWith"))
				ScheduleDayView.Fields.Add(New ScheduleField("ScheduledWith"))

				Schedule1.Fields.Add(New ScheduleField("ScheduledFor"))
				ScheduleDayView.Fields.Add(New ScheduleField("ScheduledFor"))

				Schedule1.Fields.Add(New ScheduleField("Resources"))
				ScheduleDayView.Fields.Add(New ScheduleField("Resources"))

				Schedule1.Fields.Add(New ScheduleField("AssociatedWith"))
				ScheduleDayView.Fields.Add(New ScheduleField("AssociatedWith"))

#End Region
			End If

			' Owners are assigned to both schedule controls before the binding members and
			' appointments are reset below.
			SetSchedule1Owners()
			SetScheduleDayViewOwners()

			If Not Timeline Is Nothing Then
#Region "TimeLine"
				' The timeline group state is saved before fields and items change. It is restored
				' near the end, just before `Refetch`.
				SaveGroupsState(Timeline.TimeLineControl)

#Region "Timeline Fields"
				' Each timeline field is added only when no field of that name exists, so repeated
				' refreshes do not create duplicates.
				If Timeline.Fields("isCleared") Is Nothing Then Timeline.Fields.Add(New TimeLineField("isCleared"))
				If Timeline.Fields("ico_TypeName") Is Nothing Then Timeline.Fields.Add(New TimeLineField("ico_TypeName"))
				If Timeline.Fields("ico_Invitation") Is Nothing Then Timeline.Fields.Add(New TimeLineField("ico_Invitation"))
				If Timeline.Fields("ico_IsRecurringEvent") Is Nothing Then Timeline.Fields.Add(New TimeLineField("ico_IsRecurringEvent"))
				If Timeline.Fields("ico_hasDetails") Is Nothing Then Timeline.Fields.Add(New TimeLineField("ico_hasDetails"))
				If Timeline.Fields("ico_IsAlarmed") Is Nothing Then Timeline.Fields.Add(New TimeLineField("ico_IsAlarmed"))
				If Timeline.Fields("ico_IsPrivate") Is Nothing Then Timeline.Fields.Add(New TimeLineField("ico_IsPrivate"))
				If Timeline.Fields("ico_ActivitySeries") Is Nothing Then Timeline.Fields.Add(New TimeLineField("ico_ActivitySeries"))
				If Timeline.Fields("ico_ProjectTotals") Is Nothing Then Timeline.Fields.Add(New TimeLineField("ico_ProjectTotals"))
				If Timeline.Fields("EntityManagerName") Is Nothing Then Timeline.Fields.Add(New TimeLineField("EntityManagerName"))

				Dim lProject As Boolean = False
				If Timeline.Fields("ACTIVITY Scheduled With") Is Nothing Then Timeline.Fields.Add(New TimeLineField("ACTIVITY Scheduled With"))
				If Timeline.Fields("ACTIVITY Scheduled For") Is Nothing Then Timeline.Fields.Add(New TimeLineField("ACTIVITY Scheduled For"))
				If Timeline.Fields("ACTIVITY Associated With") Is Nothing Then Timeline.Fields.Add(New TimeLineField("ACTIVITY Associated With"))
				If Timeline.Fields("ACTIVITY Resources") Is Nothing Then Timeline.Fields.Add(New TimeLineField("ACTIVITY Resources"))
				If Timeline.Fields("ACTIVITY Priority") Is Nothing Then Timeline.Fields.Add(New TimeLineField("ACTIVITY Priority"))
				If Timeline.Fields("ACTIVITY Type") Is Nothing Then Timeline.Fields.Add(New TimeLineField("ACTIVITY Type"))
				If Timeline.Fields("ACTIVITY Regarding") Is Nothing Then Timeline.Fields.Add(New TimeLineField("ACTIVITY Regarding"))

				' With activity tracking on for the current database, up to four timeline group
				' fields are named as the project entity name, a space and the group preference.
				' For example, entity "Project" and group "Status" give "Project Status".
				If Preferences.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch") = "TRUE" Then
					If EntityManagerProject IsNot Nothing Then
#Region "ProjectTrackingTimeline"
						Dim sName As String

						sName = EntityManagerProject.ManagedEntity.Name & " " & Preferences.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch.Timeline.Group1")
						If sName <> String.Empty Then
							If Timeline.Fields(sName) Is Nothing Then Timeline.Fields.Add(New TimeLineField(sName))
						End If

						sName = EntityManagerProject.ManagedEntity.Name & " " & Preferences.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch.Timeline.Group2")
						If sName <> String.Empty Then
							If Timeline.Fields(sName) Is Nothing Then Timeline.Fields.Add(New TimeLineField(sName))
						End If
						sName = EntityManagerProject.ManagedEntity.Name & " " & Preferences.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch.Timeline.Group3")
						If sName <> String.Empty Then
							If Timeline.Fields(sName) Is Nothing Then Timeline.Fields.Add(New TimeLineField(sName))
						End If
						sName = EntityManagerProject.ManagedEntity.Name & " " & Preferences.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch.Timeline.Group4")
						If sName <> String.Empty Then
							If Timeline.Fields(sName) Is Nothing Then Timeline.Fields.Add(New TimeLineField(sName))
						End If

#End Region
					End If
				End If
#End Region

#End Region
			End If

			' Binding members are reset to the same activity property names on both schedule
			' controls each refresh, with no data member.
			Schedule1.OwnerMember = ""
			Schedule1.DataMember = Nothing
			Schedule1.TextMember = "ScheduledWith"
			Schedule1.DescriptionMember = "Regarding"
			Schedule1.StartTimeMember = "OccurTime"
			Schedule1.EndTimeMember = "OccurEndTime"

			Schedule1.AppointmentSettingsMember = "AppointmentLayout"
			Schedule1.RecurrenceInfoMember = "AppointmentRecurrencePatten"

			ScheduleDayView.OwnerMember = ""
			ScheduleDayView.DataMember = Nothing
			ScheduleDayView.TextMember = "ScheduledWith"
			ScheduleDayView.DescriptionMember = "Regarding"
			ScheduleDayView.StartTimeMember = "OccurTime"
			ScheduleDayView.EndTimeMember = "OccurEndTime"
			ScheduleDayView.AppointmentSettingsMember = "AppointmentLayout"
			ScheduleDayView.RecurrenceInfoMember = "AppointmentRecurrencePatten"

			ImageListAppointments.Images.Clear()

			' Format conditions are cleared so that the later `BindColors` and
			' `ApplyIconConditions` calls rebuild them from scratch.
			Schedule1.FormatConditions.Clear()
			Schedule1.FormatConditions.Clear()
			ScheduleDayView.FormatConditions.Clear()
			ScheduleDayView.FormatConditions.Clear()

			If Timeline IsNot Nothing Then
				Timeline.FormatConditions.Clear()
			End If

			' Any per-date background colour from an earlier refresh is cleared for every
			' displayed date.
			For Each d As Date In Schedule1.Dates
				Schedule1.SetDateBackColor(d, Color.Empty)
			Next

			' Only the exact string "FALSE" forces plain white appointments with black text. Any
			' other value resets colours and gradient so the colour rules can set them.
			If PreferencesCVP.GetValue("Calendar.UseGradientFill") = "FALSE" Then
				Schedule1.AppointmentsFormatStyle.BackColor = Color.White
				ScheduleDayView.AppointmentsFormatStyle.BackColor = Color.White
				Schedule1.AppointmentsFormatStyle.ForeColor = Color.Black
			Else
				Schedule1.AppointmentsFormatStyle.BackColor = Nothing
				Schedule1.AppointmentsFormatStyle.BackColorGradient = Nothing
				Schedule1.AppointmentsFormatStyle.BackgroundGradientMode = Janus.Windows.Schedule.BackgroundGradientMode.None
				ScheduleDayView.AppointmentsFormatStyle.BackColor = Nothing
				ScheduleDayView.AppointmentsFormatStyle.BackColorGradient = Nothing
				ScheduleDayView.AppointmentsFormatStyle.BackgroundGradientMode = Janus.Windows.Schedule.BackgroundGradientMode.None
			End If

			' For each enabled colour rule tied to a column, the column's data member is added as
			' a field to both schedules and the timeline when missing, so the rule has a value to
			' test. Any failure here is swallowed so the refresh carries on.
			Try
				If Not AryColorRules Is Nothing Then
					For Each xGridExColorRule As GridExFunctions.myGridEXFormatCondition In AryColorRules
						If CType(xGridExColorRule, GridEXFormatCondition).Enabled = True Then

							If CType(xGridExColorRule, GridEXFormatCondition).Column Is Nothing Then
								'ok no column
							Else

								Dim sField As String = CType(xGridExColorRule, GridEXFormatCondition).Column.DataMember.ToString

								'check for field in schedule appointment collection and timeline collection
								If Not Schedule1.Fields.Contains(sField) Then
									Schedule1.Fields.Add(New ScheduleField(CType(xGridExColorRule, GridEXFormatCondition).Column.DataMember.ToString))
									ScheduleDayView.Fields.Add(New ScheduleField(CType(xGridExColorRule, GridEXFormatCondition).Column.DataMember.ToString))
								End If

								If Timeline IsNot Nothing Then
									If Not Timeline.Fields.Contains(sField) Then
										Timeline.Fields.Add(New TimeLineField(CType(xGridExColorRule, GridEXFormatCondition).Column.DataMember.ToString))
									End If
								End If

							End If

						End If
					Next

				End If

			Catch ex As Exception

			End Try

#Region "Calendar Task List"

			Dim iVisibleTypeCount, iVisiblePriorityCount, iVisibleResourceCount, iVisibleOwnerCount As Integer
			Dim cntr As Integer
			Dim aryPriority(), aryTypes() As Integer
			Dim aryOwners() As Guid
			Dim aryListOfResources() As String

			' In timeline mode, with tracking on and "HideCore" set, the type list is hidden and
			' no types count as selected. That leaves `aryTypes` empty, and the activity query
			' further down is skipped.
			If ViewModeCurrent = ViewMode.Timeline And Preferences.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch.Timeline.HideCore") = "TRUE" And (Preferences.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch") = "TRUE") Then
				iVisibleTypeCount = 0
				GridEX_Types.Visible = False
			Else
				' Each filter list is read in two passes: first the enabled rows are counted, then
				' an array of exactly that size is filled with their keys.
				For Each xRow As DataRow In odsTypes.Tables("Rules").Rows
					If CType(xRow("isEnabled"), Boolean) = True Then iVisibleTypeCount += 1
				Next xRow
				GridEX_Types.Visible = True
			End If

			' `ReDim` to `0 To count - 1` gives an exact-size array. For example, 3 enabled rows
			' out of 5 give a length of 3, and a count of 0 gives an empty array.
			ReDim aryTypes(0 To iVisibleTypeCount - 1)
			If ViewModeCurrent = ViewMode.Timeline And Preferences.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch.Timeline.HideCore") = "TRUE" And (Preferences.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch") = "TRUE") Then
				iVisibleTypeCount = 0
			Else
				cntr = 0
				For Each xRow As DataRow In odsTypes.Tables("Rules").Rows
					If CType(xRow("isEnabled"), Boolean) = True Then
						aryTypes(cntr) = CInt(xRow("Key"))
						cntr += 1
					End If
				Next xRow
			End If

			' Enabled priority keys are collected as integers; an empty result makes the refresh
			' return before querying.
			For Each xRow As DataRow In odsPriorities.Tables("Rules").Rows
				If CType(xRow("isEnabled"), Boolean) = True Then iVisiblePriorityCount += 1
			Next xRow
			ReDim aryPriority(0 To iVisiblePriorityCount - 1)
			cntr = 0
			For Each xRow As DataRow In odsPriorities.Tables("Rules").Rows
				If CType(xRow("isEnabled"), Boolean) = True Then
					aryPriority(cntr) = CInt(xRow("Key"))
					cntr += 1
				End If
			Next xRow

			' Enabled resource names are collected as strings. They are matched against each
			' activity's resource names further down.
			For Each xRow As DataRow In odsResouces.Tables("Rules").Rows
				If CType(xRow("isEnabled"), Boolean) = True Then iVisibleResourceCount += 1
			Next xRow

			ReDim aryListOfResources(0 To iVisibleResourceCount - 1)
			cntr = 0
			For Each xRow As DataRow In odsResouces.Tables("Rules").Rows
				If CType(xRow("isEnabled"), Boolean) = True Then
					aryListOfResources(cntr) = CType(xRow("Key"), String)
					cntr += 1
				End If
			Next xRow

			For Each xRow As DataRow In odsAvailUsers.Tables("Rules").Rows
				If CType(xRow("isEnabled"), Boolean) = True Then iVisibleOwnerCount += 1
			Next xRow

			ReDim aryOwners(0 To iVisibleOwnerCount - 1)
			cntr = 0
			For Each xRow As DataRow In odsAvailUsers.Tables("Rules").Rows
				If CType(xRow("isEnabled"), Boolean) = True Then
					' Owner keys are parsed as GUIDs. A key that does not parse throws, and the
					' outer `Catch` logs it.
					aryOwners(cntr) = New Guid(xRow("Key").ToString)
					cntr += 1
				End If
			Next xRow

#End Region

			' `cBackColor` is used as the row text colour on the themed background. Any brightness
			' below 0.75 gives light gray, and 0.75 or above gives black; for example, 0.8 gives
			' black.
			Dim cBackColor As Color = Color.White

			If ThemeBackgroundColor.GetBrightness < 0.25 Then
				cBackColor = Color.LightGray
			ElseIf ThemeBackgroundColor.GetBrightness < 0.5 Then
				cBackColor = Color.LightGray
			ElseIf ThemeBackgroundColor.GetBrightness < 0.75 Then
				cBackColor = Color.LightGray
			Else
				cBackColor = Color.Black
			End If

			' With theming off, the task list and calendar use the theme-off colours; otherwise
			' they take the theme background, with the text colour picked above.
			If ThemeStatus = False Then

				usrViewTaskList.GetGridExControl.RowFormatStyle.ForeColor = ThemeOffForeColor
				usrViewTaskList.GetGridExControl.RowFormatStyle.BackColor = ThemeOffBackColor
				usrViewTaskList.GetGridExControl.BackColor = ThemeOffBackColor

				calendar1.BackColor = ThemeOffBackColor
			Else
				usrViewTaskList.GetGridExControl.RowFormatStyle.ForeColor = cBackColor
				usrViewTaskList.GetGridExControl.RowFormatStyle.BackColor = ThemeBackgroundColor
				usrViewTaskList.GetGridExControl.BackColor = ThemeBackgroundColor

				calendar1.BackColor = ThemeBackgroundColor

				calendar1.OfficeCustomColor = ThemeBackgroundColor
			End If


			' A list where not every row is enabled is highlighted with red text on pale yellow,
			' to show a filter is active. For example, 3 of 4 priorities enabled gives 3 <> 4, so
			' it is highlighted.
			If aryPriority.Length <> odsPriorities.Tables("Rules").Rows.Count Then
				GridEX_Priorities.RowFormatStyle.ForeColor = Color.Red
				GridEX_Priorities.RowFormatStyle.BackColor = Color.FromArgb(255, 255, 192)
				GridEX_Priorities.BackColor = Color.FromArgb(255, 255, 192)
			Else
				If ThemeStatus = False Then
					GridEX_Priorities.RowFormatStyle.ForeColor = ThemeOffForeColor
					GridEX_Priorities.RowFormatStyle.BackColor = ThemeOffBackColor
					GridEX_Priorities.BackColor = ThemeOffBackColor
				Else
					GridEX_Priorities.RowFormatStyle.ForeColor = cBackColor
					GridEX_Priorities.RowFormatStyle.BackColor = ThemeBackgroundColor
					GridEX_Priorities.BackColor = ThemeBackgroundColor
				End If
			End If

			If aryTypes.Length <> odsTypes.Tables("Rules").Rows.Count Then
				GridEX_Types.RowFormatStyle.ForeColor = Color.Red
				GridEX_Types.RowFormatStyle.BackColor = Color.FromArgb(255, 255, 192)
				GridEX_Types.BackColor = Color.FromArgb(255, 255, 192)
			Else
				If ThemeStatus = False Then
					GridEX_Types.RowFormatStyle.ForeColor = ThemeOffForeColor
					GridEX_Types.RowFormatStyle.BackColor = ThemeOffBackColor
					GridEX_Types.BackColor = ThemeOffBackColor
				Else
					GridEX_Types.RowFormatStyle.ForeColor = cBackColor
					GridEX_Types.RowFormatStyle.BackColor = ThemeBackgroundColor
					GridEX_Types.BackColor = ThemeBackgroundColor
				End If
			End If

			If aryListOfResources.Length <> odsResouces.Tables("Rules").Rows.Count Then
				GridEX_Resources.RowFormatStyle.ForeColor = Color.Red
				GridEX_Resources.RowFormatStyle.BackColor = Color.FromArgb(255, 255, 192)
				GridEX_Resources.BackColor = Color.FromArgb(255, 255, 192)
			Else
				If ThemeStatus = False Then
					GridEX_Resources.RowFormatStyle.ForeColor = ThemeOffForeColor
					GridEX_Resources.RowFormatStyle.BackColor = ThemeOffBackColor
					GridEX_Resources.BackColor = ThemeOffBackColor
				Else
					GridEX_Resources.RowFormatStyle.ForeColor = cBackColor
					GridEX_Resources.RowFormatStyle.BackColor = ThemeBackgroundColor
					GridEX_Resources.BackColor = ThemeBackgroundColor
				End If

			End If

			If aryOwners.Length <> odsAvailUsers.Tables("Rules").Rows.Count Then
				GridEx_Users.RowFormatStyle.ForeColor = Color.Red
				GridEx_Users.RowFormatStyle.BackColor = Color.FromArgb(255, 255, 192)
				GridEx_Users.BackColor = Color.FromArgb(255, 255, 192)
			Else
				If ThemeStatus = False Then
					GridEx_Users.RowFormatStyle.ForeColor = ThemeOffForeColor
					GridEx_Users.RowFormatStyle.BackColor = ThemeOffBackColor
					GridEx_Users.BackColor = ThemeOffBackColor
				Else
					GridEx_Users.RowFormatStyle.ForeColor = cBackColor
					GridEx_Users.RowFormatStyle.BackColor = ThemeBackgroundColor
					GridEx_Users.BackColor = ThemeBackgroundColor
				End If
			End If

			' All existing appointments and timeline items are removed before this refresh's data
			' is added.
			Schedule1.Appointments.Clear()
			ScheduleDayView.Appointments.Clear()

			If Timeline IsNot Nothing Then
				Timeline.Items.Clear()
			End If

			' Colours are bound here for the header step and bound again after the items are
			' added.
			BindColors(PreferencesCVP.xmlFileNameColorRules)
			UpdateCalendarHeader()

			' The header month starts at the first date's month if the next 6 days stay in it, or
			' else the following month. It ends at the last date's month if that date's day is
			' above 6, or else the previous month. For example, a first date on the 29th of month
			' 1 and a last date on the 3rd of month 3 both resolve to month 2, so one month name
			' is shown, followed by the last date's year.
			If Timeline IsNot Nothing Then

				Dim iMonthStartDate, iMonthEndDate As Short

				iMonthStartDate = 0
				iMonthEndDate = 0

				If Timeline.FirstDate.Month = Timeline.FirstDate.AddDays(6).Month Then
					iMonthStartDate = Timeline.FirstDate.Month
				Else
					iMonthStartDate = Timeline.FirstDate.AddMonths(1).Month
				End If

				If Timeline.LastDate.Day > 6 Then
					iMonthEndDate = Timeline.LastDate.Month
				Else
					iMonthEndDate = Timeline.LastDate.AddMonths(-1).Month
				End If

				If iMonthStartDate = iMonthEndDate Then
					Timeline.lblCalendarHeader.Text = MonthName(iMonthStartDate, False) & " " & Timeline.LastDate.Year.ToString
				Else
					Timeline.lblCalendarHeader.Text = MonthName(iMonthStartDate, False) & " - " & MonthName(iMonthEndDate, False) & " " & Timeline.LastDate.Year.ToString
				End If
			End If

			' The task list is cleared first, so it stays empty if one of the early returns below
			' is taken.
			usrViewTaskList.CurrentActivityList = Nothing

			' With no priorities, no users, or no resources while resource rows exist, there is
			' nothing to show. These returns still run the `Finally` block.
			If aryPriority.Length = 0 Then
				'no more priorities defined
				Return 'nothing to do
			End If
			If aryListOfResources.Length = 0 And odsResouces.Tables("Rules").Rows.Count <> 0 Then
				'no more resource selected
				Return 'nothing to do
			End If
			If aryOwners.Length = 0 Then
				'no more users selected
				Return 'nothing to do
			End If

			' No activities are queried when no type is selected, including when types are hidden
			' in the timeline.
			If aryTypes.Length <> 0 Then
#Region "Data Searched"

				' Activities are fetched for the visible date range, limited by the type, priority
				' and owner arrays and by the cleared, private and timeless preferences.
				CurrentActivityList = Gallanex.Common.Classes.Activities.GetActivitiesForCalendar(HostFramework, _
				VisibleStartDate, VisibleEndDate, _
				aryTypes, aryPriority, aryOwners, _
				PreferencesCVP.GetValue("Calendar.Show.Cleared") = "TRUE", _
				PreferencesCVP.GetValue("Calendar.Show.Private") = "TRUE", _
				PreferencesCVP.GetValue("Only Show Timeless") = "TRUE")

				usrViewTaskList.CurrentActivityList = CurrentActivityList

				' The task list's last refresh time is set two seconds before now, and then the
				' list is refreshed from the new activity list.
				usrViewTaskList.SetLastRefreshTime(Now.AddSeconds(-2))
				usrViewTaskList.RefreshList()

#End Region
			Else
				CurrentActivityList = Nothing
			End If


			If Not CurrentActivityList Is Nothing Then

				' The progress bar is shown only for more than 1000 activities. Its maximum is the
				' activity count, and its caption shows the count and the first and last displayed
				' dates.
				If CurrentActivityList.Count > 1000 Then

					oProgress.Text = CurrentActivityList.Count.ToString & " activities " & Schedule1.Dates(0).ToShortDateString & " to " & Schedule1.Dates(Schedule1.Dates.Count - 1).ToShortDateString
					oProgress.Visible = True
					oProgress.ProgressBar1.Value = 1
					oProgress.ProgressBar1.Maximum = CurrentActivityList.Count
					oProgress.Show()
					oProgress.Refresh()
					oProgress.TopMost = True
				End If

				Dim bInitialized As Boolean = True

				If EntityManagerProject IsNot Nothing Then
					lProjectManagerAvailable = True
				Else
					lProjectManagerAvailable = False
				End If

				' `AryActivityIDs` starts empty on each refresh.
				AryActivityIDs = New System.Collections.ArrayList
				If EntityManagerProject IsNot Nothing Then
					lProjectSubEntity = True
				Else
					lProjectSubEntity = False
				End If

				For Each oActivity As Activity In CurrentActivityList

					' Resource filtering applies only when some resource rows are disabled. An
					' activity is then added once, at its first resource whose name is enabled;
					' `Exit For` prevents adding it again for later matches. An activity with no
					' enabled resource, or no resources at all, is left out.
					If aryListOfResources.Length <> odsResouces.Tables("Rules").Rows.Count Then

						For Each currentResource As ActivityResource In oActivity.Resources

							If Array.IndexOf(aryListOfResources, currentResource.Name) > -1 Then

								AddActivityToSchedule(oActivity)

								Exit For

							End If

						Next

					Else

						' With every resource row enabled, each fetched activity is added without
						' checking its resources.
						AddActivityToSchedule(oActivity)

					End If
				Next

			End If

			' Project sub-entities are added only when a project view row and a project entity
			' manager exist, and the tracking switch for the current mode (schedule or timeline)
			' is "TRUE".
			If Not ProjectViewsRow Is Nothing Then
				If Not EntityManagerProject Is Nothing Then

					Dim bshowWithCalendar As Boolean = False

					If ViewModeCurrent = ViewMode.Schedule And Preferences.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch.Calendar") = "TRUE" Then
						bshowWithCalendar = True
					End If

					If ViewModeCurrent = ViewMode.Timeline And Preferences.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch.Timeline") = "TRUE" Then
						bshowWithCalendar = True
					End If

					If bshowWithCalendar = True Then

						' The start and end date fields are looked up from the view row's
						' configured names on the project entity.
						StartDateFieldDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByANYString(ProjectViewsRow.CalendarStartDate, EntityManagerProject)
						EndDateFieldDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByANYString(ProjectViewsRow.CalendarEndDate, EntityManagerProject)

						'complex description
						Dim aryDescription As String() = ProjectViewsRow.CalendarDescription.ToString.Split(CType(";", Char))
						If aryDescription.Length > 0 Then LabelFieldDescriptor1 = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByANYString(aryDescription(0).ToString, EntityManagerProject)
						If aryDescription.Length > 1 Then LabelFieldDescriptor2 = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByANYString(aryDescription(1).ToString, EntityManagerProject)
						If aryDescription.Length > 2 Then LabelFieldDescriptor3 = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByANYString(aryDescription(2).ToString, EntityManagerProject)

						' Sub-entities are drawn only when the start, end and first label fields
						' all resolve.
						If Not StartDateFieldDescriptor Is Nothing And Not EndDateFieldDescriptor Is Nothing And Not LabelFieldDescriptor1 Is Nothing Then

							For Each xSubEntity As CustomSubEntityGallanex In GetProjectEntitiesForCalendar()
								Dim dStartDate As Date = StartDateFieldDescriptor.GetValue(xSubEntity)
								Dim dEndDate As Date = EndDateFieldDescriptor.GetValue(xSubEntity)
								Dim sDescription1 As String = LabelFieldDescriptor1.GetValue(xSubEntity)
								Dim sDescription2 As String = String.Empty
								If Not LabelFieldDescriptor2 Is Nothing Then
									' Each extra label is prefixed with a carriage return, so the
									' second text is "", or vbCr plus label 2, optionally followed
									' by vbCr plus label 3.
									sDescription2 = sDescription2 & vbCr & LabelFieldDescriptor2.GetValue(xSubEntity)
								End If
								If Not LabelFieldDescriptor3 Is Nothing Then
									sDescription2 = sDescription2 & vbCr & LabelFieldDescriptor3.GetValue(xSubEntity)
								End If
								' A missing first label falls back to the project entity's name.
								If sDescription1 Is Nothing Then
									sDescription1 = EntityManagerProject.ManagedEntity.Name
								End If
								' A sub-entity whose end date is before its start date is skipped;
								' an equal start and end is kept.
								If dEndDate >= dStartDate Then
									AddSubEntityToSchedule(xSubEntity, dStartDate, dEndDate, sDescription1, sDescription2)
								End If
							Next
						End If
					End If
				End If
			End If

			' Timeline items are bound to the "StartTime", "EndTime" and "Text" members.
			If Not Timeline Is Nothing Then
				Timeline.SetStartTimeMember("StartTime")
				Timeline.SetEndTimeMember("EndTime")
				Timeline.SetTextMember("Text")
			End If

			' After all items are in place, the date range, colours, icon conditions, view filter
			' and timeline groups are applied. This order is kept so that these steps see the full
			' item set.
			BindDateRange(True)

			BindColors(PreferencesCVP.xmlFileNameColorRules)
			ApplyIconConditions()

			ScheduleApplyFilter(Schedule1.View)
			SetTimeLineGroups()

			' Auto-refresh interval: 0 minutes gives 30 seconds; otherwise minutes × 60000 ms,
			' with a floor of 6000 ms. For example, 2.5 gives 150000 ms, and 0.05 gives 3000,
			' which is raised to 6000. An unparsable value gives 750000 ms.
			If Preferences.GetValue("View.AutoRefresh") = "TRUE" Then
				TimerRefresh.Enabled = True
				Try
					If CDec(Preferences.GetValue("View.AutoRefreshMinutes")) = 0 Then
						TimerRefresh.Interval = 30000 '30 seconds
					Else
						TimerRefresh.Interval = Convert.ToInt32(60000 * CDec(Preferences.GetValue("View.AutoRefreshMinutes")))
					End If
					If TimerRefresh.Interval < 6000 Then TimerRefresh.Interval = 6000
				Catch ex As Exception
					TimerRefresh.Interval = 750000
				End Try

			Else
				TimerRefresh.Enabled = False
			End If

			RefreshStatusBar()
			RefreshTaskList()

			' The day view follows the first selected day of the main schedule.
			ScheduleDayView.Date = Schedule1.SelectedDays.Start
			' The saved group state is restored first, then the timeline refetches its items and
			' repaints.
			If Not Timeline Is Nothing Then
				RestoreGroupsState(Timeline.TimeLineControl)
				Timeline.Refetch()
				Timeline.Refresh()
			End If
		Catch ex As Exception
			' Any failure ends the refresh and is logged under the name shown; the calendar keeps
			' whatever was added up to that point.
			LogError.Write(ex, "RefreshCalendarViewPlus")
		Finally
			Cursor.Current = cCurCursor

			If oProgress IsNot Nothing Then oProgress.Close()
		End Try


	End Sub
#End Region

End Class
