' Handles the plug-in's menu and toolbar commands: it schedules call and to-do activities, drives
' the contact list grid, and opens the entity definition, about, import, welcome and print
' dialogs. The activity commands build the calendar view only when a per-database master switch
' allows it, then choose between the host's own scheduling dialog and the plug-in's editor. Each
' dialog that can save preferences is wrapped in AddHandler and RemoveHandler on a shared
' PreferencesSaved event, so PreferencesSaved runs only for saves made during that call.
' PreferencesSaved then reloads the settings of every view that exists, and SavePreferences writes
' navigation bar visibility back before the about dialog opens. RefreshCurrentView shows or hides
' the branding panel, reloads its logo and reattaches the math events.
#If Not ACT70 Then
#Region "Imports"
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.CustomEntities
Imports Act.UI
#End Region
#End If
Imports Gallanex.Common.Utilities.frmExampleEngine
Imports Gallanex.Common.Utilities.frmSQLQuery
Imports Gallanex.Common.Utilities.GlassButton
Imports Gallanex.Common.Classes.frmEntityDefine
Imports Infragistics.Win.UltraWinExplorerBar
Imports Janus.Windows.CalendarCombo
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports System.IO
Imports System.IO.File
Imports System.Windows.Forms.MessageBox
Imports Gallanex.Common.Utilities.LogError
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.WebService
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Views
Imports Gallanex.Common.Classes.Activities
Imports Gallanex.Common.Classes.ACTData

Partial Public Class ImpactforACT
Implements IPlugin
#Region "Properties"
#If False Then ' A repeat of the class's declarations, built once from ImpactforACT.vb.
	Private Const PluginMode As GallanexEnumorators.PluginMode = GallanexEnumorators.PluginMode.Impact
	Private ProductMode As GallanexEnumorators.ProductMode
	Public ApplicationMode As GallanexEnumorators.ApplicationMode
	Private HostApplication As Act.UI.ActApplication
	Private HostFramework As Act.Framework.ActFramework
	Private odsSubEntities As DataSet
	Private usrViewReports As Gallanex.Common.DocEngine.usrViewReports
	Private usrViewContactList As Gallanex.Common.Views.usrViewGeneric
	Private usrViewGroupList As Gallanex.Common.Views.usrViewGeneric
	Private usrViewCompanyList As Gallanex.Common.Views.usrViewGeneric
	Private UsrViewCalendar As Gallanex.Common.Views.UsrViewCalendar
	Private UsrViewTaskList As Gallanex.Common.Views.UsrViewTaskList
	Private UsrViewOpportunityList As Gallanex.Common.Views.UsrViewOpportunityList
	Friend Shared Preferences As Gallanex.Common.Classes.Preferences_Impact
	Private PreferencesCalendar As Gallanex.Common.Classes.Preferences_Calendar
	Private PreferencesTaskList As Gallanex.Common.Classes.Preferences_TaskList
	Private PreferencesOpportunityList As Gallanex.Common.Classes.Preferences_OpportunityList
	Private PreferencesContactList As Gallanex.Common.Classes.Preferences_View
	Private PreferencesGroupList As Gallanex.Common.Classes.Preferences_View
	Private PreferencesCompanyList As Gallanex.Common.Classes.Preferences_View
	Private PreferencesMemory As Gallanex.Common.Classes.Preferences_Memory
	Private PreferencesReportRuntime As Gallanex.Common.Classes.Preferences_View
	Private PreferencesNoteList As Gallanex.Common.Classes.Preferences_View
	Private PreferencesHistoryList As Gallanex.Common.Classes.Preferences_View
	Friend Shared AssemblyInfo As AssemblyInfoEx
	Friend Shared Property UltraExplorerBar As UltraExplorerBar
#End If

#End Region

