' Hosts an options page for a toolkit: tabs of switches, entity names, view start-up choices,
' user/team/role lists, and registration details, all written to a shared Preferences store.
' RefreshGUI fills the page only when the product mode is DEMO or REGISTERED, and otherwise
' disables every tab. Checkbox handlers write single keys as soon as they change. SavePreferences
' writes the whole page in separate Try blocks, so a failure in one group is logged and the later
' groups are still written. The page relies on HostFramework and Preferences being assigned before
' any handler or save runs.
Imports System.Data.OleDb
Imports Act.Framework
Imports Janus.Windows
Imports Janus.Windows.UI
Imports Gallanex.Common.UI
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities.GallanexEnumorators
Partial Class usrAboutToolkit
    Inherits System.Windows.Forms.UserControl

	''' <summary>
	''' Checked by RefreshGUI to choose between filling the tabs and disabling them.
	''' </summary>
	Private ProductMode As ProductMode
	''' <summary>
	''' Host framework handle passed to every table-creation, permission and backup helper, and the
	''' source of the current database name.
	''' </summary>
	Private HostFramework As ActFramework
	''' <summary>
	''' Sub-entity table definitions that SavePreferences hands to
	''' Preferences.SaveSubEntitiesDataSet.
	''' </summary>
	Dim oDSSubEntities As DataSet
	''' <summary>
	''' Math function definitions that the editing-forms block of SavePreferences persists.
	''' </summary>
	Dim WithEvents oDSMathFunctions As DataSet
	''' <summary>
	''' Key/value store behind every setting on this page; boolean switches are stored as the
	''' strings "TRUE" and "FALSE".
	''' </summary>
	Private Preferences As Preferences_Impact

    Friend WithEvents txtPreferenceFolderPaths As System.Windows.Forms.TextBox
    Friend WithEvents UiChkbxCustomRenameViews As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents UiChkbxPhoneButtonSwitch As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents UiChkbxEmailButtonSwitch As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents UiChkbxCustomFormsSwitch As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents lbSelectedUsersEdit As System.Windows.Forms.ListBox
    Friend WithEvents lbSelectedRolesEdit As System.Windows.Forms.ListBox
    Friend WithEvents lbSelectedTeamsEdit As System.Windows.Forms.ListBox
    Friend WithEvents lbSelectedUsers As System.Windows.Forms.ListBox
    Friend WithEvents lbSelectedRoles As System.Windows.Forms.ListBox
    Friend WithEvents lbSelectedTeams As System.Windows.Forms.ListBox
    Friend WithEvents UiChkMultipleEditFormsSwitch As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents UiChkSharedPreferences As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents cboRememberView As System.Windows.Forms.ComboBox
    Friend WithEvents radStartupSelected As System.Windows.Forms.RadioButton
    Friend WithEvents radStartupLast As System.Windows.Forms.RadioButton
    Friend WithEvents tbGeneral As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents tbTables As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents tbViews As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents tbUseForm As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents tbMath As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents chkAutoRefresh As System.Windows.Forms.CheckBox
    Friend WithEvents uitbarTimerInterval As Janus.Windows.EditControls.UITrackBar
    Friend WithEvents radEditListViewOpen As System.Windows.Forms.RadioButton
    Friend WithEvents radEditDetailsViewOpen As System.Windows.Forms.RadioButton
	Friend WithEvents txtContactName As System.Windows.Forms.TextBox
	Friend WithEvents txtActivityName As System.Windows.Forms.TextBox
	Friend WithEvents txtOpportunityName As System.Windows.Forms.TextBox
	Friend WithEvents txtCompanyName As System.Windows.Forms.TextBox
	Friend WithEvents txtGroupName As System.Windows.Forms.TextBox
	Friend WithEvents UiChkTrackActivityHistory As Janus.Windows.EditControls.UICheckBox
	Friend WithEvents radAttachCompanyOnNewCurrent As System.Windows.Forms.RadioButton
    Friend WithEvents txtSerialNumber As System.Windows.Forms.TextBox
    Friend WithEvents txtemail As System.Windows.Forms.TextBox
    Friend WithEvents txtContact As System.Windows.Forms.TextBox

	' PRIVATE FUNCTIONS
	Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
	End Sub

	''' <summary>
	''' True when the calendar plugin DLL exists in the Plugins folder under the application
	''' start-up path, e.g. StartupPath &amp; "\Plugins\Gallanex.UI.Impact.Calendar.v4.dll"; the
	''' property only checks that the file exists and does not load it.
	''' </summary>
	Public ReadOnly Property isCalendarToolkitInstalled() As Boolean
		Get
			' Is Calendar UI Installed?
			Dim tmpPath$ = System.Windows.Forms.Application.StartupPath & _
			"\Plugins\Gallanex.UI.Impact.Calendar.v4.dll"
			If Not System.IO.File.Exists(tmpPath) Then
				Return False
			Else
				Return True
			End If
		End Get
	End Property
	Private Sub RefreshGUI()

		Try
			' Or evaluates both comparisons, which is harmless here because neither has side
			' effects; any mode other than these two falls through to disabling the tabs.
			If (ProductMode = Utilities.GallanexEnumorators.ProductMode.DEMO) Or _
			(ProductMode = Utilities.GallanexEnumorators.ProductMode.REGISTERED) Then
				' Each refresh has its own Try, so a failure in one section is logged under its
				' own tag and the remaining sections still load.
				Try
					' Refresh Rename Views Grid
					RefreshRenameViews()
				Catch ex As Exception
					Utilities.LogError.Write(ex, "FrmAbout:RefreshGUI:RefreshRenameViews")
				End Try
				Try
					RefreshEventCustomView()
				Catch ex As Exception
					Utilities.LogError.Write(ex, "FrmAbout:RefreshGUI:RefreshEventCustomView")
				End Try
				Try
					RefreshEventEditingForms()
				Catch ex As Exception
					Utilities.LogError.Write(ex, "FrmAbout:RefreshGUI:RefreshEventEditingForms")
				End Try
				Try
					RefreshEventMathFunctions()
				Catch ex As Exception
					Utilities.LogError.Write(ex, "FrmAbout:RefreshGUI:RefreshEventMathFunctions")
				End Try
			Else
				' Unlicensed modes get all five tabs disabled instead of filled, so none of their
				' controls can be edited.
				tbGeneral.Enabled = False
				tbTables.Enabled = False
				tbViews.Enabled = False
				tbUseForm.Enabled = False
				tbMath.Enabled = False

			End If
		Catch ex As Exception
			Utilities.LogError.Write(ex, "Register:ProductMode")
		End Try

	End Sub

	''' <summary>
	''' Removing first keeps the method repeatable: calling it twice still leaves exactly one
	''' attachment of each handler, because RemoveHandler on an unattached delegate does nothing.
	''' </summary>
	Private Sub AddHandlers()
		RemoveHandlers()
		AddHandler Me.UiChkbxEmailButtonSwitch.CheckedChanged, AddressOf UiChkbxEmailButtonSwitch_CheckedChanged
		AddHandler Me.UiChkbxPhoneButtonSwitch.CheckedChanged, AddressOf UiChkbxPhoneButtonSwitch_CheckedChanged
	End Sub

	Private Sub RemoveHandlers()
		RemoveHandler Me.UiChkbxEmailButtonSwitch.CheckedChanged, AddressOf UiChkbxEmailButtonSwitch_CheckedChanged
		RemoveHandler Me.UiChkbxPhoneButtonSwitch.CheckedChanged, AddressOf UiChkbxPhoneButtonSwitch_CheckedChanged
	End Sub

	''' <summary>
	''' Writes the shared flag first and then shows whichever folder that flag now selects, so the
	''' text box always matches the stored setting.
	''' </summary>
	Private Sub UiChkSharedPreferences_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
		Try
			Preferences.SharedPreferences = UiChkSharedPreferences.Checked
			If Preferences.SharedPreferences Then
				txtPreferenceFolderPaths.Text = Preferences.PreferenceFolderShared
			Else
				txtPreferenceFolderPaths.Text = Preferences.PreferenceFolder
			End If
		Catch ex As Exception
			Utilities.LogError.Write(ex, "UiChkSharedPreferences_CheckedChanged")
		End Try
	End Sub

	''' <summary>
	''' Reads CheckState rather than the sender, so only the Checked state stores "TRUE"; any other
	''' state stores "FALSE".
	''' </summary>
	Private Sub UiChkMultipleEditFormsSwitch_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
		Preferences.SetValue("MultipleEditFormsSwitch", _
		IIf(UiChkMultipleEditFormsSwitch.CheckState = CheckState.Checked, "TRUE", "FALSE"))
	End Sub

	Private Sub UiChkBigEasySwitch_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
		' sender.checked is late-bound, so the sender must expose a Checked property at run time.
		Preferences.SetValue("BigEasyToolbarSwitch", IIf(sender.checked, "TRUE", "FALSE"))
	End Sub
	Private Sub UiChkTrackActivityHistory_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

		Try
			' Turning the option on requires an ActivityHistory table; the user either confirms
			' creating it or confirms using the existing one, and any refusal stores "FALSE" and
			' unticks the box.
			If sender.checked = True Then
				Dim actDesc As Act.Framework.CustomEntities.CustomEntityDescriptor
				actDesc = Gallanex.Common.Classes.CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, "ActivityHistory")
				If actDesc Is Nothing Then

					Dim answer1 As Boolean
					' The default button is No (Button2), so pressing Enter declines creating the
					' table.
					answer1 = MessageBox.Show("A table named 'ActivityHistory' needs to be created " & _
						" for this option to be turned on." & vbCr & vbCr & _
						"Create the table now?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
						MessageBoxDefaultButton.Button2) = DialogResult.Yes

					If answer1 Then
						' Add the Activity History Table:
						Dim myCurrent As System.Windows.Forms.Cursor
						' The wait cursor is shown only around the table creation and the previous
						' cursor is put back afterwards.
						myCurrent = System.Windows.Forms.Cursor.Current
						System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
						' Creates the table under the name "ActivityHistory" and passes the
						' parent-entity argument as the value 15 cast to ParentEntity; a Nothing
						' result is treated as a failure.
						actDesc = Gallanex.Common.Classes.CustomSubEntity.NewSubEntity(Me.HostFramework, "ActivityHistory", _
								"ActivityHistory", _
								CType(15, Act.Framework.CustomEntities.ParentEntity), True, "ActivityHistory table for tracking cleared activities with extened fields", Nothing)
						System.Windows.Forms.Cursor.Current = myCurrent
						If Not actDesc Is Nothing Then
							Preferences.SetValue("TrackActivityHistory", "TRUE")
						Else
							MessageBox.Show("Could not create a table named 'ActivityHistory'.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
							Preferences.SetValue("TrackActivityHistory", "FALSE")
							' Unticking the box from code raises CheckedChanged again; if this
							' handler is attached, it then runs through the unchecked branch and
							' stores "FALSE" a second time.
							Me.UiChkTrackActivityHistory.Checked = False
						End If
					Else
						Preferences.SetValue("TrackActivityHistory", "FALSE")
						Me.UiChkTrackActivityHistory.Checked = False
					End If

				Else
					' If it gets this far, the ActivityHistory table exists. Ask if they want to use it, or not:
					Dim answer2 As Boolean
					answer2 = MessageBox.Show("A table named 'ActivityHistory' already exists in this database." & _
					vbCr & vbCr & _
					"Do you want to use this table?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
					MessageBoxDefaultButton.Button2) = DialogResult.Yes
					If answer2 Then
						Preferences.SetValue("TrackActivityHistory", "TRUE")
					Else
						Preferences.SetValue("TrackActivityHistory", "FALSE")
						Me.UiChkTrackActivityHistory.Checked = False

					End If
				End If

				' Always do this afterwards to set up the Ghost Table and new DS_Relations table:
				CustomSubEntityRelations.addRelationTable(Me.HostFramework)
				' Both relation calls run every time the box is turned on, including when the user
				' declined or the table creation failed.
				CustomSubEntityRelations.addExtendedActivityTable(Me.HostFramework)
			Else
				' Turning the option off only clears the preference; no table is removed.
				Preferences.SetValue("TrackActivityHistory", "FALSE")
			End If
		Catch ex As Exception
			Utilities.LogError.Write(ex, "UiChkTrackActivityHistory_CheckedChanged")
		End Try
	End Sub
	Private Sub UiChkExtendedPickerForm_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
		Preferences.SetValue("ExtendedPickerForm", IIf(sender.checked, "TRUE", "FALSE"))
	End Sub

	''' <summary>
	''' Public entry point for saving the whole page; it passes False to the private overload.
	''' </summary>
	Public Sub SavePreferences()
		SavePreferences(False)
	End Sub

	''' <summary>
	''' Writes every group of settings in order. Each group except the two auto-refresh keys has its
	''' own Try, so a failure is logged and the next group still runs. The auto-refresh lines are
	''' outside any Try, so an exception there propagates to the caller.
	''' </summary>
	Private Sub SavePreferences(ByVal Refresh As Boolean)

		Try
			' Users who cannot modify the database get their settings backed up before anything is
			' written; a backup failure is only logged and the save carries on.
			If Not ACTData.CanUserModifyDatabase(HostFramework) Then
				' User doesn't have permissions to create Security, Relationships or SubEntities Tables
				Toolkit.Backup.BackupImpactSettings(HostFramework)
			End If
		Catch ex As Exception
			Utilities.LogError.Write(ex, "SavePreferences:BackupImpactSettings")
		End Try

		' Edit ENTITY NAMES ( ACT! USERS CANNOT DO THIS )
		Try
			Preferences.SetValue("ACT.Entity.Contact.Text", txtContactName.Text)
			Preferences.SetValue("ACT.Entity.Group.Text", txtGroupName.Text)
			Preferences.SetValue("ACT.Entity.Company.Text", txtCompanyName.Text)
			Preferences.SetValue("ACT.Entity.Opportunity.Text", txtOpportunityName.Text)
			Preferences.SetValue("ACT.Entity.Task.Text", txtActivityName.Text)
			If radEditListViewOpen.Checked Then
				Preferences.SetValue("SubEntity.ListView.EditInPopupWindow", "TRUE")
			Else
				Preferences.SetValue("SubEntity.ListView.EditInPopupWindow", "FALSE")
			End If
			If radEditDetailsViewOpen.Checked Then
				Preferences.SetValue("SubEntity.DetailsView.EditInPopupWindow", "TRUE")
			Else
				Preferences.SetValue("SubEntity.DetailsView.EditInPopupWindow", "FALSE")
			End If
			If radStartupLast.Checked Then
				Preferences.SetValue("StartupRememberView", "Last")
			ElseIf radStartupSelected.Checked Then
				Preferences.SetValue("StartupRememberView", "Selected")
			Else
				Preferences.SetValue("StartupRememberView", "(none)")
			End If
			' The remembered view name is stored per database by appending CurrentDatabase to the
			' key, so each database keeps its own start-up view.
			Preferences.SetValue("StartupRememberViewName." & Me.HostFramework.CurrentDatabase, Me.cboRememberView.Text)


			' Three-way choice stored as CURRENT, ALL or NONE; NONE is the fallback when neither
			' of the first two radio buttons is checked.
			If radAttachCompanyOnNewCurrent.Checked Then
				Preferences.SetValue("AttachCompanyOnNew", "CURRENT")
			ElseIf radAttachCompanyOnNewAll.Checked Then
				Preferences.SetValue("AttachCompanyOnNew", "ALL")
			Else
				Preferences.SetValue("AttachCompanyOnNew", "NONE")
			End If

			Dim oUser As Act.Framework.Users.User
			Dim oTeam As Act.Framework.Teams.Team
			Dim oRole As Act.Framework.Roles.Role

			Dim RoleGuidString$ = String.Empty
			' Each list is stored as IDs joined with a trailing semicolon, e.g. two users give
			' "id1;id2;", and an empty list stores an empty string. Every item must be of the
			' declared type, or the For Each conversion throws and the rest of this block is
			' skipped.
			For Each oUser In lbSelectedUsers.Items
				RoleGuidString &= oUser.ID.ToString & ";"
			Next
			Preferences.SetValue("UserFormSync", RoleGuidString)

			'Teams
			Dim TeamGuidString$ = String.Empty
			For Each oTeam In lbSelectedTeams.Items
				TeamGuidString &= oTeam.ID.ToString & ";"
			Next
			Preferences.SetValue("TeamFormSync", TeamGuidString)

			'Roles
			Dim RoleRoleIDString$ = String.Empty
			' Roles are identified by RoleID, while users and teams use ID.
			For Each oRole In lbSelectedRoles.Items
				RoleRoleIDString &= oRole.RoleID.ToString & ";"
			Next
			Preferences.SetValue("RoleFormSync", RoleRoleIDString)

			Dim UserGuidString$ = String.Empty
			For Each oUser In lbSelectedUsersEdit.Items
				UserGuidString &= oUser.ID.ToString & ";"
			Next
			Preferences.SetValue("UserFormEdit", UserGuidString)

			'Teams
			Dim TeamGuidStringEdit$ = String.Empty
			For Each oTeam In lbSelectedTeamsEdit.Items
				TeamGuidStringEdit &= oTeam.ID.ToString & ";"
			Next
			Preferences.SetValue("TeamFormEdit", TeamGuidStringEdit)

			'Roles
			Dim RoleGuidStringEdit$ = String.Empty
			For Each oRole In lbSelectedRolesEdit.Items
				RoleGuidStringEdit &= oRole.RoleID.ToString & ";"
			Next
			Preferences.SetValue("RoleFormEdit", RoleGuidStringEdit)


		Catch ex As Exception
			Utilities.LogError.Write(ex, "SavePreferences:RoleGuidString")

		End Try

		' Rename VIEWS
		' SET RENAME VIEWS SWITCH ON / OFF
		Try
			' Stores the three switches, then refreshes the rename-views grid so it reflects the
			' saved switch.
			Preferences.SetValue("RenameViewsSwitch", IIf(UiChkbxCustomRenameViews.Checked, "TRUE", "FALSE"))
			Preferences.SetValue("EmailButtonSwitch", IIf(UiChkbxEmailButtonSwitch.Checked, "TRUE", "FALSE"))
			Preferences.SetValue("PhoneButtonSwitch", IIf(UiChkbxPhoneButtonSwitch.Checked, "TRUE", "FALSE"))
			RefreshRenameViews()
		Catch ex As Exception
			Utilities.LogError.Write(ex, "SavePreferences: RenameViewsSwitch")
		End Try


		' SAVE SubEntity Tables and Listview Custom Views for all users for the active customization
		' However, its not the listview for the current view as it is stored in the UserPreferences.xml for
		' each user and only temporarily in memory for each user during the current session
		Try
			' Persists the sub-entity dataset as a whole; a failure here is logged and does not
			' block the settings that follow.
			Preferences.SaveSubEntitiesDataSet(Me.oDSSubEntities)
		Catch ex As Exception
			Utilities.LogError.Write(ex, "SavePreferences: SaveSubEntitiesDataSet")
		End Try
		Preferences.SetValue("CurrentView.AutoRefresh", IIf(chkAutoRefresh.Checked = True, "TRUE", "FALSE"))
		' A track bar value of 0 is stored as 0.5 minutes, and any other value is stored as is,
		' e.g. 3 stays 3. IIf evaluates both branches before choosing one.
		Preferences.SetValue("CurrentView.AutoRefreshMinutes", IIf(uitbarTimerInterval.Value = 0, 0.5, uitbarTimerInterval.Value))

		' USE FORM SWITCH FOR NEW & EDIT FORMS
		' AND SECURITY SETUP
		Try
			' Writes the custom-forms switch and the same six sync/edit ID keys as the earlier
			' block, built the same way from the same list boxes.
			Preferences.SetValue("CustomFormsSwitch", IIf(UiChkbxCustomFormsSwitch.Checked, "TRUE", "FALSE"))

			'Users
			Dim UserGuidString$ = String.Empty
			Dim oUser As Act.Framework.Users.User
			For Each oUser In lbSelectedUsers.Items
				UserGuidString &= oUser.ID.ToString & ";"
			Next
			Preferences.SetValue("UserFormSync", UserGuidString)

			'Teams
			Dim TeamGuidString$ = String.Empty
			Dim oTeam As Act.Framework.Teams.Team
			For Each oTeam In lbSelectedTeams.Items
				TeamGuidString &= oTeam.ID.ToString & ";"
			Next
			Preferences.SetValue("TeamFormSync", TeamGuidString)

			'Roles
			Dim RoleGuidString$ = String.Empty
			Dim oRole As Act.Framework.Roles.Role
			For Each oRole In lbSelectedRoles.Items
				RoleGuidString &= oRole.RoleID.ToString & ";"
			Next
			Preferences.SetValue("RoleFormSync", RoleGuidString)

			Dim UserGuidStringEdit$ = String.Empty
			For Each oUser In lbSelectedUsersEdit.Items
				UserGuidStringEdit &= oUser.ID.ToString & ";"
			Next
			Preferences.SetValue("UserFormEdit", UserGuidStringEdit)

			'Teams
			Dim TeamGuidStringEdit$ = String.Empty
			For Each oTeam In lbSelectedTeamsEdit.Items
				TeamGuidStringEdit &= oTeam.ID.ToString & ";"
			Next
			Preferences.SetValue("TeamFormEdit", TeamGuidStringEdit)

			'Roles
			Dim RoleGuidStringEdit$ = String.Empty
			For Each oRole In lbSelectedRolesEdit.Items
				RoleGuidStringEdit &= oRole.RoleID.ToString & ";"
			Next
			Preferences.SetValue("RoleFormEdit", RoleGuidStringEdit)

			' Shares the Try with the ID lists above, so a failure while building those lists
			' means the math functions are not saved.
			Preferences.SaveMathFunctionsDataSet(Me.oDSMathFunctions)

		Catch ex As Exception
			Utilities.LogError.Write(ex, "SavePreferences: Editing Forms")
		End Try

	End Sub


	''' <summary>
	''' Fills the serial number, contact and email boxes from the first row of the registration XML.
	''' If no file is found at either path, the boxes are left unchanged.
	''' </summary>
	Private Sub RefreshRegistration()

		Try
			' RefreshGUI REGISTRATION INFO GROUP
			' read from RegistrationData.xml and display in txt boxes
			Dim dt As New Gallanex.Common.WebService.Registration.RegistrationDataTable
			' The primary path comes from the registration helper for the tables component; the
			' file name is appended directly, so the helper's path must end with a separator.
			Dim RegistrationPath$ = Gallanex.Common.WebService.Registration.GetRegistrationDataPath("Gallanex.UI.Impact.Tables.v4") & "RegistrationData.xml"
			If Not System.IO.File.Exists(RegistrationPath) Then
				' Quick Fix:
				RegistrationPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Gallanex Impact V4\\Gallanex.UI.Impact.Tables.v4\RegistrationData.xml"
			End If
			If System.IO.File.Exists(RegistrationPath) Then
				dt.ReadXml(RegistrationPath)
				' Only the first row is read; a file with no rows makes Rows(0) throw, which is
				' caught and logged.
				Me.txtSerialNumber.Text = dt.Rows(0)("SerialNumber")
				Me.txtContact.Text = dt.Rows(0)("Contact")
				Me.txtemail.Text = dt.Rows(0)("Email")
			End If

		Catch ex As Exception
			Utilities.LogError.Write(ex, "FrmAbout:RefreshGUI")
		End Try

	End Sub

End Class
