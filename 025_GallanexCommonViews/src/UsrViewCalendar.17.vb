' Fills in default calendar preferences, adapts the toolbar's command styles to its width,
' rebuilds the schedule's owner columns and the timeline's groups from stored preferences, and
' sets which panels are open for a dashboard layout. Settings are read and written as strings
' through PreferencesCVP and compared against "TRUE". The "Calendar.MultipleColumns" value (USER,
' RESOURCE, TYPE, PRIORITYNAME) chooses both the schedule's owner source and the timeline's
' default grouping. Owner columns come from the "Rules" tables of odsAvailUsers, odsResouces,
' odsTypes and odsPriorities, sorted by SortID and filtered on isEnabled. The toolbar resize
' handler detaches itself while it restyles commands and reattaches when it is done.
Imports Act.Framework
Imports Janus.Windows.Schedule
Imports gcalendar
Imports gextension
Imports gdata
Imports Microsoft.Win32.TaskScheduler
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports Janus.Windows.UI.CommandBars
Imports Janus.Windows.TimeLine
Imports Act.Shared.Collections
Imports System.ComponentModel
Imports Janus.Windows.UI.Dock
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Classes
Imports System.Globalization

Partial Public Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl

#Region " Windows Form Designer generated code "

#Region " Code for managing the panels on the view "

#End Region

#End Region

