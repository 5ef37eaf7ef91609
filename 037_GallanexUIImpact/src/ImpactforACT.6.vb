' Responds to the host's view changes. The first change starts the memory timer and can load a
' startup contact query; later changes refresh memory and the toolbar instead. Each change then
' shows the current view's command bars and hands off to a per-view handler chosen by the view's
' interface name. Finally, the first pass reopens a view remembered in preferences for the current
' database, and later passes record the current view under that same key. The contact and company
' detail handlers place custom activity and opportunity list controls in the host's tabs when the
' enhancement preferences are on, and push them back when those preferences are off.
#Region "Imports"

Imports System.IO
Imports Microsoft.Win32
Imports Act.UI
Imports Act.UI.Core
Imports Janus.Windows.UI.CommandBars
Imports Janus.Windows.GridEX
Imports Janus.Windows.Common.Dialogs
Imports Janus.Windows.CalendarCombo
Imports Janus.Windows.CalendarCombo.Dialogs
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Opportunities

Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Views

#End Region

Partial Public Class ImpactforACT
	Implements Act.UI.IPlugin

#Region "Code Block 1"

#Region "Global Variables"

#Region "Tab Control Override"
	'Task List view tabs

#End Region

#End Region

#Region "Host Started"

	Private Sub HostApplication_CurrentViewChanged(ByVal Sender As System.Object, ByVal e As System.EventArgs)


		' Workflow and Recruitment product modes skip everything below, including the remembering
		' and restoring of views.
		If ProductMode = Gallanex.Common.Utilities.GallanexEnumorators.ProductMode.Workflow _
		Or ProductMode = Gallanex.Common.Utilities.GallanexEnumorators.ProductMode.Recruitment Then Exit Sub

		' With no current view there is nothing to dispatch to, and the restore and record steps
		' below also need a view.
		If HostApplication.CurrentView Is Nothing Then Exit Sub

		Try


			' ACTViewLoadedOnStartup separates the first view change from all later ones. The
			' first only arms the timer and runs the startup query, so RefreshMemory and
			' UpdateToolBarItem run from the second change onward.
			If ACTViewLoadedOnStartup = False Then

				ACTViewLoadedOnStartup = True
				' The interval is 5000 milliseconds, so once enabled the timer fires every five
				' seconds.
				Me.tmrRefreshMemory.Interval = 5000
				Me.tmrRefreshMemory.Enabled = True

				If Version5_StartupQuery = True Then
					Dim TestFile As String

					' The query file is always Queries\Startup.QRY under the workgroup
					' supplemental path; when it is missing, nothing happens and no error is
					' logged.
					TestFile = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Queries\" & "Startup.QRY"

					If File.Exists(TestFile) Then

						Using fstream As New FileStream(TestFile, FileMode.Open, FileAccess.Read)
							Dim objContacts As ContactList
							objContacts = Nothing

							' The criteria saved in the file are loaded from the stream and run as
							' a replacing lookup. The resulting contacts become the host's current
							' contact list, paired with a lookup built from those same contacts.
							objContacts = HostFramework.Lookups.LookupContactsReplace(HostFramework.Lookups.LoadLookupCriteria(fstream), True, True).GetContacts(Nothing)
							HostApplication.ApplicationState.SetCurrentContactList(objContacts, HostFramework.Lookups.LookupContacts(objContacts))
						End Using

					End If
				End If
			Else
				RefreshMemory()

				UpdateToolBarItem(AMM_urn_ToolBar)

			End If

		Catch ex As Exception
			' A failure here is only logged, so the command bars and the dispatch below still run.
			LogError.Write(ex, "MemoryManagment")
		End Try

		' Each command bar of the current view is looked up by name in the explorer's collection
		' and made visible. This loop is outside any Try, so an exception here leaves the handler
		' before the dispatch.
		If HostApplication.CurrentViewCommandBars Is Nothing = False Then
			For Each cmdbar As Act.UI.Core.CommandBar In HostApplication.CurrentViewCommandBars
				HostApplication.Explorer.CommandBarCollection.Item(cmdbar.Name).IsVisible = True
			Next
		End If



		Try
			' Events are attached on every view change, before the view-specific handler runs.
			Math_AttachEvents()

			' The dispatch uses the view's interface name; a name not listed here, such as a
			' custom view, gets no handler.
			Select Case HostApplication.CurrentViewName
				Case "Act.UI.IResourceView"
					HostApplication_CurrentViewChangedToWelcome()
				Case "Act.UI.IContactListView"
					HostApplication_CurrentViewChangedToContactList()

				Case "Act.UI.IContactDetailView"
					HostApplication_CurrentViewChangedToContactDetails()
				Case "Act.UI.ICompanyListView"
					HostApplication_CurrentViewChangedToCompanyList()

				Case "Act.UI.ICompanyDetailView"
					HostApplication_CurrentViewChangedToCompanyDetails()

				Case "Act.UI.IGroupListView"
					HostApplication_CurrentViewChangedToGroupList()

				Case "Act.UI.IGroupDetailView"
					HostApplication_CurrentViewChangedToGroupDetails()
				Case "Act.UI.IOpportunityView"
					HostApplication_CurrentViewChangedToOpportunityList()
				Case "Act.UI.IOpportunityDetailView"
					HostApplication_CurrentViewChangedToOpportunityDetail()

				Case "Act.UI.ICalendarView"
					HostApplication_CurrentViewChangedToCalendar()

				Case "Act.UI.ITaskView"
					HostApplication_CurrentViewChangedToTasks()

				Case "Act.UI.IReportListView"
					HostApplication_CurrentViewChangedToReports()

			End Select

			' The four detail views also get ImpactDetailsViewUpdate(False), after their own
			' handler has already run in the Select above.
			Select Case HostApplication.CurrentViewName
				Case "Act.UI.IContactDetailView", "Act.UI.ICompanyDetailView", "Act.UI.IGroupDetailView", "Act.UI.IOpportunityDetailView"
					ImpactDetailsViewUpdate(False)
			End Select

		Catch ex As Exception
			LogError.Write(ex, "ACTAPP_CurrentViewChanged:AddToolbar")
		End Try


		Try
			' The flag is cleared before restoring, so the restore runs once, and every later call
			' takes the Else branch that records views.
			If SwitchStartupRememberViewFirstTime = True And HostApplication.CurrentView Is Nothing = False Then
				SwitchStartupRememberViewFirstTime = False
				Dim RememberView As String
				Dim ViewName As String
				' The stored name is kept per database. For a database named Sales, the key is
				' "StartupRememberViewName.Sales".
				If Preferences.GetValue("StartupRememberView") = "Last" Or Preferences.GetValue("StartupRememberView") = "Selected" Then

					RememberView = Preferences.GetValue("StartupRememberViewName." & HostFramework.CurrentDatabase).ToString


					Select Case RememberView
						Case "Home"
							HostApplication.UIResourceManager.ShowHomePage()

						Case "Dashboard"
							HostApplication.UIDashboardManager.ShowDashboardView()

						Case "Reports"

							' The reports manager is reached late-bound: CallByName reads the
							' UIReportManager property and calls ShowView by name at run time, so
							' a missing member fails only then.
							Dim uiReportManager

							uiReportManager = CallByName(HostApplication, "UIReportManager", CallType.Get)

							CallByName(uiReportManager, "ShowView", CallType.Method)

						Case "Calendar.Daily"
							HostApplication.UIActivityManager.ShowCalendarDay("")

						Case "Calendar.Monthly"

							HostApplication.UIActivityManager.ShowCalendarMonth("")

						Case "Calendar.Weekly"

							HostApplication.UIActivityManager.ShowCalendarWeek("")

						Case "Calendar.WorkWeek"

							HostApplication.UIActivityManager.ShowCalendarWorkWeek("")

						Case "Company.Detail"

							HostApplication.UICompanyManager.ShowDetailView()

						Case "Company.List"

							HostApplication.UICompanyManager.ShowListView()

						Case "Contact.Detail (Default)"

							' The host switches to the contact detail view only when it is not
							' already showing it.
							If HostApplication.CurrentViewName <> "Act.UI.IContactDetailView" Then
								HostApplication.UIContactManager.ShowDetailView()
							End If
							Try
								Dim TabIndex As Integer
								' A stored tab index of -1 or lower restores no tab. A value that
								' does not parse, or a missing "Tabs" control, is swallowed by the
								' empty Catch.
								TabIndex = Integer.Parse(Preferences.GetValue("StartupRememberActiveTab"))
								If TabIndex > -1 Then
									CType(ACTAPPFunctions.FindControl("Tabs", HostApplication), TabControl).SelectedIndex = TabIndex
								End If
							Catch ex As Exception
							End Try
							' SaveActiveTabPage is attached to the tab control so that later tab
							' changes are saved. Because the flag above allows this branch to run
							' once, the handler is added once.
							Dim Tabs As TabControl
							Tabs = ACTAPPFunctions.FindControl("Tabs", HostApplication)
							If Not Tabs Is Nothing Then
								AddHandler Tabs.SelectedIndexChanged, AddressOf SaveActiveTabPage
							End If
						Case "Contact.List"

							HostApplication.UIContactManager.ShowListView()

						Case "Group.Detail"

							HostApplication.UIGroupManager.ShowDetailView()

						Case "Group.List"

							HostApplication.UIGroupManager.ShowListView()


							' CHANGED opportunities to be programmed with "opportunity" instead of "opportunityList"
						Case "Opportunity"

							HostApplication.UIOpportunityManager.ShowOpportunityDetailView("")


						Case "Opportunity.List"

							HostApplication.UIOpportunityManager.ShowOpportunityView("")

						Case "Task.List"

							HostApplication.UIActivityManager.DefaultView()

						' Any other stored name is treated as a custom view: the text after its
						' last dot is appended to GALLANEX_URN_VIEW. For example, "Views.Pipeline"
						' gives ViewName "Pipeline". A name with no dot is used whole, because
						' LastIndexOf returns -1 and Substring(0) returns the entire string.
						Case Else

							Try
								RememberView = Preferences.GetValue("StartupRememberViewName." & HostFramework.CurrentDatabase).ToString

								If RememberView IsNot String.Empty Then

									ViewName = RememberView.Substring(RememberView.LastIndexOf(".") + 1)
									Dim newViewName = GALLANEX_URN_VIEW & ViewName


									ShowViewCustom(newViewName, ViewName)

								End If
							Catch ex As Exception
							End Try

					End Select
				End If
			Else

				' After the first pass, the current view is recorded only when the preference is
				' "Last". With "Selected", this branch writes nothing, so the chosen view stays
				' stored.
				If HostApplication.CurrentView Is Nothing = False Then
					If Preferences.GetValue("StartupRememberView") = "Last" Then
						Dim RememberView As String
						' Here RememberView holds the preference key itself, not a view name as it
						' does in the restore branch above.
						RememberView = "StartupRememberViewName." & HostFramework.CurrentDatabase

						Select Case HostApplication.CurrentViewName
							Case "Act.UI.ICalendarView"


								' A calendar is saved by its mode, so the restore reopens the same
								' layout. A mode other than the four listed writes nothing.
								Select Case HostApplication.UIActivityManager.GetCalendarView.ViewMode

									Case CalendarViewMode.Daily
										Preferences.SetValue(RememberView, "Calendar.Daily")
									Case CalendarViewMode.Monthly
										Preferences.SetValue(RememberView, "Calendar.Monthly")
									Case CalendarViewMode.Weekly
										Preferences.SetValue(RememberView, "Calendar.Weekly")
									Case CalendarViewMode.WorkWeek
										Preferences.SetValue(RememberView, "Calendar.WorkWeek")
								End Select

							Case "Act.UI.ICompanyDetailView"
								Preferences.SetValue(RememberView, "Company.Detail")

							Case "Act.UI.ICompanyListView"

								Preferences.SetValue(RememberView, "Company.List")

							Case "Act.UI.IContactDetailView"
								Preferences.SetValue(RememberView, "Contact.Detail (Default)")


							Case "Act.UI.IContactListView"
								Preferences.SetValue(RememberView, "Contact.List")

							Case "Act.UI.IGroupDetailView"
								Preferences.SetValue(RememberView, "Group.Detail")

							Case "Act.UI.IGroupListView"
								Preferences.SetValue(RememberView, "Group.List")

							Case "Act.UI.IOpportunityView"
								Preferences.SetValue(RememberView, "Opportunity")

							Case "Act.UI.IOpportunityListView"
								Preferences.SetValue(RememberView, "Opportunity.List")

							' Views not listed here, such as Home, reports and custom views, leave
							' the previously stored name unchanged.
							Case "Act.UI.ITaskView"
								Preferences.SetValue(RememberView, "Task.List")

						End Select
					End If
				End If
			End If

		Catch ex As Exception
			LogError.Write(ex, "StartupRememberViewFirstTime")
		End Try

	End Sub

	''' <summary>
	''' This wrapper and the welcome wrapper below log any failure under their own name, so it
	''' cannot escape into the view-change handler.
	''' </summary>
	Private Sub HostApplication_CurrentViewChangedToReports()

		Try
			DisplayReportsInACT()
		Catch ex As Exception
			LogError.Write(ex, "HostApplication_CurrentViewChangedToReports")
		End Try

	End Sub

	Private Sub HostApplication_CurrentViewChangedToWelcome()

		Try

			DisplayWelcomeInACT()
		Catch ex As Exception
			LogError.Write(ex, "HostApplication_CurrentViewChangedToWelcome")
		End Try

	End Sub

	''' <summary>
	''' Two independent blocks handle the activities tab and the opportunity tab of the contact
	''' detail view. Each is governed by its own PreferencesContactList flag, compared
	''' case-insensitively against "TRUE".
	''' </summary>
	Private Sub HostApplication_CurrentViewChangedToContactDetails()
		Try

			'NEW TASK LIST
			If True Then

				Dim blnEnhanced As Boolean
				blnEnhanced = False
				' Any stored value other than "true", in any letter case, leaves the enhanced list
				' off.
				If PreferencesContactList.GetValue("CurrentView.EnhanceActitityTab").ToString.ToUpper = "TRUE" Then
					blnEnhanced = True
				End If
				If blnEnhanced = True Then

					' A live instance is only brought to the front. A new one is built only when
					' the field is empty or disposed and the activities tab holds no usable
					' control of that name. If such a control exists while the field is empty,
					' nothing is added.
					If usrTaskListTabControl Is Nothing OrElse usrTaskListTabControl.IsDisposed = True Then
						Dim tmpViewContainer As Control
						Dim tmpExistTaskList As Control

						tmpViewContainer = ACTAPPFunctions.FindControl("activitiesTab", HostApplication.CurrentView)
						If tmpViewContainer Is Nothing = False Then

							tmpExistTaskList = ACTAPPFunctions.FindControl("usrTaskListTabControlContactDetails", tmpViewContainer)
							If tmpExistTaskList Is Nothing OrElse tmpExistTaskList.IsDisposed = True Then


								' The new control fills the activities tab and is brought to the
								' front, so it sits above the tab's other controls.
								usrTaskListTabControl = New usrTabControlTaskList(HostApplication, HostFramework, EntityViewMode.Detailed, EntityTabMode.ContactDetails, String.Empty)

								usrTaskListTabControl.Name = "usrTaskListTabControlContactDetails"
								usrTaskListTabControl.Dock = DockStyle.Fill

								tmpViewContainer.Controls.Add(usrTaskListTabControl)
								usrTaskListTabControl.BringToFront()


							End If
						End If

					Else
						usrTaskListTabControl.BringToFront()
					End If
				Else
					If usrTaskListTabControl Is Nothing = False Then
						' When the preference is off, the control is sent back rather than
						' removed, so the tab's other content shows again and the same instance is
						' reused if the preference is turned back on.
						usrTaskListTabControl.SendToBack()
					End If
				End If
			End If

			If True Then

				Dim blnEnhanced As Boolean
				blnEnhanced = False
				If PreferencesContactList.GetValue("CurrentView.EnhanceOpportunityTab").ToString.ToUpper = "TRUE" Then
					blnEnhanced = True
				End If
				If blnEnhanced = True Then
					If usrViewOpportunityTabControl Is Nothing OrElse usrViewOpportunityTabControl.IsDisposed = True Then
						Dim tmpViewContainer As Control
						Dim tmpExistTaskList As Control

						tmpViewContainer = ACTAPPFunctions.FindControl("opportunityTab", HostApplication.CurrentView)
						If tmpViewContainer Is Nothing = False Then
							tmpExistTaskList = ACTAPPFunctions.FindControl("usrViewOpportunityTabControl", tmpViewContainer)
							If tmpExistTaskList Is Nothing OrElse tmpExistTaskList.IsDisposed = True Then

								usrViewOpportunityTabControl = New usrTabControlOpportunity(HostApplication, HostFramework, EntityViewMode.Detailed, EntityTabMode.ContactDetails)

								usrViewOpportunityTabControl.Name = "usrViewOpportunityTabControl"
								usrViewOpportunityTabControl.Dock = DockStyle.Fill

								tmpViewContainer.Controls.Add(usrViewOpportunityTabControl)
								usrViewOpportunityTabControl.BringToFront()
							End If
						End If

					Else
						' For an existing opportunity control, the per-database key
						' "<database>.MasterSwitch.Act.UI.IOpportunityView" also decides its
						' visibility. A newly built control is brought to the front without this
						' check.
						Dim VisibilityOfOpportunityTABList As String
						VisibilityOfOpportunityTABList = Preferences.GetValue(Preferences.CurrentDatabaseName & ".MasterSwitch.Act.UI.IOpportunityView").ToString.ToUpper
						If VisibilityOfOpportunityTABList = "TRUE" Then
							usrViewOpportunityTabControl.BringToFront()
						Else
							usrViewOpportunityTabControl.SendToBack()
						End If
					End If
				Else
					If usrViewOpportunityTabControl Is Nothing = False Then
						usrViewOpportunityTabControl.SendToBack()
					End If
				End If

				Try
					' The flag is not cleared here, so buttons are added to ContactDetailView on
					' every visit while FirstTimeLoadRenameViews stays True. Failures are ignored.
					If FirstTimeLoadRenameViews = True Then
						Dim tmpCompanyDetail As Control

						tmpCompanyDetail = Nothing

						tmpCompanyDetail = ACTAPPFunctions.FindControlByName("ContactDetailView", HostApplication)
						If tmpCompanyDetail Is Nothing = False Then
							AddButtonsContactDetailView(tmpCompanyDetail)
						End If
					End If
				Catch ex As Exception

				End Try
			End If


		Catch ex As Exception
			LogError.Write(ex, "HostApplication_CurrentViewChangedToContacDetails")
		End Try

	End Sub

	Private Sub HostApplication_CurrentViewChangedToContactList()

		Try
			DisplayContactListInACT()
		Catch ex As Exception
			LogError.Write(ex, "HostApplication_CurrentViewChangedToContactList")
		End Try

	End Sub


	''' <summary>
	''' This handler mirrors the contact detail handler but reads PreferencesCompanyList and uses
	''' the common view classes. Each new list is refreshed before it is added, and the opportunity
	''' list has no master-switch check.
	''' </summary>
	Private Sub HostApplication_CurrentViewChangedToCompanyDetails()

		Try


			If True Then

				'Company Details
				Dim blnEnhanced As Boolean
				blnEnhanced = False
				If PreferencesCompanyList.GetValue("CurrentView.EnhanceActitityTab").ToString.ToUpper = "TRUE" Then
					blnEnhanced = True
				End If

				If blnEnhanced = True Then

					' The existing-control check searches the activities tab by the same name
					' assigned below, which is what keeps revisits from stacking duplicates.
					If UsrViewTaskListCompanyDetails Is Nothing OrElse UsrViewTaskListCompanyDetails.IsDisposed = True Then

						Dim tmpViewContainer As Control
						Dim tmpExistTaskList As Control

						tmpViewContainer = ACTAPPFunctions.FindControl("activitiesTab", HostApplication.CurrentView)

						If tmpViewContainer Is Nothing = False Then
							tmpExistTaskList = ACTAPPFunctions.FindControl("UsrViewTaskListCompanyDetails", tmpViewContainer)
							If tmpExistTaskList Is Nothing OrElse tmpExistTaskList.IsDisposed = True Then

								UsrViewTaskListCompanyDetails = New Gallanex.Common.Views.UsrViewTaskList(HostApplication, HostFramework, EntityViewMode.Detailed, EntityTabMode.CompanyDetails, String.Empty)

								UsrViewTaskListCompanyDetails.Name = "UsrViewTaskListCompanyDetails"
								UsrViewTaskListCompanyDetails.Dock = DockStyle.Fill

								UsrViewTaskListCompanyDetails.RefreshTaskList()

								tmpViewContainer.Controls.Add(UsrViewTaskListCompanyDetails)
								UsrViewTaskListCompanyDetails.BringToFront()

							End If
						End If


					Else
						UsrViewTaskListCompanyDetails.BringToFront()
					End If
				Else
					If UsrViewTaskListCompanyDetails Is Nothing = False Then
						UsrViewTaskListCompanyDetails.SendToBack()
					End If
				End If


				' blnEnhanced is reset before it is reused, so the activity setting cannot carry
				' over to the opportunity tab.
				blnEnhanced = False
				If PreferencesCompanyList.GetValue("CurrentView.EnhanceOpportunityTab").ToString.ToUpper = "TRUE" Then
					blnEnhanced = True
				End If
				If blnEnhanced = True Then

					If UsrViewOpportunityListCompanyDetails Is Nothing OrElse UsrViewOpportunityListCompanyDetails.IsDisposed = True Then

						Dim tmpViewContainer As Control
						Dim tmpExistTaskList As Control

						tmpViewContainer = ACTAPPFunctions.FindControl("opportunityTab", HostApplication.CurrentView)

						If tmpViewContainer Is Nothing = False Then
							tmpExistTaskList = ACTAPPFunctions.FindControl("UsrViewOpportunityListCompanyDetails", tmpViewContainer)
							If tmpExistTaskList Is Nothing OrElse tmpExistTaskList.IsDisposed = True Then

								UsrViewOpportunityListCompanyDetails = New Gallanex.Common.Views.UsrViewOpportunityList(HostApplication, HostFramework, EntityViewMode.Detailed, EntityTabMode.CompanyDetails)

								UsrViewOpportunityListCompanyDetails.Name = "UsrViewOpportunityListCompanyDetails"
								UsrViewOpportunityListCompanyDetails.Dock = DockStyle.Fill

								' The opportunity list is filled before it is docked and shown, so
								' it appears already loaded.
								UsrViewOpportunityListCompanyDetails.RefreshOpportunityListPlus()

								tmpViewContainer.Controls.Add(UsrViewOpportunityListCompanyDetails)
								UsrViewOpportunityListCompanyDetails.BringToFront()

							End If
						End If


					Else
						UsrViewOpportunityListCompanyDetails.BringToFront()
					End If
				Else
					If UsrViewOpportunityListCompanyDetails Is Nothing = False Then
						UsrViewOpportunityListCompanyDetails.SendToBack()
					End If
				End If
			End If


		Catch ex As Exception
			LogError.Write(ex, "HostApplication_CurrentViewChangedToCompanyDetails")
		End Try

	End Sub

#End Region

#End Region

End Class