#Region "mnuCall_Click, mnuToDO_Click"
	''' <summary>
	''' Schedules a new activity of the host's activity type at index 0, using either the host's
	''' scheduling dialog or the plug-in's editor. The choice depends on whether the calendar view
	''' exists, on the edit style set for that type, on the calendar layout and on the Ctrl+Alt
	''' keys.
	''' </summary>
	Public Sub mnuCall_Click(ByVal CommandID As String)
		Try
			' Shows the busy cursor while the entity managers and the activity type XML load.
			System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
			' Both sub-entity managers are fetched before any branching, but only the plug-in
			' editor paths pass them on to NewActivity.
			Dim odsActivity As CustomSubEntityManager(Of CustomSubEntityGallanex) = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(HostFramework, GALLANEX_EXTENDED_ACTIVITY)
			Dim odsRelation As CustomSubEntityManager(Of CustomSubEntityGallanex) = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(HostFramework, GALLANEX_RELATION_ENTITY_NAME)
			' The calendar view is built on demand only when the per-database key
			' "<database>.MasterSwitch.Act.UI.ICalendarView" reads TRUE after upper-casing, so
			' "true" also counts. Otherwise the view stays Nothing and the Else branch below uses
			' the host dialog.
			If Me.UsrViewCalendar Is Nothing Then
				Dim MasterSwitch As String = Preferences.GetValue(Preferences.CurrentDatabaseName & ".MasterSwitch.Act.UI.ICalendarView").ToString.ToUpper
				If (MasterSwitch = "TRUE") Then CreateCustomViewCalendarView(True)
			End If
			If Not Me.UsrViewCalendar Is Nothing Then
				Dim odsType As DataSet = Nothing
				Dim EditStyle As Activities.EditStyle
				' The edit style is read from the calendar edit-form type XML and looked up by the
				' name of activity type 0.
				odsType = LoadActivityTypesFromXML(HostFramework, Preferences.xmlFileNameCalendarTypesEditForm, True)
				EditStyle = GetEditStyle(odsType, HostFramework.Activities.GetActivityType(0).Name)
				' The type-by-date and user-by-date calendar layouts always use the plug-in
				' editor, whatever the XML says.
				If Me.UsrViewCalendar.EntityViewMode = GallanexEnumorators.EntityViewMode.TypeXDateView Or Me.UsrViewCalendar.EntityViewMode = GallanexEnumorators.EntityViewMode.UserXDateView Then
					EditStyle = EditStyle.Impact
				End If
				' Holding Ctrl and Alt while running the command overrides all of the above and
				' opens the host's own dialog.
				If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then EditStyle = EditStyle.ACT
				If EditStyle = EditStyle.ACT Then

					' Selected contacts are passed to the host dialog only when the contact list
					' is the host's current view. Otherwise the dialog opens without preset
					' contacts.
					If (Not Me.usrViewContactList Is Nothing And HostApplication.CurrentViewName = "Act.UI.IContactListView") Then
						Dim odsContacts As ContactList = usrViewContactList.GetContactListSelected()
						Me.HostApplication.UIActivityManager.ScheduleNewActivity(Me.HostFramework.Activities.GetActivityType(0), odsContacts)
					Else
						HostApplication.UIActivityManager.ScheduleNewActivity(Me.HostFramework.Activities.GetActivityType(0))
					End If
				Else
					' In the plug-in editor, the selected contacts are used whenever the contact
					' list view object exists, whatever view is current, and the data mode is
					' forced to EntityFolder.
					If Not Me.usrViewContactList Is Nothing Then
						Dim odsContacts As ContactList = usrViewContactList.GetContactListSelected()
						NewActivity(HostApplication, HostFramework, GallanexEnumorators.EntityDataMode.EntityFolder, Me.HostFramework.Activities.GetActivityType(0), EditStyle, odsActivity, odsRelation, odsContacts)
					Else
						' With no contact list view, the host's current contact and the calendar's
						' own data mode are passed instead, along with an empty string argument.
						NewActivity(HostApplication, HostFramework, Me.UsrViewCalendar.EntityDataMode, Me.HostFramework.Activities.GetActivityType(0), HostApplication.ApplicationState.CurrentContact, "", EditStyle, odsActivity, odsRelation)
					End If
				End If
			Else
				' Reached when the master switch is not TRUE or the calendar view is still Nothing
				' after creation. The host dialog is used with the same current-view rule for
				' contacts.
				If (Not Me.usrViewContactList Is Nothing And HostApplication.CurrentViewName = "Act.UI.IContactListView") Then
					Dim odsContacts As ContactList = usrViewContactList.GetContactListSelected()
					Me.HostApplication.UIActivityManager.ScheduleNewActivity(Me.HostFramework.Activities.GetActivityType(0), odsContacts)
				Else
					HostApplication.UIActivityManager.ScheduleNewActivity(Me.HostFramework.Activities.GetActivityType(0))
				End If
			End If
			' Both views are refreshed after every path so the new activity is listed. Each
			' refresh is skipped while its view has not been created.
			If Not UsrViewCalendar Is Nothing Then UsrViewCalendar.RefreshTaskList(True)
			If Not UsrViewTaskList Is Nothing Then UsrViewTaskList.RefreshTaskList()
		Catch ex As Exception
			' Failures are only logged, so the command ends silently for the user.
			LogError.Write(ex, "mnuCall_Click")
		End Try
	End Sub
	''' <summary>
	''' Follows the same flow as mnuCall_Click but for the activity type at index 2, so a change to
	''' the branching in one method usually belongs in both.
	''' </summary>
	Public Sub mnuToDO_Click(ByVal CommandID As String)
		Try
			System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
			Dim odsActivity As CustomSubEntityManager(Of CustomSubEntityGallanex) = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(HostFramework, GALLANEX_EXTENDED_ACTIVITY)
			Dim odsRelation As CustomSubEntityManager(Of CustomSubEntityGallanex) = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(HostFramework, GALLANEX_RELATION_ENTITY_NAME)
			If Me.UsrViewCalendar Is Nothing Then
				Dim MasterSwitch As String = Preferences.GetValue(Preferences.CurrentDatabaseName & ".MasterSwitch.Act.UI.ICalendarView").ToString.ToUpper
				If (MasterSwitch = "TRUE") Then CreateCustomViewCalendarView(True)
			End If
			If Not Me.UsrViewCalendar Is Nothing Then
				Dim odsType As DataSet = Nothing
				Dim EditStyle As Activities.EditStyle
				odsType = LoadActivityTypesFromXML(HostFramework, Preferences.xmlFileNameCalendarTypesEditForm, True)
				' The edit style is looked up by the name of activity type 2, so calls and to-dos
				' can each be set to a different editor.
				EditStyle = GetEditStyle(odsType, HostFramework.Activities.GetActivityType(2).Name)
				If Me.UsrViewCalendar.EntityViewMode = GallanexEnumorators.EntityViewMode.TypeXDateView Or Me.UsrViewCalendar.EntityViewMode = GallanexEnumorators.EntityViewMode.UserXDateView Then
					EditStyle = EditStyle.Impact
				End If
				If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then EditStyle = EditStyle.ACT
				If EditStyle = EditStyle.ACT Then
					If (Not Me.usrViewContactList Is Nothing And HostApplication.CurrentViewName = "Act.UI.IContactListView") Then
						Dim odsContacts As ContactList = usrViewContactList.GetContactListSelected()
						Me.HostApplication.UIActivityManager.ScheduleNewActivity(Me.HostFramework.Activities.GetActivityType(2), odsContacts)
					Else
						HostApplication.UIActivityManager.ScheduleNewActivity(Me.HostFramework.Activities.GetActivityType(2))
					End If
				Else
					If Not Me.usrViewContactList Is Nothing Then
						Dim odsContacts As ContactList = usrViewContactList.GetContactListSelected()
						NewActivity(HostApplication, HostFramework, GallanexEnumorators.EntityDataMode.EntityFolder, Me.HostFramework.Activities.GetActivityType(2), EditStyle, odsActivity, odsRelation, odsContacts)
					Else
						NewActivity(HostApplication, HostFramework, Me.UsrViewCalendar.EntityDataMode, Me.HostFramework.Activities.GetActivityType(2), HostApplication.ApplicationState.CurrentContact, "", EditStyle, odsActivity, odsRelation)
					End If
				End If
			Else
				If (Not Me.usrViewContactList Is Nothing And HostApplication.CurrentViewName = "Act.UI.IContactListView") Then
					Dim odsContacts As ContactList = usrViewContactList.GetContactListSelected()
					Me.HostApplication.UIActivityManager.ScheduleNewActivity(Me.HostFramework.Activities.GetActivityType(2), odsContacts)
				Else
					HostApplication.UIActivityManager.ScheduleNewActivity(Me.HostFramework.Activities.GetActivityType(2))
				End If
			End If
			If Not UsrViewCalendar Is Nothing Then UsrViewCalendar.RefreshTaskList(True)
			If Not UsrViewTaskList Is Nothing Then UsrViewTaskList.RefreshTaskList()
		Catch ex As Exception
			LogError.Write(ex, "mnuToDO_Click")
		End Try
	End Sub
