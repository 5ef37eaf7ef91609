' Backs the ribbon actions of a calendar user control: opening a contact sub-entity, turning the
' activities on the schedule into the current contact lookup, merging selected activities into
' document templates, and print-previewing the schedule. CreateLookup and OpenDialogPrint walk
' Schedule1's appointments, whose Tag holds a Contact, a Google calendar EventEntry, a
' CustomSubEntityGallanex or, otherwise, an Activity, and they process only the Activity kind.
' Each method catches its own exceptions and writes them through LogError instead of raising them
' to the caller.
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.Groups
Imports Act.Data.Tables
Imports Act.Framework.Contacts
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Data
Imports Janus.Windows.Schedule
Imports Janus.Windows.GridEX
Imports Google
Imports gextension
Imports gcalendar
Imports Act.Framework.Companies
Imports Gallanex.Common.Utilities
Imports Act.Framework.CustomEntities
Imports Act.Shared
Imports Act.UI.UILookupManager

Partial Public Class UsrViewCalendar
	Inherits System.Windows.Forms.UserControl

#Region " INTERNAL MEMBERS "

#End Region

#Region " CONTROLS "
#End Region

#Region " RIBBON HELPER FUNCTIONS "

	''' <summary>
	''' Delegates to GotoContactSubEntity; any exception is logged under this method's tag and not
	''' passed on.
	''' </summary>
	Private Sub CreateLookupSubEntity(ByVal SubEntity As CustomSubEntityGallanex)
		Try
			GotoContactSubEntity(SubEntity)
		Catch ex As Exception
			LogError.Write(ex, "CreateLookupSubEntity:GotoContactSubEntity")
		End Try
	End Sub

	''' <summary>
	''' Collects the ActivityId of each Activity appointment, loads those activities, takes the
	''' contacts tied to them, makes those contacts the current contact list and switches to the
	''' contact list view.
	''' </summary>
	Private Sub CreateLookup()
		Try
			Dim intCount As Integer
			Dim appointment As Janus.Windows.Schedule.ScheduleAppointment
			' The upper bound is Count, so the array holds Count + 1 slots, indexed by the
			' appointment's position in Appointments. For example, with three appointments where
			' the second is a Contact, slots 0 and 2 receive ids and slots 1 and 3 are never
			' assigned.
			Dim sAppointmentGuidIndex(Schedule1.Appointments.Count) As Guid

			For Each appointment In Schedule1.Appointments
				' The empty branches skip contacts, Google events and sub-entities; any other Tag
				' is cast to Activity.
				If TypeOf appointment.Tag Is Contact Then
				ElseIf TypeOf appointment.Tag Is Google.GData.Calendar.EventEntry Then
				ElseIf TypeOf appointment.Tag Is CustomSubEntityGallanex Then
				Else
					Dim item As Activity
					item = CType(appointment.Tag, Activity)
					sAppointmentGuidIndex(intCount) = item.ActivityId
				End If
				' Increments for every appointment, not just activities, so each id stays at its
				' appointment's position.
				intCount += 1
			Next

			' The whole array, including the slots never assigned, is passed in one call.
			Dim sActivities() As Activity = Gallanex.Common.Classes.Activities.GetActivitiesByGuids(HostFramework, sAppointmentGuidIndex, True)

			Dim oCurrentContactList As Act.Framework.Contacts.ContactList
			oCurrentContactList = Gallanex.Common.Classes.Activities.GetCurrentContactsFromActivityList(HostFramework, sActivities)

			' The query of type CurrentContactList labels the new list, and ShowListView then
			' brings that list on screen.
			HostApplication.ApplicationState.SetCurrentContactList(oCurrentContactList, New SimpleContactQuery(Nothing, SimpleContactQuery.ContactQueryType.CurrentContactList), False)
			HostApplication.UIContactManager.ShowListView()

		Catch ex As Exception
			LogError.Write(ex, "CreateLookup")
		End Try
	End Sub

	''' <summary>
	''' Opens one modal print dialog for each selected Activity appointment, passing
	''' CreateTypeDefault through. The method returns early, with a message, when nothing is
	''' selected.
	''' </summary>
	Friend Sub OpenDialogPrint(ByVal CreateTypeDefault As Int32)
		Dim cursor As System.Windows.Forms.Cursor
		Try

			If Schedule1.SelectedAppointments.Count = 0 Then
				MessageBox.Show("Please select an appointment from the shedule to merge into the template.", "Gallanex.UI.Impact.Calendar.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
				Exit Sub
			End If

			'-- are extended custom tables tnstalled?
			If CustomSubEntity.GetEntityManager(HostFramework, ACTData.GALLANEX_EXTENDED_ACTIVITY) Is Nothing Then
				' Offered when no extended activity entity manager exists. On Yes, and only if
				' ExtendedCustomTablesInstalled returns True, preferences turn project tracking on
				' with the PROJECTS table and "Project Name" field keyed by database name, then
				' oDSSubEntities is reloaded. Declining or failing still continues the merge.
				If MessageBox.Show("Project tracking is not enabled in this database. Please enable project tracking before creating documents" & vbCr & vbCr & vbCr & "Enabled project tracking now?", "Impact - Calendar View Plus", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
					If CustomSubEntityRelations.ExtendedCustomTablesInstalled(HostFramework, PreferencesDIT, oDSSubEntities, True, True) Then
						PreferencesCVP.SetValue("Project.Switch", "TRUE")
						PreferencesCVP.SetValue(HostFramework.CurrentDatabase & ".Project.CustomTable", "PROJECTS")
						PreferencesCVP.SetValue(HostFramework.CurrentDatabase & ".Project.ProjectName.Field", "Project Name")
						oDSSubEntities = PreferencesDIT.GetSubEntitiesDataSet(HostFramework)
					End If
				End If
			End If

			' The bar appears only above five selections. With six selected its maximum is 6 and
			' it steps once per appointment, skipped ones included.
			If Schedule1.SelectedAppointments.Count > 5 Then
				oProgressBar = New frmProgressBar()
				oProgressBar.Text = "Gallanex.UI.Impact.Calendar.v4: Merging"
				oProgressBar.Visible = True
				oProgressBar.ProgressBar1.Value = 0
				oProgressBar.ProgressBar1.Maximum = Schedule1.SelectedAppointments.Count
				oProgressBar.Show()
				oProgressBar.Refresh()
			End If

			' The cursor is kept so both the normal exit and the catch can restore it.
			cursor = System.Windows.Forms.Cursor.Current
			System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
			Dim PrintPreviewRowCount As Int32 = Schedule1.SelectedAppointments.Count
			Dim PrintPreviewRow As Int32 = 0
			For Each appointment As Janus.Windows.Schedule.ScheduleAppointment In Schedule1.SelectedAppointments

				' Counts every selected appointment, skipped ones too, so the dialog gets the
				' position within the whole selection. With four selected and the second a
				' Contact, dialogs open as rows 1, 3 and 4 of 4.
				PrintPreviewRow += 1

				If Not oProgressBar Is Nothing Then
					If oProgressBar.Visible Then
						oProgressBar.ProgressBar1.PerformStep()
					End If
				End If

				' These skips come after the progress step, so the bar still advances for
				' non-activity appointments.
				If TypeOf appointment.Tag Is Contact Then Continue For
				If TypeOf appointment.Tag Is Google.GData.Calendar.EventEntry Then Continue For
				If TypeOf appointment.Tag Is CustomSubEntityGallanex Then Continue For

				Dim item As Activity
				item = CType(appointment.Tag, Activity)

				' ## CUSTOMENTITY - ADD ACTIVITY EXTENDED CUSTOM ENTITY
				' ADD PROPERTIES TO AN ACTIVITY.
				' Attached this activity to this extended custom entity

				Dim oSubEntity As CustomSubEntityGallanex = CustomSubEntityRelations.setActivityExtenedEntity(HostFramework, EntityDataMode, item, EntityManagerExtended, EntityManagerRelation)

				' Without a project entity manager, oProject stays Nothing and the dialog receives
				' Nothing.
				Dim oProject As CustomSubEntityGallanex = Nothing
				If Not EntityManagerProject Is Nothing Then oProject = CustomSubEntityRelations.getProjectActitityIsAttachedTo(HostFramework, EntityDataMode, item.ActivityId, EntityManagerProject)

				' Both stay Nothing in this method and go to the dialog as such.
				Dim oCustomEntityListAccounts As CustomEntityList(Of CustomSubEntityGallanex) = Nothing
				Dim oSubEntityManagerAccount As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
				'-- prepare the datatable for the activity
				Gallanex.Common.Classes.Activities.SyncTasksTableWithGridEx(HostFramework, Me.usrGridExSchedule.GridEXTasks, oDSTasks, GetDataMembersColorRule)
				' The task and contact tables are re-synced with the grid's columns on every
				' iteration, before each new row is built from them.
				Gallanex.Common.Classes.Activities.SyncContactsTableWithGridEx(HostFramework, Me.usrGridExSchedule.GridEXTasks, oDSTasks, GetDataMembersColorRule)

				Dim oDataRow As DataRow

				Dim DurActitvityHourFormat As Int32 = 0
				' An empty or non-numeric preference leaves the format at 0, because the
				' conversion exception is swallowed.
				If PreferencesCVP.GetValue("Calendar.HourFormat") <> String.Empty Then
					Try
						DurActitvityHourFormat = Convert.ToInt32(PreferencesCVP.GetValue("Calendar.HourFormat"))
					Catch ex As Exception
					End Try
				End If
				' NewRow gives a row with the table's columns that is filled and handed to the
				' dialog; this method does not add it to the table.
				oDataRow = oDSTasks.Tables("Tasks").NewRow()
				Gallanex.Common.Classes.Activities.PopulateActivityRowGridEx(HostFramework, oDataRow, item, False, Me.usrGridExSchedule.GridEXTasks, String.Empty, True, oProject, EntityManagerProject, oSubEntity, EntityManagerExtended, RTFTextBox, DurActitvityHourFormat, False, False)

				Dim oContactMerge As Contact = Nothing
				Dim oCompanyMerge As Company = Nothing
				Dim oGroupMerge As Group = Nothing

				' The first company and first group become merge targets; each stays Nothing when
				' its list is empty.
				Dim oCompanies As CompanyList = item.GetCompanies()
				Dim oGroups As GroupList = item.GetGroups()

				' The first activity contact, if any, is the merge contact.
				If item.ActivityContacts.Count > 0 Then
					oContactMerge = Gallanex.Common.Classes.Activities.GetCurrentContact(HostFramework, item.ActivityContacts(0).Key.ToString, False)
				End If

				If oCompanies.Count > 0 Then
					oCompanyMerge = oCompanies(0)
				End If

				If oGroups.Count > 0 Then
					oGroupMerge = oGroups(0)
				End If

				Dim oImpactDetailDialog As New Gallanex.Common.DocEngine.frmDialogPrintEntity(HostFramework, EntityViewMode, EntityTabMode, 1, String.Empty, oDataRow, oSubEntity, EntityManagerExtended, oProject, EntityManagerProject, oCustomEntityListAccounts, oSubEntityManagerAccount, item, Nothing, oContactMerge, oCompanyMerge, oGroupMerge, PreferencesDIT, PreferencesEntityExtended, CreateTypeDefault, PrintPreviewRowCount, PrintPreviewRow)
				' ShowDialog blocks, so dialogs appear strictly one after another, and each is
				' disposed before the next.
				oImpactDetailDialog.ShowDialog()
				oImpactDetailDialog.Dispose()
			Next

			' The catch below repeats this cleanup, logs under "MergeDocument" and drops the
			' remaining appointments.
			If Not oProgressBar Is Nothing Then oProgressBar.Close()
			System.Windows.Forms.Cursor.Current = cursor
		Catch ex As Exception
			If Not oProgressBar Is Nothing Then oProgressBar.Close()
			If Not cursor Is Nothing Then System.Windows.Forms.Cursor.Current = cursor
			LogError.Write(ex, "MergeDocument")
		End Try
	End Sub

	''' <summary>
	''' Shared, so it acts on the instance passed in. It names the print document from the applied
	''' filter, loads the schedule's print settings, applies the gradient style, runs the preview,
	''' then refreshes the calendar.
	''' </summary>
	Public Shared Sub SchedulePrintPreview(ByVal UsrViewCalendar As UsrViewCalendar)
		Dim printDoc As New SchedulePrintDocument
		Try
			If Not UsrViewCalendar.Schedule1.FilterConditionApplied Is Nothing Then
				Dim strDocumentName As String = String.Empty
				' A "STATIC" filter is named from its field key and Value1, so key "Companies"
				' with Value1 "X" gives "Company: X". With exactly one nested condition, " AND
				' Filter: (field operator value)" is appended. Other filters use their Key, and no
				' filter uses the database name.
				If UsrViewCalendar.Schedule1.FilterConditionApplied.Value2 = "STATIC" Then
					Select Case UsrViewCalendar.Schedule1.FilterConditionApplied.Field.Key
						Case "ScheduledWith" : strDocumentName = "Contact: " + UsrViewCalendar.Schedule1.FilterConditionApplied.Value1
						Case "Companies" : strDocumentName = "Company: " + UsrViewCalendar.Schedule1.FilterConditionApplied.Value1
						Case "Groups" : strDocumentName = "Group: " + UsrViewCalendar.Schedule1.FilterConditionApplied.Value1
					End Select
					If UsrViewCalendar.Schedule1.FilterConditionApplied.Conditions.Count = 1 Then
						Dim value As String = UsrViewCalendar.Schedule1.FilterConditionApplied.Conditions(0).Value1.ToString()
						Dim opt As String = UsrViewCalendar.Schedule1.FilterConditionApplied.Conditions(0).ConditionOperator.ToString()
						Dim Field As String = UsrViewCalendar.Schedule1.FilterConditionApplied.Conditions(0).Field.Key
						strDocumentName = String.Concat(strDocumentName, " AND Filter: (", Field, " ", _
						 opt, " ", value, ")")
					End If
				Else
					strDocumentName = "Filter: " + UsrViewCalendar.Schedule1.FilterConditionApplied.Key
				End If
				printDoc.DocumentName = strDocumentName
			Else
				printDoc.DocumentName = UsrViewCalendar.HostFramework.CurrentDatabase
			End If
		Catch ex As Exception
			' A naming failure is only logged; printing continues with whatever name was set.
			LogError.Write(ex, "SchedulePrintPreview:DocumentName")
		End Try

		Try
			'load the configuration set currently on the schedule
			UsrViewCalendar.PrintPreviewLoadPreferences(printDoc)
			Try
				'load the backcolor configured in the preference file

				If UsrViewCalendar.PreferencesCVP.GetValue("Calendar.UseGradientFill") = "FALSE" Then
				Else
					UsrViewCalendar.Schedule1.AppointmentsFormatStyle.BackColor = Color.White
					UsrViewCalendar.Schedule1.AppointmentsFormatStyle.BackColorGradient = Color.FromArgb(190, 209, 234)
					UsrViewCalendar.Schedule1.AppointmentsFormatStyle.BackgroundGradientMode = Janus.Windows.Schedule.BackgroundGradientMode.ForwardDiagonal

					UsrViewCalendar.ScheduleDayView.AppointmentsFormatStyle.BackColor = Color.White
					UsrViewCalendar.ScheduleDayView.AppointmentsFormatStyle.BackColorGradient = Color.FromArgb(190, 209, 234)
					UsrViewCalendar.ScheduleDayView.AppointmentsFormatStyle.BackgroundGradientMode = Janus.Windows.Schedule.BackgroundGradientMode.ForwardDiagonal
				End If

				Gallanex.Common.GridEx.ScheduleFunctions.PrintPreview(UsrViewCalendar.HostApplication, UsrViewCalendar.Schedule1, printDoc, UsrViewCalendar.PreferencesCVP, UsrViewCalendar.HostFramework.CurrentDatabase)
				' When the preview throws, the inner catch logs it and RefreshCalendar is not
				' reached.
				UsrViewCalendar.RefreshCalendar()
			Catch ex As System.Exception
				LogError.Write(ex, "ScheduleFunctions:PrintPreview")
			End Try

		Catch ex As Exception
			' The inner catch handles every preview error, so only exceptions from
			' PrintPreviewLoadPreferences arrive here. The printer guidance shows only when the
			' message text matches exactly; anything else is logged.
			If ex.Message = "The RPC server is unavailable" Then
				MessageBox.Show("Windows can not access your selected printer." & vbCrLf & _
								"Try one or more of the following:" & vbCrLf & _
								"*Check the printer by printing a test page from Windows." & vbCrLf & _
								"*Make sure the printer is turned on and online" & vbCrLf & _
								"*Make sure you have access to the shared printer on the network.", _
								"Impact - Calendar View Plus", _
								MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
			Else
				LogError.Write(ex, "SchedulePrintPreview")
			End If
		End Try
	End Sub

#End Region

#Region " PRINCIPAL FUNCTIONS "

#End Region

#Region " PROPERTIES "


#End Region

#Region " VIEW SELECTION "

#End Region

End Class
