' Fills a settings window from stored preference strings, with LoadPreferences as its only method.
' It first loads the modules table and the template-type choices. It then uses PluginMode to pick
' which tabs show, how the modules grid is filtered and what the window caption and product label
' say. After that it reads many keys from Preferences, PreferencesReportRuntime and
' PreferencesOpportunityList into check boxes, combo boxes and text boxes. Some event handlers are
' detached or attached around these steps, so the order of assignments decides which handlers run
' during loading.
Imports Gallanex.Common.Classes
Imports Gallanex.Common
Imports Gallanex.Common.Utilities

Partial Public Class frmAboutImpact


	Inherits Classes.CustomControls.FormGallanex

#Region " Private Methods "

	''' <summary>
	''' Loads in a fixed order. AvailViewsDataTable is loaded first, because both grids, the math
	''' entity list and the remembered-view list read from it later. Items are appended to
	''' cboTemplateTypes, cboRunReportMode and cboRememberView without clearing them first. Only
	''' cboMathEntityType is cleared before it is filled.
	''' </summary>
	Private Sub LoadPreferences()

		' A single outer Try covers the whole load. Any exception logs and skips every step after
		' the one that failed, so later controls keep their designer state.
		Try

			' Detached so that adding the items and setting the first index do not run the
			' selection handler. It is reattached right after, so only later selection changes
			' reach it.
			RemoveHandler cboTemplateTypes.SelectedIndexChanged, AddressOf cboTemplateTypes_SelectedIndexChanged

			'create the datatable that holds the items in the window
			AvailViewsDataTable = Preferences.LoadModulesDataSet(HostFramework)
			' Each item pairs a caption with a TemplateType value and an image index. The indexes
			' 0 to 7 follow the order of imgTemplateTypes, so inserting an item means renumbering
			' the images.
			cboTemplateTypes.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Project Templates", TemplateType.Project, 0))
			cboTemplateTypes.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem("View Templates", TemplateType.View, 1))
			cboTemplateTypes.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Tables Templates", TemplateType.Table, 2))
			cboTemplateTypes.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Report Templates", TemplateType.Repx, 3))
			cboTemplateTypes.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Chart Templates", TemplateType.Chart, 4))
			cboTemplateTypes.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Pivot Templates", TemplateType.Pivot, 5))
			cboTemplateTypes.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Free Utilities", TemplateType.Free, 6))
			cboTemplateTypes.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Third Party Add-ons", TemplateType.ThirdParty, 7))
			' The same image list serves both sizes, so one set of pictures covers small and large
			' display.
			cboTemplateTypes.Properties.SmallImages = imgTemplateTypes
			cboTemplateTypes.Properties.LargeImages = imgTemplateTypes
			cboTemplateTypes.SelectedIndex = 0 'force show templates datagrid
			AddHandler cboTemplateTypes.SelectedIndexChanged, AddressOf cboTemplateTypes_SelectedIndexChanged

			'general visual setting to show all the tab captions 
			TabAbout.PageVisible = True
			TabModules.PageVisible = True
			TabActivities.PageVisible = True
			TabTables.PageVisible = True
			TabTemplates.PageVisible = True
			TabMath.PageVisible = True
			TabNavBar.PageVisible = True
			TabOther.PageVisible = True

			' The modules grid is bound unfiltered first, and the Select Case then narrows it.
			' PluginMode values that match no case, such as Tables, TablesAdmin and any unlisted
			' value, keep every row and every tab visible from the defaults above.
			GridEXModules.SetDataBinding(AvailViewsDataTable, "")
			' Each list-view case filters the modules grid to rows whose ViewKey equals one view
			' interface name. It then sets every tab's visibility, the caption and the product
			' label. General changes only the grid filter.
			Select Case PluginMode

				Case GallanexEnumorators.PluginMode.DashboardView
					' Uses the same ViewKey as ReportRuntime. Dashboard differs in showing only
					' the About and Other tabs and in disabling the option panels below. No other
					' case here touches those panels.
					GridEXModules.RootTable.FilterCondition = New Janus.Windows.GridEX.GridEXFilterCondition(GridEXModules.RootTable.Columns("ViewKey"), Janus.Windows.GridEX.ConditionOperator.Equal, "Act.UI.IReportListView")
					'reset tabs to default visibility
					TabAbout.PageVisible = True
					TabModules.PageVisible = False
					TabActivities.PageVisible = False
					TabTables.PageVisible = False
					TabTemplates.PageVisible = False
					TabMath.PageVisible = False
					TabNavBar.PageVisible = False
					TabOther.PageVisible = True

					Me.Text = "Dashboard Module Settings"

					lblProductNameBody.Text = "Impact Module - Dashboard"
					pnlCalendarAndTaskOptions.Enabled = False
					pnlReportListOptions.Enabled = False
					pnlOpportunityOptions.Enabled = False
					pnlMiscOptions.Enabled = False
					GroupControl1.Enabled = False

				' Among the cases, only CalendarView and TaskList turn the Activities tab on.
				' General and unmatched modes leave it on from the defaults. That visibility later
				' decides whether the activity-tracking controls are loaded.
				Case GallanexEnumorators.PluginMode.CalendarView
					GridEXModules.RootTable.FilterCondition = New Janus.Windows.GridEX.GridEXFilterCondition(GridEXModules.RootTable.Columns("ViewKey"), Janus.Windows.GridEX.ConditionOperator.Equal, "Act.UI.ICalendarView")
					'reset tabs to default visibility
					TabAbout.PageVisible = True
					TabModules.PageVisible = True
					TabActivities.PageVisible = True
					TabTables.PageVisible = False
					TabTemplates.PageVisible = False
					TabMath.PageVisible = False
					TabNavBar.PageVisible = False
					TabOther.PageVisible = True

					Me.Text = "Calendar Module Settings"
					lblProductNameBody.Text = "Impact Module - Calendar View Plus"

				Case GallanexEnumorators.PluginMode.CompanyList

					' Math tab visibility differs by mode. CompanyList, ContactList, GroupList,
					' OpportunityList, ReportRuntime and Tables show it. HistoryList, NoteList,
					' CalendarView, TaskList, Dashboard and TablesAdmin hide it.
					GridEXModules.RootTable.FilterCondition = New Janus.Windows.GridEX.GridEXFilterCondition(GridEXModules.RootTable.Columns("ViewKey"), Janus.Windows.GridEX.ConditionOperator.Equal, "Act.UI.ICompanyListView")
					'reset tabs to default visibility
					TabAbout.PageVisible = True
					TabModules.PageVisible = True
					TabActivities.PageVisible = False
					TabTables.PageVisible = False
					TabTemplates.PageVisible = False
					TabMath.PageVisible = True
					TabNavBar.PageVisible = False
					TabOther.PageVisible = True

					Me.Text = "CompanyList Module Settings"
					lblProductNameBody.Text = "Impact Module - Company List Plus"

				Case GallanexEnumorators.PluginMode.ContactList
					GridEXModules.RootTable.FilterCondition = New Janus.Windows.GridEX.GridEXFilterCondition(GridEXModules.RootTable.Columns("ViewKey"), Janus.Windows.GridEX.ConditionOperator.Equal, "Act.UI.IContactListView")

					'reset tabs to default visibility
					TabAbout.PageVisible = True
					TabModules.PageVisible = True
					TabActivities.PageVisible = False
					TabTables.PageVisible = False
					TabTemplates.PageVisible = False
					TabMath.PageVisible = True
					TabNavBar.PageVisible = False
					TabOther.PageVisible = True

					Me.Text = "ContactList Module Settings"
					lblProductNameBody.Text = "Impact Module - Contact List Plus"

				Case GallanexEnumorators.PluginMode.GroupList
					GridEXModules.RootTable.FilterCondition = New Janus.Windows.GridEX.GridEXFilterCondition(GridEXModules.RootTable.Columns("ViewKey"), Janus.Windows.GridEX.ConditionOperator.Equal, "Act.UI.IGroupListView")

					'reset tabs to default visibility
					TabAbout.PageVisible = True
					TabModules.PageVisible = True
					TabActivities.PageVisible = False
					TabTables.PageVisible = False
					TabTemplates.PageVisible = False
					TabMath.PageVisible = True
					TabNavBar.PageVisible = False
					TabOther.PageVisible = True

					Me.Text = "GroupList Module Settings"
					lblProductNameBody.Text = "Impact Module - Group List Plus"
				Case GallanexEnumorators.PluginMode.HistoryList

					GridEXModules.RootTable.FilterCondition = New Janus.Windows.GridEX.GridEXFilterCondition(GridEXModules.RootTable.Columns("ViewKey"), Janus.Windows.GridEX.ConditionOperator.Equal, "Act.UI.IHistoryListView")


					'reset tabs to default visibility
					TabAbout.PageVisible = True
					TabModules.PageVisible = True
					TabActivities.PageVisible = False
					TabTables.PageVisible = False
					TabTemplates.PageVisible = False
					TabMath.PageVisible = False
					TabNavBar.PageVisible = False
					TabOther.PageVisible = True

					Me.Text = "HistoryList Module Settings"
					lblProductNameBody.Text = "Impact Module - History List Plus"
				Case GallanexEnumorators.PluginMode.NoteList


					GridEXModules.RootTable.FilterCondition = New Janus.Windows.GridEX.GridEXFilterCondition(GridEXModules.RootTable.Columns("ViewKey"), Janus.Windows.GridEX.ConditionOperator.Equal, "Act.UI.INotesListView")

					'reset tabs to default visibility
					TabAbout.PageVisible = True
					TabModules.PageVisible = True
					TabActivities.PageVisible = False
					TabTables.PageVisible = False
					TabTemplates.PageVisible = False
					TabMath.PageVisible = False
					TabNavBar.PageVisible = False
					TabOther.PageVisible = True

					Me.Text = "NoteList Module Settings"
					lblProductNameBody.Text = "Impact Module - Note List Plus"
				Case GallanexEnumorators.PluginMode.OpportunityList


					GridEXModules.RootTable.FilterCondition = New Janus.Windows.GridEX.GridEXFilterCondition(GridEXModules.RootTable.Columns("ViewKey"), Janus.Windows.GridEX.ConditionOperator.Equal, "Act.UI.IOpportunityView")

					'reset tabs to default visibility
					TabAbout.PageVisible = True
					TabModules.PageVisible = True
					TabActivities.PageVisible = False
					TabTables.PageVisible = False
					TabTemplates.PageVisible = False
					TabMath.PageVisible = True
					TabNavBar.PageVisible = False
					TabOther.PageVisible = True

					Me.Text = "OpportunityList Module Settings"
					lblProductNameBody.Text = "Impact Module - Opportunity List Plus"

				Case GallanexEnumorators.PluginMode.ReportRuntime

					GridEXModules.RootTable.FilterCondition = New Janus.Windows.GridEX.GridEXFilterCondition(GridEXModules.RootTable.Columns("ViewKey"), Janus.Windows.GridEX.ConditionOperator.Equal, "Act.UI.IReportListView")

					'reset tabs to default visibility
					TabAbout.PageVisible = True
					TabModules.PageVisible = True
					TabActivities.PageVisible = False
					TabTables.PageVisible = False
					TabTemplates.PageVisible = False
					TabMath.PageVisible = True
					TabNavBar.PageVisible = False
					TabOther.PageVisible = True
					Me.Text = "ReportRuntime Module Settings"
					lblProductNameBody.Text = "Impact Module - Report Runner"

				' Sets no grid filter and hides the Modules tab. This is the only case that shows
				' the NavBar tab.
				Case GallanexEnumorators.PluginMode.Tables
					'Show tabs specific to context:  Visibility
					TabAbout.PageVisible = True
					TabModules.PageVisible = False
					TabActivities.PageVisible = False
					TabTables.PageVisible = True
					TabTemplates.PageVisible = True
					TabMath.PageVisible = True
					TabNavBar.PageVisible = True
					TabOther.PageVisible = True
					Me.Text = "Tables Module Settings"
					lblProductNameBody.Text = "Impact Module - Tables List Plus"

				' Shows only the About, Tables and Templates tabs. It shares the window caption
				' with Tables but has a different product label.
				Case GallanexEnumorators.PluginMode.TablesAdmin
					'Show tabs specific to context:  Visibility
					TabAbout.PageVisible = True
					TabModules.PageVisible = False
					TabActivities.PageVisible = False
					TabTables.PageVisible = True
					TabTemplates.PageVisible = True
					TabMath.PageVisible = False
					TabNavBar.PageVisible = False
					TabOther.PageVisible = False
					Me.Text = "Tables Module Settings"
					lblProductNameBody.Text = "Impact Module - Tables List Plus WEB"

				Case GallanexEnumorators.PluginMode.TaskList

					GridEXModules.RootTable.FilterCondition = New Janus.Windows.GridEX.GridEXFilterCondition(GridEXModules.RootTable.Columns("ViewKey"), Janus.Windows.GridEX.ConditionOperator.Equal, "Act.UI.ITaskView")

					'reset tabs to default visibility
					TabAbout.PageVisible = True
					TabModules.PageVisible = True
					TabActivities.PageVisible = True
					TabTables.PageVisible = False
					TabTemplates.PageVisible = False
					TabMath.PageVisible = False
					TabNavBar.PageVisible = False
					TabOther.PageVisible = True

					Me.Text = "TaskList Module Settings"
					lblProductNameBody.Text = "Impact Module - Task List Plus"
				Case GallanexEnumorators.PluginMode.General
					' Keeps only rows that are not custom tables. This is the complement of the
					' GridEXCustomTables filter applied further down on the same data table.
					GridEXModules.RootTable.FilterCondition = New Janus.Windows.GridEX.GridEXFilterCondition(GridEXModules.RootTable.Columns("ViewIsCustomTable"), Janus.Windows.GridEX.ConditionOperator.Equal, False)

			End Select

			'Activity Attach Property
			If TabActivities.PageVisible = True Then
				' This block runs only when the Select Case left the Activities tab visible. In
				' every other mode the edit-form types, project types and attached-table combo
				' stay unloaded.
				BindTypesEditForms()

				BindTypesProjects()
				'load the list of primary tables into the ComboBox
				cboActivityAttachedTo.DataSource = CustomSubEntity.GetCustomSubEntities(HostFramework, False, False)
				cboActivityAttachedTo.DisplayMember = "Displayname"

				' The key is prefixed with the current database name, so the switch is stored per
				' database. Only the exact uppercase string "TRUE" counts as on.
				chkProjectMasterSwitch.Checked = IIf(Preferences.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch") = "TRUE", True, False)

				'check to make sure the custom table still exists
				For Each c As Act.Framework.CustomEntities.CustomEntityDescriptor In cboActivityAttachedTo.Items
					' Matches on display name without regard to case. For example, a stored
					' "projects" selects an entry shown as "Projects". If nothing matches, the
					' combo keeps whatever selection the data binding gave it.
					If c.DisplayName.ToUpper = Preferences.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.CustomTable").ToUpper Then
						cboActivityAttachedTo.SelectedItem = c
						Exit For
					End If
				Next

			End If

			' The same data table is bound to a second grid, filtered to custom-table rows only.
			' Both grids therefore show different slices of one source.
			GridEXCustomTables.SetDataBinding(AvailViewsDataTable, "")
			GridEXCustomTables.RootTable.FilterCondition = New Janus.Windows.GridEX.GridEXFilterCondition(GridEXCustomTables.RootTable.Columns("ViewIsCustomTable"), Janus.Windows.GridEX.ConditionOperator.Equal, True)

			' The wizard check box appears only when no views were loaded at all. Its checked
			' state comes from HideWizardTab.
			If AvailViewsDataTable.Rows.Count = 0 Then
				UiChkNewViewWizard.Visible = True
				UiChkNewViewWizard.Checked = IIf(Preferences.GetValue("HideWizardTab") = "TRUE", True, False)
			Else
				UiChkNewViewWizard.Visible = False
			End If

			' The path shown depends on the shared flag, which gives either the shared folder or
			' the local preference folder.
			uiChkSharePreferencesGlobal.Checked = Preferences.SharedPreferences

			If Preferences.SharedPreferences = True Then
				txtNetWorkPathsGlobal.Text = Preferences.PreferenceFolderShared
			Else
				txtNetWorkPathsGlobal.Text = Preferences.PreferenceFolder

			End If


			' Inside this block, .GetValue and Preferences.GetValue read the same store.
			' PreferencesReportRuntime and PreferencesOpportunityList are separate stores named
			' explicitly.
			With Preferences

				'list view open pref setting
				If .GetValue("SubEntity.ListView.EditMode") = "SINGLE" Then
					' Maps SINGLE, MULTIPLE and DETAILS to indexes 0, 1 and 2. A missing or
					' unknown value falls back to 0, so the designer item order of this combo must
					' follow that mapping. The same mapping applies to cboEditDetails below.
					cboEditListViewOpen.SelectedIndex = 0
				ElseIf .GetValue("SubEntity.ListView.EditMode") = "MULTIPLE" Then
					cboEditListViewOpen.SelectedIndex = 1
				ElseIf .GetValue("SubEntity.ListView.EditMode") = "DETAILS" Then
					cboEditListViewOpen.SelectedIndex = 2
				Else
					cboEditListViewOpen.SelectedIndex = 0
				End If


				If .GetValue("SubEntity.DetailsView.EditMode") = "SINGLE" Then
					cboEditDetails.SelectedIndex = 0
				ElseIf .GetValue("SubEntity.DetailsView.EditMode") = "MULTIPLE" Then
					cboEditDetails.SelectedIndex = 1
				ElseIf .GetValue("SubEntity.DetailsView.EditMode") = "DETAILS" Then
					cboEditDetails.SelectedIndex = 2
				Else
					cboEditDetails.SelectedIndex = 0
				End If


				If PreferencesReportRuntime.GetValue("ReplaceView") = "TRUE" Then
					' ReplaceView "TRUE" selects index 1. Any other value, empty included, selects
					' 0.
					cboReportViewStyle.SelectedIndex = 1
				Else
					cboReportViewStyle.SelectedIndex = 0
				End If
				'report view preferences


				cboRunReportMode.Items.Add(New Classes.Objects.ObjectNamed(DocEngine.Reports.RunMode.InternalAutoRun, "Internal (default)"))
				cboRunReportMode.Items.Add(New Classes.Objects.ObjectNamed(DocEngine.Reports.RunMode.InternalRun, "Internal (no parameters)"))
				cboRunReportMode.Items.Add(New Classes.Objects.ObjectNamed(DocEngine.Reports.RunMode.ProcessStart, "External Process"))
				cboRunReportMode.Items.Add(New Classes.Objects.ObjectNamed(DocEngine.Reports.RunMode.ProcessStartAdmin, "External Process (local admin)"))
				cboRunReportMode.DisplayMember = "Name"
				' The indexes depend on the item order added just above: InternalAutoRun is 0,
				' InternalRun is 1, ProcessStart is 2 and ProcessStartAdmin is 3. An unknown or
				' empty stored value selects 0, the internal default.
				Select Case PreferencesReportRuntime.GetValue("Report.RunMode.v12")
					Case "InternalRun"
						cboRunReportMode.SelectedIndex = 1
					Case "InternalAutoRun"
						cboRunReportMode.SelectedIndex = 0
					Case "ProcessStart"
						cboRunReportMode.SelectedIndex = 2
					Case "ProcessStartAdmin"
						cboRunReportMode.SelectedIndex = 3
					Case Else
						cboRunReportMode.SelectedIndex = 0
				End Select


				' Only the exact value "FALSE" clears this box, so a missing key leaves it
				' checked.
				If PreferencesReportRuntime.GetValue("UseCategory") = "FALSE" Then UiChkUseCategory.Checked = False Else UiChkUseCategory.Checked = True

				UiChkSeriesMaster.CheckState = IIf(Preferences.GetValue("Opportunity.SeriesSwitch.Increment") = "TRUE", CheckState.Checked, CheckState.Unchecked)
				UiChkSeriesMasterDocument.CheckState = IIf(Preferences.GetValue("Opportunity.SeriesSwitch.Documents") = "TRUE", CheckState.Checked, CheckState.Unchecked)
				'loading cboFieldsOppOptions with available fields
				cboFieldsOppOptions.DataSource = Nothing
				' Only opportunity fields of Text, Number, Date, Currency or Logic type are
				' offered. Fields of any other type never appear in the combo.
				For Each fld As Act.Framework.MutableEntities.MutableEntityFieldDescriptor In HostFramework.Opportunities.GetFieldDescriptors
					If fld.ACTFieldType = Act.Framework.Database.FieldDataType.Text Or fld.ACTFieldType = Act.Framework.Database.FieldDataType.Number Or _
					 fld.ACTFieldType = Act.Framework.Database.FieldDataType.Date Or fld.ACTFieldType = Act.Framework.Database.FieldDataType.Currency Or _
					fld.ACTFieldType = Act.Framework.Database.FieldDataType.Logic Then cboFieldsOppOptions.Items.Add(fld)
				Next
				' Display and value members are set after the items are added. The combo shows
				' each descriptor's DisplayName.
				cboFieldsOppOptions.DisplayMember = "DisplayName"
				cboFieldsOppOptions.ValueMember = "Value"
				'check selected item
				For Each Item As Act.Framework.MutableEntities.MutableEntityFieldDescriptor In cboFieldsOppOptions.Items
					' Unlike the attached-table match above, this comparison is case-sensitive. A
					' stored name that differs only in case selects nothing.
					If PreferencesOpportunityList.GetValue("SeriesSwitch.Documents.IncrementField") = Item.DisplayName Then
						cboFieldsOppOptions.SelectedItem = Item
						Exit For
					End If
				Next


				chkNavBarEnhanced.CheckState = IIf(Preferences.GetValue("NavBar.Enhanced") = "TRUE", CheckState.Checked, CheckState.Unchecked)
				chkDetailTabsEnhanced.CheckState = IIf(Preferences.GetValue("DetailsTabs.Enhanced") = "TRUE", CheckState.Checked, CheckState.Unchecked)
				chkOpportunityEnhanceProductList.CheckState = IIf(Preferences.GetValue("Products.Enhanced") = "TRUE", CheckState.Checked, CheckState.Unchecked)

				'Retrieve and set enhanced product name for opportunities
				If Preferences.GetValue("Products.Enhanced.Label") = String.Empty Then
					' When the label is empty, the default is written back to the store before it
					' is read. From then on the text box and the store both hold
					' "Products/Services".
					Preferences.SetValue("Products.Enhanced.Label", "Products/Services")
				End If
				txtProductName.Text = Preferences.GetValue("Products.Enhanced.Label")

				UiChkAttachCurrentContact.CheckState = IIf(Preferences.GetValue("Opportunity.AttachCurrentContact") = "TRUE", CheckState.Checked, CheckState.Unchecked)

				' Defaults to checked. Only an explicit "FALSE" unchecks it.
				UiChkMathStripNonNumeric.CheckState = IIf(Preferences.GetValue("MathFormula.StripNonNumeric") = "FALSE", CheckState.Unchecked, CheckState.Checked)

				' The combo is cleared, then filled with four fixed entity types followed by the
				' name of each custom-table view, in table order.
				cboMathEntityType.Items.Clear()
				cboMathEntityType.Items.Add("Contact")
				cboMathEntityType.Items.Add("Company")
				cboMathEntityType.Items.Add("Group")
				cboMathEntityType.Items.Add("Opportunity")

				'Loop through all custom tables
				For Each crow As ModuleOptions.AvailViewsRow In AvailViewsDataTable.Rows
					If crow.ViewIsCustomTable Then
						cboMathEntityType.Items.Add(crow.ViewName)
					End If
				Next

				' "Contact" is selected before the handler is attached, so that selection raises
				' no event. Applying the stored index afterwards does reach the handler. The
				' stored string is converted to an index, so "2" selects Group. A value that
				' cannot be converted or applied throws, the inner Catch ignores it, and Contact
				' stays selected.
				cboMathEntityType.SelectedItem = "Contact"
				AddHandler cboMathEntityType.SelectedIndexChanged, AddressOf cboMathEntityType_SelectedIndexChanged
				Try
					cboMathEntityType.SelectedIndex = Preferences.GetValue("cboMathEntityType.selectedIndex")

				Catch ex As Exception

				End Try

				' Runs after the entity type is settled, so the functions shown match the final
				' selection.
				RefreshEventMathFunctions()

				'remember how the person left 24.0.x
				cboRememberView.Items.Add("Home")
				cboRememberView.Items.Add("Calendar.Daily")
				cboRememberView.Items.Add("Calendar.Monthly")
				cboRememberView.Items.Add("Calendar.Weekly")
				cboRememberView.Items.Add("Calendar.WorkWeek")
				cboRememberView.Items.Add("Company.Detail")
				cboRememberView.Items.Add("Company.List")
				cboRememberView.Items.Add("Contact.Detail (Default)")
				cboRememberView.Items.Add("Contact.List")

				For Each cRow As ModuleOptions.AvailViewsRow In AvailViewsDataTable.Rows
					' Adds one "Custom." entry for every row of the table, not only the rows
					' flagged as custom tables as in the math list above.
					cboRememberView.Items.Add("Custom." & cRow.ViewCustomTableName)
				Next
				cboRememberView.Items.Add("Dashboard")
				cboRememberView.Items.Add("Group.Detail")
				cboRememberView.Items.Add("Group.List")
				cboRememberView.Items.Add("Opportunity")
				cboRememberView.Items.Add("Opportunity.List")
				cboRememberView.Items.Add("Task.List")
				cboRememberView.Items.Add("Reports")

				Dim val As String = .GetValue("StartupRememberView").ToString
				' Exactly "Last" or "Selected" choose those radio buttons. Anything else, empty
				' included, chooses None.
				Select Case val
					Case Is = "Last"
						radStartupLast.Checked = True
					Case Is = "Selected"
						radStartupSelected.Checked = True
					Case Else
						radStartupNone.Checked = True
				End Select

				' The remembered view name is stored per database and assigned as Text. A stored
				' name that is not in the list still shows as typed.
				cboRememberView.Text = .GetValue("StartupRememberViewName." & HostFramework.CurrentDatabase).ToString

				'Extended Picker Support
				UiChkExtendedPickerForm.CheckState = IIf(Preferences.GetValue("ExtendedPickerForm") = "TRUE", CheckState.Checked, CheckState.Unchecked)
				UiChkBigEasySwitch.CheckState = IIf(Preferences.GetValue("BigEasyToolbarSwitch") = "TRUE", CheckState.Checked, CheckState.Unchecked)

				' The handler is attached before the state is assigned. Loading a "TRUE" value
				' therefore raises CheckedChanged and runs the handler during load whenever the
				' state actually changes.
				AddHandler UiChkTrackActivityHistory.CheckedChanged, AddressOf UiChkTrackActivityHistory_CheckedChanged
				UiChkTrackActivityHistory.CheckState = IIf(Preferences.GetValue("TrackActivityHistory") = "TRUE", CheckState.Checked, CheckState.Unchecked)

				chkAutoRefresh.Checked = IIf(Preferences.GetValue("View.AutoRefresh") = "TRUE", True, False)
				' The interval is applied only when a value is stored, and the string is converted
				' implicitly. A non-numeric value would throw to the outer Catch and skip
				' everything that follows.
				If Preferences.GetValue("View.AutoRefreshMinutes") <> String.Empty Then
					uitbarTimerInterval.Value = Preferences.GetValue("View.AutoRefreshMinutes")
				End If

				If Preferences.GetValue("Calendar.OnlyActiveUsers") = "TRUE" Then
					uiChkOnlyActiveUsers.Checked = True
				Else
					uiChkOnlyActiveUsers.Checked = False
				End If

				If Preferences.GetValue("TaskList.RescheduleActivitiesWithKeys") = "TRUE" Then
					uiChkRescheduleActivitiesOnTaskList.Checked = True
				Else
					uiChkRescheduleActivitiesOnTaskList.Checked = False
				End If

				If Preferences.GetValue("Calendar.AlwaysStartupOnTodaysDate") = "TRUE" Then
					uiChkAlwaysStartupOnToday.Checked = True
				Else
					uiChkAlwaysStartupOnToday.Checked = False
				End If

				' Caption overrides are copied as stored. A missing key shows whatever GetValue
				' returns for it.
				txtContactName.Text = Preferences.GetValue("ACT.Entity.Contact.Text")
				txtGroupName.Text = Preferences.GetValue("ACT.Entity.Group.Text")
				txtCompanyName.Text = Preferences.GetValue("ACT.Entity.Company.Text")
				txtOpportunityName.Text = Preferences.GetValue("ACT.Entity.Opportunity.Text")
				txtActivityName.Text = Preferences.GetValue("ACT.Entity.Task.Text")
				txtCalendarName.Text = Preferences.GetValue("ACT.Entity.Calendar.Text")
				txtDashboardName.Text = Preferences.GetValue("ACT.Entity.Dashboard.Text")
				txtReportname.Text = Preferences.GetValue("ACT.Entity.Report.Text")
				txtSearchName.Text = Preferences.GetValue("ACT.Entity.Search.Text")

				'views names
				UiChkbxCustomRenameViews.Checked = IIf(Preferences.GetValue("RenameViewsSwitch") = "TRUE", True, False)
				' The view-name panel is editable only while renaming is switched on, following
				' the box's loaded state.
				pnlViewNames.Enabled = UiChkbxCustomRenameViews.Checked

				'Show mail and phone header buttons
				UiChkbxEmailButtonSwitch.Checked = IIf(Preferences.GetValue("EmailButtonSwitch") = "TRUE", True, False)
				UiChkbxPhoneButtonSwitch.Checked = IIf(Preferences.GetValue("PhoneButtonSwitch") = "TRUE", True, False)

				'Allow user to customize the caption fields 
				UiChkbxCanUsersCustomizeColumnCaptions.Checked = IIf(Preferences.GetValue("CanUsersCustomizeColumnCaptions") = "TRUE", True, False)

				'Spell Checker Related 
				UiChkbxSpelling.Checked = IIf(Preferences.GetValue("Spelling.AutoCorrect") = "TRUE", True, False)
				UiChkTouchScroll.Checked = IIf(Preferences.GetValue("Windows8.TouchScroll") = "TRUE", True, False)


				'Misc Preferences
				If .GetValue("AttachCompanyOnNew") = "NONE" Then
					' NONE, CURRENT and ALL map to indexes 0, 1 and 2. Any other value selects 0.
					cboAttachCompany.SelectedIndex = 0
				ElseIf .GetValue("AttachCompanyOnNew") = "CURRENT" Then
					cboAttachCompany.SelectedIndex = 1
				ElseIf .GetValue("AttachCompanyOnNew") = "ALL" Then
					cboAttachCompany.SelectedIndex = 2
				Else
					cboAttachCompany.SelectedIndex = 0
				End If

				If .GetValue("AttachOpportunityContacts") = "NONE" Then
					' Only ATTACHED selects index 1. NONE, missing or unknown values select 0.
					cboAttachContact.SelectedIndex = 0
				ElseIf .GetValue("AttachOpportunityContacts") = "ATTACHED" Then
					cboAttachContact.SelectedIndex = 1
				Else
					cboAttachContact.SelectedIndex = 0
				End If

				If .GetValue("RadiusDistanceType") = "0" Then
					' Stored as the digit strings "0", "1" and "2", which map straight to the
					' index. Anything else selects 0.
					cboRadiusDistanceType.SelectedIndex = 0
				ElseIf .GetValue("RadiusDistanceType") = "1" Then
					cboRadiusDistanceType.SelectedIndex = 1
				ElseIf .GetValue("RadiusDistanceType") = "2" Then
					cboRadiusDistanceType.SelectedIndex = 2
				Else
					cboRadiusDistanceType.SelectedIndex = 0
				End If

				' Runs last, after all other preferences are applied. It is skipped if any earlier
				' step threw.
				PopulateGeoCodes()

			End With
		Catch ex As Exception

			' The method name is passed with the exception so the log shows where loading stopped.
			LogError.Write(ex, "LoadPreferences")
		End Try

	End Sub

#End Region

End Class