#End Region

#Region "tb*_Click"
	''' <summary>
	''' Each contact list toolbar handler passes the command to the grid view and does nothing until
	''' that view has been created.
	''' </summary>
	Public Sub tbACTContactListMoveFirst_Click(ByVal CommandBarControl As Object, ByVal e As System.EventArgs)
		If Not Me.usrViewContactList Is Nothing Then Me.usrViewContactList.MoveFirst()
	End Sub
	Public Sub tbACTContactListMoveFoward_Click(ByVal CommandBarControl As Object, ByVal e As System.EventArgs)
		If Not Me.usrViewContactList Is Nothing Then Me.usrViewContactList.MoveNext()
	End Sub
	Public Sub tbACTContactListMovePrevious_Click(ByVal CommandBarControl As Object, ByVal e As System.EventArgs)
		If Not Me.usrViewContactList Is Nothing Then Me.usrViewContactList.MoveBack()
	End Sub
	Public Sub tbACTContactListMoveLast_Click(ByVal CommandBarControl As Object, ByVal e As System.EventArgs)
		If Not Me.usrViewContactList Is Nothing Then Me.usrViewContactList.MoveLast()
	End Sub
	Public Sub ttbACTContactListCustomizeColumns_Click(ByVal CommandBarControl As Object, ByVal e As System.EventArgs)
		If Not Me.usrViewContactList Is Nothing Then Me.usrViewContactList.CustomizeColumns(True)
	End Sub
	Public Sub tbACTContactListExportToExcel_Click(ByVal CommandBarControl As Object, ByVal e As System.EventArgs)
		If Not Me.usrViewContactList Is Nothing Then Me.usrViewContactList.ExportToExcel()
	End Sub
	Public Sub tbACTContactListQuickPrint_Click(ByVal CommandBarControl As Object, ByVal e As System.EventArgs)
		If Not Me.usrViewContactList Is Nothing Then Me.usrViewContactList.PrintGird()
	End Sub