#Region "Control Creation and Setup"
	''' <summary>
	''' Writes a default only where the stored value is empty, so a value the user has already set,
	''' "FALSE" included, is kept, and running this again changes nothing; any exception is logged
	''' under usrViewCalendar:SetDefaultPreferences and not rethrown.
	''' </summary>
	Private Sub SetDefaultPreferences()
		Try
			If PreferencesCVP.GetValue("Calendar.Show.Cleared") = String.Empty Then PreferencesCVP.SetValue("Calendar.Show.Cleared", "FALSE")
			If PreferencesCVP.GetValue("Calendar.Show.Private") = String.Empty Then PreferencesCVP.SetValue("Calendar.Show.Private", "TRUE")
			If PreferencesCVP.GetValue("Calendar.Hide.Timeless") = String.Empty Then PreferencesCVP.SetValue("Calendar.Hide.Timeless", "FALSE")
			If PreferencesCVP.GetValue("Calendar.Show.OutlookTasks") = String.Empty Then PreferencesCVP.SetValue("Calendar.Show.OutlookTasks", "FALSE")
			If PreferencesCVP.GetValue("Calendar.Panels.Filter.Locked") = String.Empty Then PreferencesCVP.SetValue("Calendar.Panels.Filter.Locked", "TRUE")
			If PreferencesCVP.GetValue("Calendar.Color.UseACTColors") = String.Empty Then PreferencesCVP.SetValue("Calendar.Color.UseACTColors", "FALSE")
		Catch ex As System.Exception
			Gallanex.Common.Utilities.LogError.Write(ex, "usrViewCalendar:SetDefaultPreferences")
		End Try
	End Sub

#End Region

#Region "Toolbar code"

	Private Sub AddHandlersToolbar()
		' Removing before adding keeps a single subscription, because RemoveHandler with the same
		' AddressOf delegate drops a matching one, so calling this repeatedly does not stack
		' Resize handlers.
		RemoveHandlersToolbar()
		AddHandler uicalendarToolbar.Resize, AddressOf uicalendarToolbar_Resize
	End Sub
	Private Sub RemoveHandlersToolbar()
		RemoveHandler uicalendarToolbar.Resize, AddressOf uicalendarToolbar_Resize
	End Sub
	''' <summary>
	''' Collapses the less important commands to image-only as the toolbar narrows, with cumulative
	''' thresholds; for example, width 800 is below 1000, 860 and 825, so Help, Print, Export,
	''' Settings, Columns and View Mode lose their text while Documents and Query keep it, and width
	''' 650 also collapses Documents and Query.
	''' </summary>
	Private Sub uicalendarToolbar_Resize(ByVal sender As Object, ByVal e As System.EventArgs)
		Try
			' A zero width returns before anything is detached, so styles stay as they were and
			' the handler remains subscribed.
			If CType(sender, Janus.Windows.UI.CommandBars.UICommandBar).Width = 0 Then Exit Sub

			' Detaching first keeps the style changes below, which can alter the bar's layout,
			' from re-entering this handler while it runs.
			RemoveHandlersToolbar()
			RemoveHandler uicalendarToolbar.Resize, AddressOf uicalendarToolbar_Resize
			'Clean out the toolbar to redisplay appropriate commands.  Make new commands vislbe.
			Me.mnuHelp.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Default
			Me.PRINT.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Default
			Me.EXPORT2EXCEL.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Default
			Me.REFRESHTASKS3.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Default
			Me.mnuSettings.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Default
			Me.mnuColumns.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Default
			Me.mnuViewMode.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Default
			' mnuQuery1, mnuDocuments1 and mnuColor2 are reset here but no width check switches
			' them to Image, so this method leaves them in the Default style.
			Me.mnuQuery1.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Default
			Me.mnuDocuments1.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Default
			Me.mnuQuery.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Default
			Me.mnuDocuments.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Default
			Me.mnuColor2.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Default
			' Because every command is first reset to Default, widening the bar restores text
			' labels; the checks below only ever downgrade commands to Image.
			Dim ControlWidth As Integer = CType(sender, Janus.Windows.UI.CommandBars.UICommandBar).Width

			If ControlWidth < 1000 Then
				'Hide the text on the toolbar less important items
				mnuHelp.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image
				PRINT.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image
				EXPORT2EXCEL.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image
			End If
			If ControlWidth < 860 Then
				mnuSettings.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image
			End If
			If ControlWidth < 825 Then
				mnuColumns.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image
				mnuViewMode.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image
			End If
			If ControlWidth < 720 Then
				mnuColumns.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image
				mnuViewMode.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image
			End If
			If ControlWidth < 700 Then
				mnuDocuments.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image
				mnuQuery.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image
			End If

			' If any step above throws, the empty Catch skips this line and the handler stays
			' detached until AddHandlersToolbar is called again.
			AddHandlersToolbar()
		Catch ex As System.Exception
		End Try
	End Sub
#End Region

#Region "Timeline Code"

	''' <summary>
	''' Rebuilds the schedule's owner columns from the source picked by "Calendar.MultipleColumns",
	''' then tries to keep the owner that was current before the rebuild.
	''' </summary>
	Private Sub SetScheduleOwners()
		Try

			Dim ScheduledFor As Janus.Windows.Schedule.ScheduleAppointmentOwner
			' Captured before Owners.Clear so the selection can be matched by Value at the end.
			Dim lastOwner As Janus.Windows.Schedule.ScheduleAppointmentOwner = Schedule1.CurrentOwner
			If Schedule1.Owners.Count <> 0 Then
				'Clear all available owners
				Schedule1.Owners.Clear()
			End If

			' Dragging is turned off only when the value is exactly "TRUE"; any other value,
			' including empty, allows the default drag behavior.
			If PreferencesCVP.GetValue("Schedule.StopMouseDrag") = "TRUE" Then
				Schedule1.AllowAppointmentDrag = AllowAppointmentDrag.None
			Else
				Schedule1.AllowAppointmentDrag = AllowAppointmentDrag.Default
			End If
			Dim MultipleColumn As Boolean = True
			' Week and Month views show one column unless "Calendar.MultipleColumns.Monthly" is
			' "TRUE"; every other view goes on to the Select below.
			If Schedule1.View = ScheduleView.Week Or Schedule1.View = ScheduleView.Month Then
				If PreferencesCVP.GetValue("Calendar.MultipleColumns.Monthly") = "TRUE" Then
					MultipleColumn = True
				Else
					MultipleColumn = False
				End If
			Else
				MultipleColumn = True
			End If

			If MultipleColumn = False Then
				Schedule1.MultiOwner = False
			Else
				' An empty or unrecognised value reaches Case Else, which turns multi-owner off
				' and clears OwnerMember.
				Select Case PreferencesCVP.GetValue("Calendar.MultipleColumns")
					Case "USER"
						'Display multi owners
						Schedule1.MultiOwner = True
						' User owners take Value and Text from Column2 and Key from the "Key"
						' column, and are added in SortID order, which becomes the column order.
						Dim ods As New DataView
						ods.Table = odsAvailUsers.Tables("Rules")
						ods.Sort = "SortID"
						Dim x As DataRowView
						For Each x In ods
							If x.Row("isEnabled") = True Then
								ScheduledFor = New Janus.Windows.Schedule.ScheduleAppointmentOwner(x.Row("Column2"), CType(x.Row("Column2"), String), 5)
								ScheduledFor.Key = CType(x.Row("Key"), String)
								If ScheduledFor.Schedule IsNot Nothing Then ScheduledFor.Schedule.Appointments.Clear()
								ScheduledFor.ImageIndex = -1
								' A stored color other than null or -1 tints that user's column by
								' adding a working-hours range that spans the schedule's work
								' start, end and work week; Color.FromArgb reads the stored
								' integer as a packed ARGB value.
								If x.Row("FormatStyle_BackColor") IsNot DBNull.Value AndAlso x.Row("FormatStyle_BackColor") <> -1 Then
									Dim wr As New ScheduleHourRange()
									wr.StartTime = Schedule1.WorkStartTime
									wr.EndTime = Schedule1.WorkEndTime
									wr.DayOfWeek = Schedule1.WorkWeek
									wr.IsWorkingTime = True
									wr.FormatStyle.BackColor = Color.FromArgb(CInt(x.Row("FormatStyle_BackColor")))
									wr.AlternatingFormatStyle.BackColor = Color.FromArgb(CInt(x.Row("FormatStyle_BackColor")))
									ScheduledFor.WorkingHourSchema.WorkingHoursRange.Add(wr)
								End If
								Schedule1.Owners.Add(ScheduledFor)
							End If
						Next
					Case "RESOURCE"
						'Display multi owners
						Schedule1.MultiOwner = True

						' The "(None)" owner is added before the resource owners; its Key is a new
						' GUID on every rebuild, but its Value stays "(None)", so the selection
						' restore at the end can still match it.
						If PreferencesCVP.GetValue("Calendar.DisplayUnAssignedColumn") = "TRUE" Then
							Dim unassign As String = "(None)"
							ScheduledFor = New Janus.Windows.Schedule.ScheduleAppointmentOwner(unassign, unassign, 5)
							ScheduledFor.Key = System.Guid.NewGuid.ToString
							If ScheduledFor.Schedule IsNot Nothing Then ScheduledFor.Schedule.Appointments.Clear()
							ScheduledFor.ImageIndex = -1
							Schedule1.Owners.Add(ScheduledFor)
						End If

						Dim ods3 As New DataView
						ods3.Table = odsResouces.Tables("Rules")
						ods3.Sort = "SortID"
						Dim x3 As DataRowView
						For Each x3 In ods3
							If x3.Row("isEnabled") = True Then
								ScheduledFor = New Janus.Windows.Schedule.ScheduleAppointmentOwner(x3.Row("Column2"), CType(x3.Row("Column2"), String), 5)
								' Resource owners use Column2 for Value, Text and Key alike.
								ScheduledFor.Key = CType(x3.Row("Column2"), String)
								If ScheduledFor.Schedule IsNot Nothing Then ScheduledFor.Schedule.Appointments.Clear()
								ScheduledFor.ImageIndex = -1
								Schedule1.Owners.Add(ScheduledFor)
							End If
						Next

					Case "TYPE"
						'Display multi owners
						Schedule1.MultiOwner = True
						Dim ods2 As New DataView
						ods2.Table = odsTypes.Tables("Rules")
						ods2.Sort = "SortID"
						Dim x2 As DataRowView
						For Each x2 In ods2
							If x2.Row("isEnabled") = True Then
								ScheduledFor = New Janus.Windows.Schedule.ScheduleAppointmentOwner(x2.Row.Item("Column2"), CType(x2.Row.Item("Column2"), String), 5)
								' Type owners take their Key from column position 21 of the row
								' view rather than from a named column, so reordering the Rules
								' table's columns changes which field becomes the key; the
								' priority case below does the same.
								ScheduledFor.Key = CType(x2(21), String)
								If ScheduledFor.Schedule IsNot Nothing Then ScheduledFor.Schedule.Appointments.Clear()
								ScheduledFor.ImageIndex = -1
								Schedule1.Owners.Add(ScheduledFor)
							End If
						Next

					Case "PRIORITYNAME"
						'Display multi owners
						Schedule1.MultiOwner = True
						Dim ods2 As New DataView
						ods2.Table = odsPriorities.Tables("Rules")
						ods2.Sort = "SortID"
						Dim x2 As DataRowView
						For Each x2 In ods2
							If x2.Row("isEnabled") = True Then
								ScheduledFor = New Janus.Windows.Schedule.ScheduleAppointmentOwner(x2.Row("Column2"), CType(x2.Row("Column2"), String), 5)
								ScheduledFor.Key = CType(x2(21), String)
								If ScheduledFor.Schedule IsNot Nothing Then ScheduledFor.Schedule.Appointments.Clear()
								ScheduledFor.ImageIndex = -1
								Schedule1.Owners.Add(ScheduledFor)
							End If
						Next
					Case Else
						Schedule1.MultiOwner = False
						Schedule1.OwnerMember = ""
				End Select
			End If

			' The earlier selection is restored only when the rebuilt list still contains an
			' owner with the same Value; otherwise the schedule's own choice stands.
			If lastOwner IsNot Nothing Then
				If Schedule1.Owners.Count > 0 Then
					For Each RebuiltOwner As Janus.Windows.Schedule.ScheduleAppointmentOwner In Schedule1.Owners
						' Object.Equals also treats two Nothing values as equal, and the loop
						' stops at the first owner whose Value matches.
						If Object.Equals(RebuiltOwner.Value, lastOwner.Value) Then
							Schedule1.CurrentOwner = RebuiltOwner
							Exit For
						End If
					Next
				End If
			End If
		Catch ex As System.Exception
			Gallanex.Common.Utilities.LogError.Write(ex, "CalendarMultipleColumns")
		End Try
	End Sub

	''' <summary>
	''' Builds the timeline's grouping in one of two modes: when group1's DataMember preference for
	''' the current database is set, up to four custom groups are added and item drag is disabled;
	''' otherwise a single group chosen by "Calendar.MultipleColumns" is added, sorted descending,
	''' with default drag.
	''' </summary>
	Private Sub SetTimeLineGroups()
		Try
			If Timeline Is Nothing Then Exit Sub

			Timeline.ClearGroups()

			' Keys are prefixed with HostFramework.CurrentDatabase, so each database keeps its own
			' custom grouping.
			If PreferencesCVP.GetValue(HostFramework.CurrentDatabase & ".timeline.group1.DataMember") <> String.Empty Then
				' The inner Try means an exception while adding one group stops the later groups,
				' yet the drag setting and SetGroupByWidth below still run.
				Try
					If PreferencesCVP.GetValue(HostFramework.CurrentDatabase & ".timeline.group1.DataMember") <> String.Empty Then
						Dim TimelineGroup5 As Janus.Windows.TimeLine.TimeLineGroup = New Janus.Windows.TimeLine.TimeLineGroup()
						TimelineGroup5.Field = Timeline.Fields(PreferencesCVP.GetValue(HostFramework.CurrentDatabase & ".timeline.group1.DataMember"))
						' A group sorts ascending only when its Order value is "TRUE"; empty or
						' any other value gives descending.
						TimelineGroup5.SortOrder = CType(IIf(PreferencesCVP.GetValue(HostFramework.CurrentDatabase & ".timeline.group1.Order") = "TRUE", Janus.Windows.TimeLine.SortOrder.Ascending, Janus.Windows.TimeLine.SortOrder.Descending), Janus.Windows.TimeLine.SortOrder)
						Timeline.AddGroup(TimelineGroup5)
					End If

					' Groups two to four are checked independently, so group3 can be added even
					' when group2 has no DataMember.
					If PreferencesCVP.GetValue(HostFramework.CurrentDatabase & ".timeline.group2.DataMember") <> String.Empty Then
						Dim TimelineGroup5 As Janus.Windows.TimeLine.TimeLineGroup = New Janus.Windows.TimeLine.TimeLineGroup()
						TimelineGroup5.Field = Timeline.Fields(PreferencesCVP.GetValue(HostFramework.CurrentDatabase & ".timeline.group2.DataMember"))
						TimelineGroup5.SortOrder = CType(IIf(PreferencesCVP.GetValue(HostFramework.CurrentDatabase & ".timeline.group2.Order") = "TRUE", Janus.Windows.TimeLine.SortOrder.Ascending, Janus.Windows.TimeLine.SortOrder.Descending), Janus.Windows.TimeLine.SortOrder)
						Timeline.AddGroup(TimelineGroup5)
					End If

					If PreferencesCVP.GetValue(HostFramework.CurrentDatabase & ".timeline.group3.DataMember") <> String.Empty Then
						Dim TimelineGroup5 As Janus.Windows.TimeLine.TimeLineGroup = New Janus.Windows.TimeLine.TimeLineGroup()
						TimelineGroup5.Field = Timeline.Fields(PreferencesCVP.GetValue(HostFramework.CurrentDatabase & ".timeline.group3.DataMember"))
						TimelineGroup5.SortOrder = CType(IIf(PreferencesCVP.GetValue(HostFramework.CurrentDatabase & ".timeline.group3.Order") = "TRUE", Janus.Windows.TimeLine.SortOrder.Ascending, Janus.Windows.TimeLine.SortOrder.Descending), Janus.Windows.TimeLine.SortOrder)
						Timeline.AddGroup(TimelineGroup5)
					End If

					If PreferencesCVP.GetValue(HostFramework.CurrentDatabase & ".timeline.group4.DataMember") <> String.Empty Then
						Dim TimelineGroup5 As Janus.Windows.TimeLine.TimeLineGroup = New Janus.Windows.TimeLine.TimeLineGroup()
						TimelineGroup5.Field = Timeline.Fields(PreferencesCVP.GetValue(HostFramework.CurrentDatabase & ".timeline.group4.DataMember"))
						TimelineGroup5.SortOrder = CType(IIf(PreferencesCVP.GetValue(HostFramework.CurrentDatabase & ".timeline.group4.Order") = "TRUE", Janus.Windows.TimeLine.SortOrder.Ascending, Janus.Windows.TimeLine.SortOrder.Descending), Janus.Windows.TimeLine.SortOrder)
						Timeline.AddGroup(TimelineGroup5)
					End If
				Catch ex As System.Exception
					Gallanex.Common.Utilities.LogError.Write(ex, "SetTimeLineGroups:Custom")
				End Try
				Timeline.TimeLineControl.AllowItemDrag = Janus.Windows.TimeLine.AllowItemDrag.None
			Else
				Select Case PreferencesCVP.GetValue("Calendar.MultipleColumns")
					Case "USER"
						' Each default group is added only when the timeline has that field; Case
						' Else groups by ScheduledFor just as USER does.
						If Timeline.Fields("ScheduledFor") IsNot Nothing Then
							Dim TimelineGroup5 As Janus.Windows.TimeLine.TimeLineGroup = New Janus.Windows.TimeLine.TimeLineGroup()
							TimelineGroup5.Field = Timeline.Fields("ScheduledFor")
							TimelineGroup5.SortOrder = Janus.Windows.TimeLine.SortOrder.Descending
							Timeline.AddGroup(TimelineGroup5)
						End If

					Case "RESOURCE"
						If Timeline.Fields("ACTIVITY Resources") IsNot Nothing Then
							Dim TimelineGroup5 As Janus.Windows.TimeLine.TimeLineGroup = New Janus.Windows.TimeLine.TimeLineGroup()
							TimelineGroup5.Field = Timeline.Fields("ACTIVITY Resources")
							TimelineGroup5.SortOrder = Janus.Windows.TimeLine.SortOrder.Descending
							Timeline.AddGroup(TimelineGroup5)
						End If

					Case "TYPE"
						If Timeline.Fields("ACTIVITY Type") IsNot Nothing Then
							Dim TimelineGroup5 As Janus.Windows.TimeLine.TimeLineGroup = New Janus.Windows.TimeLine.TimeLineGroup()
							TimelineGroup5.Field = Timeline.Fields("ACTIVITY Type")
							TimelineGroup5.SortOrder = Janus.Windows.TimeLine.SortOrder.Descending
							Timeline.AddGroup(TimelineGroup5)
						End If

					Case "PRIORITYNAME"
						If Timeline.Fields("ACTIVITY Priority") IsNot Nothing Then
							Dim TimelineGroup5 As Janus.Windows.TimeLine.TimeLineGroup = New Janus.Windows.TimeLine.TimeLineGroup()
							TimelineGroup5.Field = Timeline.Fields("ACTIVITY Priority")
							TimelineGroup5.SortOrder = Janus.Windows.TimeLine.SortOrder.Descending
							Timeline.AddGroup(TimelineGroup5)
						End If

					Case Else
						If Timeline.Fields("ScheduledFor") IsNot Nothing Then
							Dim TimelineGroup5 As Janus.Windows.TimeLine.TimeLineGroup = New Janus.Windows.TimeLine.TimeLineGroup()
							TimelineGroup5.Field = Timeline.Fields("ScheduledFor")
							TimelineGroup5.SortOrder = Janus.Windows.TimeLine.SortOrder.Descending
							Timeline.AddGroup(TimelineGroup5)
						End If
				End Select

				Timeline.TimeLineControl.AllowItemDrag = Janus.Windows.TimeLine.AllowItemDrag.Default
			End If

			' Runs after either mode, including when no group was added.
			Timeline.SetGroupByWidth()

		Catch ex As System.Exception
			Gallanex.Common.Utilities.LogError.Write(ex, "SetTimeLineGroups:MultipleColumns")
		End Try
	End Sub

#Region " methods for mnu "

	''' <summary>
	''' Opens the two panel groups and closes the eight task, note, filter and rule panels; unlike
	''' the other methods here, an exception is passed back to the caller rather than logged.
	''' </summary>
	Private Sub PanelStatesDashBoard(ByVal PanelManager As UIPanelManager)
		Try
			UiPanelGroup1.Closed = False
			UiPanelGroupSideBar.Closed = False
			uiPanelGridExTasks.Closed = True
			uiPanelPowerNotes.Closed = True
			uiPanelTypes.Closed = True
			uiPanelUsers.Closed = True
			uiPanelColorRules.Closed = True
			uiPanelFilters.Closed = True
			uiPanelPriority.Closed = True
			uiPanelResources.Closed = True
		Catch ex As System.Exception
			Throw ex
		End Try
	End Sub
#End Region

#End Region

End Class