#End Region

#Region "Tool Class"
	Private Sub SetVisualStyleManager()
		Try
		Catch ex As Exception
			LogError.Write(ex, "SetVisualStyleManager")
		End Try
	End Sub
#End Region

#Region "Drop down Utiles"
	''' <summary>
	''' Opens the custom table and field definition dialog, except in Outlook view mode, where a
	''' message box refuses and the method returns early.
	''' </summary>
	Sub openDefineTablesandFields(ByVal Text As String)
		Try

			If (Me.ApplicationMode = GallanexEnumorators.ApplicationMode.OutlookView) Then
				System.Windows.Forms.MessageBox.Show("Impact Suite does not have access to modify custom tables.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Hand)
				Return
			End If

			' The toolkit handlers are detached for the duration of OpenDefineEntityGallanex and
			' reattached afterwards. EntityDefineSaved is hooked to PreferencesSaved only for that
			' same span, so a save reloads every open view's preferences.
			Me.RemovehandlersToolkit()
			AddHandler frmEntityDefine.EntityDefineSaved, AddressOf PreferencesSaved
			Gallanex.Common.Classes.CustomSubEntity.OpenDefineEntityGallanex(Me.HostApplication, Me.HostFramework, Nothing, Nothing, Nothing, Preferences)
			RemoveHandler frmEntityDefine.EntityDefineSaved, AddressOf PreferencesSaved
			Me.AddhandlersToolkit()
		Catch ex As Exception
			LogError.Write(ex, "openDefineTablesandFields")
		End Try
	End Sub

	Friend Sub OpenMathByExample(ByVal sText As String)
	End Sub
	Friend Sub OpenFind(ByVal Text As String)
	End Sub
	''' <summary>
	''' Calls SavePreferences first so the dialog sees the current navigation bar visibility, then
	''' opens the about and preferences UI that matches PluginMode.
	''' </summary>
	Friend Sub OpenAbout(ByVal sText As String)
		Try
			SavePreferences()
			' Each case subscribes to the dialog type's shared PreferencesSaved event just around
			' the modal call and unsubscribes afterwards. Without the RemoveHandler, each further
			' open would add another subscription and PreferencesSaved would run several times per
			' save.
			Select Case PluginMode
				Case GallanexEnumorators.PluginMode.HistoryList
					AddHandler frmAboutHistoryList.PreferencesSaved, AddressOf PreferencesSaved
					Dim openform As New frmAboutHistoryList(Me.HostApplication, Me.HostFramework, GallanexEnumorators.PluginMode.Impact, Me.odsSubEntities, Me.ProductMode, Me.ApplicationMode, DesktopClients.Act2014, String.Empty, PreferencesHistoryList)
					openform.ShowDialog(Me.HostApplication)
					RemoveHandler frmAboutHistoryList.PreferencesSaved, AddressOf PreferencesSaved
				Case GallanexEnumorators.PluginMode.NoteList
					AddHandler frmAboutNoteList.PreferencesSaved, AddressOf PreferencesSaved
					Dim openform As New frmAboutNoteList(Me.HostApplication, Me.HostFramework, GallanexEnumorators.PluginMode.Impact, Me.odsSubEntities, Me.ProductMode, Me.ApplicationMode, DesktopClients.Act2014, String.Empty, PreferencesNoteList)
					openform.ShowDialog(Me.HostApplication)
					RemoveHandler frmAboutNoteList.PreferencesSaved, AddressOf PreferencesSaved
				Case GallanexEnumorators.PluginMode.ReportRuntime
					AddHandler frmAboutReportRuntime.PreferencesSaved, AddressOf PreferencesSaved
					Dim openform As New frmAboutReportRuntime(Me.HostApplication, Me.HostFramework, GallanexEnumorators.PluginMode.Impact, Me.odsSubEntities, Me.ProductMode, Me.ApplicationMode, DesktopClients.Act2014, String.Empty, PreferencesReportRuntime)
					openform.ShowDialog(Me.HostApplication)
					RemoveHandler frmAboutReportRuntime.PreferencesSaved, AddressOf PreferencesSaved
				Case GallanexEnumorators.PluginMode.GroupList
					AddHandler frmAboutGroupList.PreferencesSaved, AddressOf PreferencesSaved
					Dim openform As New frmAboutGroupList(Me.HostApplication, Me.HostFramework, GallanexEnumorators.PluginMode.Impact, Me.odsSubEntities, Me.ProductMode, Me.ApplicationMode, DesktopClients.Act2014, String.Empty, PreferencesGroupList)
					openform.ShowDialog(Me.HostApplication)
					RemoveHandler frmAboutGroupList.PreferencesSaved, AddressOf PreferencesSaved
				Case GallanexEnumorators.PluginMode.CompanyList
					AddHandler frmAboutCompanyList.PreferencesSaved, AddressOf PreferencesSaved
					Dim openform As New frmAboutCompanyList(Me.HostApplication, Me.HostFramework, GallanexEnumorators.PluginMode.Impact, Me.odsSubEntities, Me.ProductMode, Me.ApplicationMode, DesktopClients.Act2014, String.Empty, PreferencesCompanyList)
					openform.ShowDialog(Me.HostApplication)
					RemoveHandler frmAboutCompanyList.PreferencesSaved, AddressOf PreferencesSaved
				Case GallanexEnumorators.PluginMode.ContactList
					AddHandler frmAboutContactList.PreferencesSaved, AddressOf PreferencesSaved
					Dim openform As New frmAboutContactList(Me.HostApplication, Me.HostFramework, GallanexEnumorators.PluginMode.Impact, Me.odsSubEntities, Me.ProductMode, Me.ApplicationMode, DesktopClients.Act2014, String.Empty, PreferencesContactList)
					openform.ShowDialog(Me.HostApplication)
					RemoveHandler frmAboutContactList.PreferencesSaved, AddressOf PreferencesSaved
				' Impact, Mail and Professional share the full about form, which receives the
				' preferences object of every view, and that form is disposed as soon as it
				' closes.
				Case GallanexEnumorators.PluginMode.Impact, GallanexEnumorators.PluginMode.Mail, GallanexEnumorators.PluginMode.Professional
					AddHandler frmAboutImpact.PreferencesSaved, AddressOf PreferencesSaved
					Dim openform As New frmAboutImpact(Me.HostApplication, Me.HostFramework, odsSubEntities, AssemblyInfo, Me.ProductMode, Me.ApplicationMode, GallanexEnumorators.PluginMode.Impact, String.Empty, String.Empty, Preferences, Me.PreferencesContactList, Me.PreferencesGroupList, Me.PreferencesCompanyList, Me.PreferencesCalendar, Me.PreferencesTaskList, Me.PreferencesOpportunityList, Me.PreferencesReportRuntime, Me.PreferencesMemory)
					openform.ShowDialog(Me.HostApplication)
					openform.Dispose()
					RemoveHandler frmAboutImpact.PreferencesSaved, AddressOf PreferencesSaved
				Case GallanexEnumorators.PluginMode.TaskList
					' The view-based modes create their view on demand if needed. After OpenAbout
					' returns, they reload that view's preferences whether or not a save was
					' raised.
					If Me.UsrViewTaskList Is Nothing Then CreateCustomViewTaskList(False)
					AddHandler usrAboutTasks.PreferencesSaved, AddressOf PreferencesSaved
					Me.UsrViewTaskList.OpenAbout()
					RemoveHandler usrAboutTasks.PreferencesSaved, AddressOf PreferencesSaved
					Me.UsrViewTaskList.LoadPreferences()
				Case GallanexEnumorators.PluginMode.Calendar_Dated_Based

					If Me.UsrViewCalendar Is Nothing Then CreateCustomViewCalendarView(False)
					AddHandler usrAboutCalendar.PreferencesSaved, AddressOf PreferencesSaved
					Me.UsrViewCalendar.OpenAbout("")
					RemoveHandler usrAboutCalendar.PreferencesSaved, AddressOf PreferencesSaved
					Me.UsrViewCalendar.LoadPreferences(UsrViewCalendar)
				Case GallanexEnumorators.PluginMode.OpportunityList
					If Me.UsrViewOpportunityList Is Nothing Then CreateCustomViewOpportunityList(False)
					AddHandler usrAboutOpportunity.PreferencesSaved, AddressOf PreferencesSaved
					Me.UsrViewOpportunityList.OpenAbout()
					RemoveHandler usrAboutOpportunity.PreferencesSaved, AddressOf PreferencesSaved
					Me.UsrViewOpportunityList.LoadPreferences()
			End Select
		Catch ex As Exception
			LogError.Write(ex, "DisplayAbout")
		End Try
	End Sub
	''' <summary>
	''' After the modal importer closes, every custom view is refreshed so that imported records
	''' appear without a manual reload.
	''' </summary>
	Friend Sub OpenImport(ByVal Text As String)
		Try
			Dim openform As New Gallanex.Common.ImportEngine.frmImporter(Me.HostFramework, Preferences)
			openform.ShowDialog(Me.HostApplication)
			openform.Dispose()
			Me.RefreshAllViewCustom()
		Catch ex As Exception
			LogError.Write(ex, "OpenImport")
		End Try
	End Sub


#End Region

	''' <summary>
	''' Saves the current opportunity and refreshes the host view before printing, so the print
	''' dialog reads the stored values. If no opportunity is current, the Update call throws and the
	''' error is only logged.
	''' </summary>
	Private Sub OpenDialogPrint(ByVal sText As String)
		Try
			Me.HostApplication.ApplicationState.CurrentOpportunity.Update()
			Me.HostApplication.RefreshView(Me.HostApplication.CurrentViewName)
			UsrViewOpportunityList.OpenDialogPrint(Me.HostApplication, Me.HostFramework, Me.HostApplication.ApplicationState.CurrentOpportunity, PreferencesOpportunityList)
		Catch ex As Exception
			LogError.Write(ex, "OpportunityListPlusLicense:OpenDialogPrint")
		End Try
	End Sub

#Region "Preferences"
#If False Then ' A repeat of CurrentViewName, built once from ImpactforACT.vb.
	Private CurrentViewName As String
#End If
	''' <summary>
	''' Reloads settings in a fixed order: first the plug-in's own preferences, then each view that
	''' exists, then the custom views and their UI. It then repaints the navigation bar and
	''' recolours the math fields.
	''' </summary>
	Private Sub PreferencesSaved()
		Try
			Me.LoadPreferences()
			If Not Me.usrViewContactList Is Nothing Then usrViewContactList.LoadPreferences()
			If Not Me.usrViewGroupList Is Nothing Then usrViewGroupList.LoadPreferences()
			If Not Me.usrViewCompanyList Is Nothing Then usrViewCompanyList.LoadPreferences()
			If Not Me.UsrViewCalendar Is Nothing Then UsrViewCalendar.LoadPreferences(UsrViewCalendar)
			If Not Me.UsrViewTaskList Is Nothing Then UsrViewTaskList.LoadPreferences()
			If Not Me.UsrViewOpportunityList Is Nothing Then UsrViewOpportunityList.LoadPreferences()
			If Not Me.usrViewReports Is Nothing Then usrViewReports.LoadPreferences()
			Me.CustomViewsLoadPreferences()
			Me.CustomViewsUpdateUI()
			' Calling the view-changed handler directly with Nothing arguments makes the current
			' host view apply the new settings without a real view switch.
			HostApplication_CurrentViewChanged(HostApplication, Nothing)
			If Not UltraExplorerBar Is Nothing Then UltraExplorerBar.Invalidate()
			Math_Colorize()
		Catch ex As Exception
			LogError.Write(ex, "PreferencesSaved")
		End Try
	End Sub
	''' <summary>
	''' Writes each navigation bar group's visibility under "&lt;database&gt;.NavBarSwitch.&lt;group
	''' key&gt;". For example, a visible group with key Calendar in database Sales stores
	''' Sales.NavBarSwitch.Calendar = "TRUE", because Boolean.ToString gives "True" and ToUpper
	''' turns it into "TRUE".
	''' </summary>
	Private Sub SavePreferences()
		Try
			If Not UltraExplorerBar Is Nothing Then
				' Nothing is written while the navigation bar has not been created.
				For Each eb As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup In UltraExplorerBar.Groups
					Dim key As String = Preferences.CurrentDatabaseName & ".NavBarSwitch" & "." & eb.Key
					Preferences.SetValue(key, eb.IsInView.ToString.ToUpper)
				Next
			End If
		Catch ex As Exception
			LogError.Write(ex, "SavePreferences")
		End Try
	End Sub

#End Region

#Region ":: WelcomeWizard => popup posotion"
#If False Then ' A repeat of WelcomeWizard, built once from ImpactforACT.vb.
	Friend Shared WelcomeWizard As WelcomeWizard
#End If
	''' <summary>
	''' Does nothing in Outlook view mode. With no custom sub-entities defined, it shows the welcome
	''' wizard if one exists; otherwise it opens the custom entity manager.
	''' </summary>
	Private Sub OpenWelcomeWizard()
		Try
			If (Me.ApplicationMode = GallanexEnumorators.ApplicationMode.OutlookView) Then Return
			If Me.HostFramework.CustomEntities.GetCustomSubEntities.Length = 0 Then
				If Not WelcomeWizard Is Nothing Then WelcomeWizard.showDialogWizard()
			Else
				Gallanex.Common.Classes.CustomSubEntity.OpenCustomEntityManager(Me.HostApplication, Me.HostFramework, True, Preferences)
			End If
		Catch ex As Exception
			LogError.Write(ex, "OpenWelcomeWizard")
		End Try
	End Sub
#End Region

#Region "RefreshCurrentView"
	''' <summary>
	''' Uses two separate Try blocks, so a failure while updating the branding panel still lets
	''' Math_AttachEvents run.
	''' </summary>
	Private Sub RefreshCurrentView(ByVal Sender As System.Object, ByVal e As System.EventArgs)
		Try
			If Me.HostApplication Is Nothing Then Exit Sub
			If (Sender Is Nothing) Then Sender = HostApplication
			' Only a value equal to "FALSE" hides the branding panel. Any other value shows the
			' panel and may reload its logo.
			If Preferences.GetValue("BigEasyToolbarSwitch") = "FALSE" Then
				If Not Me.HostApplication Is Nothing Then
					If Not ACTAPPFunctions.FindControl("brandingTablePanel", Me.HostApplication) Is Nothing Then ACTAPPFunctions.FindControl("brandingTablePanel", Me.HostApplication).Visible = False
				End If
			Else
				If Not Me.HostApplication Is Nothing Then
					If Not ACTAPPFunctions.FindControl("brandingTablePanel", Me.HostApplication) Is Nothing Then
						If Not ACTAPPFunctions.FindControl("brandingTablePanel", Me.HostApplication).Visible Then ACTAPPFunctions.FindControl("brandingTablePanel", Me.HostApplication).Visible = True
						' The logo is read from the Plugins folder under the host's startup
						' folder. When the file is missing, the current image stays in place.
						Dim m_ImageFileName As String = System.Windows.Forms.Application.StartupPath & "\Plugins\Gallanex.Custom.BigEasyLogo.jpg"
						If System.IO.File.Exists(m_ImageFileName) Then
							' Assumes that the panel's first child control is a PictureBox.
							' Otherwise DirectCast throws and the error is logged.
							Dim logoBox As System.Windows.Forms.PictureBox = DirectCast(ACTAPPFunctions.FindControl("brandingTablePanel", Me.HostApplication).Controls(0), System.Windows.Forms.PictureBox)
							Dim previousImage As System.Drawing.Image = logoBox.Image
							' Copying the bitmap and disposing of the one loaded from disk
							' releases the lock that GDI+ holds on the source file, so the logo
							' file can be replaced while the host runs.
							Using fileImage As New System.Drawing.Bitmap(m_ImageFileName)
								logoBox.Image = New System.Drawing.Bitmap(fileImage)
							End Using
							' The old image is disposed only after the new one is assigned, so the
							' PictureBox never holds a disposed image.
							If Not previousImage Is Nothing Then previousImage.Dispose()
						End If
					End If
				End If
			End If

		Catch ex As Exception
			LogError.Write(ex, "NavBar:RefreshCurrentView")
		End Try
		' Reattaches the math event handlers on every refresh and logs failures under a separate
		' tag.
		Try
			Math_AttachEvents()
		Catch ex As Exception
			LogError.Write(ex, "UIMathManager")
		End Try

	End Sub
#End Region

End Class
