' Fills a settings form from stored preferences and adapts its tabs and grids to the mode the form
' was opened in. Preferences are read under plain keys or under keys prefixed with the current
' database name. Each value becomes a checkbox state, a list position or a selected item. The
' table of available views is loaded once and shared by the modules grid, the custom tables grid,
' the math entity list and the startup view list. The PluginMode selection decides which tabs stay
' visible and how the modules grid is filtered, and that outcome decides whether activity tracking
' controls are filled.
#Region "Imports"

Imports Act.Framework.ComponentModel
Imports Act.Framework.Contacts
Imports Act.Framework.CustomEntities
Imports Act.Framework.Database
Imports Act.Framework.MutableEntities

Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.Objects
Imports Gallanex.Common.Classes.CustomControls

Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.DocEngine.Reports

Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators

Imports Gallanex.Common.UI

Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.ViewInfo


Imports Janus.Windows.EditControls
Imports Janus.Windows.GridEX
Imports Janus.Windows.CalendarCombo

Imports System.ComponentModel

#End Region

Partial Public Class frmAboutImpact
    Inherits FormGallanex

#Region "NAVIGATION PREFERENCES"

    ''' <summary>
    ''' Reads every setting once and pushes it into a control; apart from a few defaults written
    ''' back with SetValue, it stores nothing. Several lists (template types, attached-to tables,
    ''' remember-view names, collection modes) get items appended without being cleared first, and
    ''' some handlers are attached with AddHandler. A second call on the same form would therefore
    ''' add duplicate entries and duplicate event subscriptions.
    ''' </summary>
    Private Sub LoadPreferences()

        ' Any exception in this block is logged and ends the load, so every control after the
        ' failing step keeps its designer value. Only the alarm section further down has its own
        ' handler.
        Try

            'TIMELINE TAB HIDE
            If Preferences.GetValue(HostFramework.CurrentDatabase + ".HideTimelineTab.Switch") = "TRUE" Then chkTimelineTab.Checked = True

            'HIDE MARKETING TAB
            If Preferences.GetValue(HostFramework.CurrentDatabase + ".HideMarketingAutomationTab.Switch") = "TRUE" Then chkMarketing.Checked = True

            ' Keys in this group are prefixed with the current database name, so for a database
            ' named Sales the key read here is Sales.HideCampaignTab.Switch. Only the exact text
            ' TRUE checks a box. Any other value, including empty, leaves the checkbox at its
            ' designer state rather than unchecking it.
            If Preferences.GetValue(HostFramework.CurrentDatabase + ".HideCampaignTab.Switch") = "TRUE" Then chkCampaign.Checked = True


            ' The selection handler is detached while the list is filled and its first entry
            ' chosen, so setting SelectedIndex below does not run
            ' cboTemplateTypes_SelectedIndexChanged during loading. It is attached again once the
            ' initial value is in place.
            RemoveHandler cboTemplateTypes.SelectedIndexChanged, AddressOf cboTemplateTypes_SelectedIndexChanged

            ' This table feeds the modules grid, the custom tables grid, the math entity list and
            ' the remember-view list further down, so it must be loaded before any of them.
            AvailViewsDataTable = Preferences.LoadModulesDataSet(HostFramework)

            ' Each entry carries its TemplateType as value and an image index into
            ' imgTemplateTypes, which is assigned as both image lists just below; index 0,
            ' selected next, is Solutions.
            cboTemplateTypes.Properties.Items.Add(New ImageComboBoxItem("Solutions", TemplateType.Solution, 0))
            cboTemplateTypes.Properties.Items.Add(New ImageComboBoxItem("Views", TemplateType.Views, 1))
            cboTemplateTypes.Properties.Items.Add(New ImageComboBoxItem("Tables", TemplateType.Table, 2))

            cboTemplateTypes.Properties.SmallImages = imgTemplateTypes
            cboTemplateTypes.Properties.LargeImages = imgTemplateTypes


            cboTemplateTypes.SelectedIndex = 0

            AddHandler cboTemplateTypes.SelectedIndexChanged, AddressOf cboTemplateTypes_SelectedIndexChanged


            ' All main tabs are made visible first, and each plugin mode below then hides what it
            ' does not use. A mode without its own case keeps this default set, as do the two
            ' template modes at the end. History, tab indicator and smart notes tabs are not set
            ' here and keep their designer state unless a mode sets them.
            TabAbout.PageVisible = True
            TabActivities.PageVisible = True
            TabTables.PageVisible = True
            TabMath.PageVisible = True
            TabOther.PageVisible = True
            ' The modules grid is bound before the Select because every mode that filters it
            ' builds its filter from the ViewKey or ViewIsCustomTable column of the bound table.
            ' AboutEntity, SolutionTemplates, TemplateModules and AutomationTemplate set no
            ' filter, so in those modes the grid lists every row.
            GridEXModulesv12.SetDataBinding(AvailViewsDataTable, "")
            ' Most modes narrow the grid to rows whose ViewKey equals one view interface name,
            ' such as Act.UI.IContactListView in Contact mode, and show only the tabs that apply.
            ' AboutView and ReportList filter on the same report list key.
            Select Case PluginMode
                Case PluginMode.AboutEntity
                    TabAbout.PageVisible = True
                    TabActivities.PageVisible = False
                    TabTables.PageVisible = False
                    TabMath.PageVisible = False
                    TabOther.PageVisible = False
                    TabHistory.PageVisible = False
                    TabTabIndicator.PageVisible = False
                    TabSmartNotes.PageVisible = True
                    TabMath.PageVisible = False
                Case PluginMode.AboutView
                    GridEXModulesv12.RootTable.FilterCondition = New GridEXFilterCondition(GridEXModulesv12.RootTable.Columns("ViewKey"), ConditionOperator.Equal, "Act.UI.IReportListView")
                    TabAbout.PageVisible = True
                    TabActivities.PageVisible = False
                    TabTables.PageVisible = False
                    TabMath.PageVisible = False
                    TabOther.PageVisible = False
                    pnlOther.Enabled = False
                    pnlSolutions.Enabled = False
                    pnlGeo.Visible = False
                    TabHistory.PageVisible = False
                    TabTabIndicator.PageVisible = False
                    TabSmartNotes.PageVisible = False
                    TabMath.PageVisible = False
                Case PluginMode.Calendar
                    GridEXModulesv12.RootTable.FilterCondition = New GridEXFilterCondition(GridEXModulesv12.RootTable.Columns("ViewKey"), ConditionOperator.Equal, "Act.UI.ICalendarView")
                    TabAbout.PageVisible = True
                    TabActivities.PageVisible = True
                    TabTables.PageVisible = False
                    TabMath.PageVisible = False
                    TabOther.PageVisible = True
                    TabHistory.PageVisible = False
                    TabTabIndicator.PageVisible = False
                    TabSmartNotes.PageVisible = False
                    TabMath.PageVisible = False
                    ' In modes that keep a tab showing but disable its panels, the tab stays
                    ' visible while pnlOther and pnlSolutions cannot be edited. pnlGeo is hidden
                    ' in some modes and only disabled in others.
                    pnlOther.Enabled = False
                    pnlSolutions.Enabled = False
                    pnlGeo.Visible = False
                Case PluginMode.Company
                    GridEXModulesv12.RootTable.FilterCondition = New GridEXFilterCondition(GridEXModulesv12.RootTable.Columns("ViewKey"), ConditionOperator.Equal, "Act.UI.ICompanyListView")
                    TabAbout.PageVisible = True
                    TabActivities.PageVisible = False
                    TabTables.PageVisible = False
                    TabOther.PageVisible = False
                    TabHistory.PageVisible = False
                    TabTabIndicator.PageVisible = False
                    TabSmartNotes.PageVisible = False
                    TabMath.PageVisible = False
                Case PluginMode.Contact
                    GridEXModulesv12.RootTable.FilterCondition = New GridEXFilterCondition(GridEXModulesv12.RootTable.Columns("ViewKey"), ConditionOperator.Equal, "Act.UI.IContactListView")
                    TabAbout.PageVisible = True
                    TabActivities.PageVisible = False
                    TabTables.PageVisible = False
                    TabOther.PageVisible = False
                    TabHistory.PageVisible = False
                    TabTabIndicator.PageVisible = False
                    TabSmartNotes.PageVisible = False
                    TabMath.PageVisible = False
                Case PluginMode.Group
                    GridEXModulesv12.RootTable.FilterCondition = New GridEXFilterCondition(GridEXModulesv12.RootTable.Columns("ViewKey"), ConditionOperator.Equal, "Act.UI.IGroupListView")
                    TabAbout.PageVisible = True
                    TabActivities.PageVisible = False
                    TabTables.PageVisible = False
                    TabOther.PageVisible = False
                    TabHistory.PageVisible = False
                    TabTabIndicator.PageVisible = False
                    TabSmartNotes.PageVisible = False
                    TabMath.PageVisible = False
                Case PluginMode.History
                    GridEXModulesv12.RootTable.FilterCondition = New GridEXFilterCondition(GridEXModulesv12.RootTable.Columns("ViewKey"), ConditionOperator.Equal, "Act.UI.IHistoriesView")
                    TabAbout.PageVisible = True
                    TabActivities.PageVisible = False
                    TabTables.PageVisible = False
                    TabOther.PageVisible = False
                    TabHistory.PageVisible = False
                    TabTabIndicator.PageVisible = False
                    TabSmartNotes.PageVisible = False
                    TabMath.PageVisible = False
                Case PluginMode.Notes
                    GridEXModulesv12.RootTable.FilterCondition = New GridEXFilterCondition(GridEXModulesv12.RootTable.Columns("ViewKey"), ConditionOperator.Equal, "Act.UI.INotesListView")
                    TabAbout.PageVisible = True
                    TabActivities.PageVisible = False
                    TabTables.PageVisible = False
                    TabOther.PageVisible = False
                    TabHistory.PageVisible = False
                    TabTabIndicator.PageVisible = False
                    TabSmartNotes.PageVisible = False
                    TabMath.PageVisible = False
                Case PluginMode.Opportunity
                    GridEXModulesv12.RootTable.FilterCondition = New GridEXFilterCondition(GridEXModulesv12.RootTable.Columns("ViewKey"), ConditionOperator.Equal, "Act.UI.IOpportunityView")
                    TabAbout.PageVisible = True
                    TabActivities.PageVisible = False
                    TabTables.PageVisible = False
                    TabOther.PageVisible = True
                    TabHistory.PageVisible = False
                    TabTabIndicator.PageVisible = False
                    TabSmartNotes.PageVisible = False
                    TabMath.PageVisible = False
                    pnlOther.Enabled = False

                    pnlSolutions.Enabled = False
                    pnlGeo.Enabled = False

                Case PluginMode.ReportList
                    GridEXModulesv12.RootTable.FilterCondition = New GridEXFilterCondition(GridEXModulesv12.RootTable.Columns("ViewKey"), ConditionOperator.Equal, "Act.UI.IReportListView")


                    TabAbout.PageVisible = True
                    TabActivities.PageVisible = False
                    TabTables.PageVisible = False
                    TabHistory.PageVisible = False
                    TabTabIndicator.PageVisible = False
                    TabSmartNotes.PageVisible = False
                    TabMath.PageVisible = False
                    TabOther.PageVisible = True
                    pnlOther.Enabled = False
                    pnlSolutions.Enabled = False
                    pnlGeo.Visible = False
                ' Solution template mode reuses the Other tab under the caption Solutions and
                ' turns off the math panel and the run-all control. It leaves About, Tables and
                ' the renamed tab visible.
                Case PluginMode.SolutionTemplates
                    TabAbout.PageVisible = True
                    TabActivities.PageVisible = False
                    TabTables.PageVisible = True
                    TabHistory.PageVisible = False
                    TabTabIndicator.PageVisible = False
                    TabSmartNotes.PageVisible = False
                    TabMath.PageVisible = False
                    TabMath.PageVisible = False
                    TabOther.PageVisible = True
                    pnlOther.Enabled = False

                    pnlSolutions.Enabled = False
                    pnlGeo.Enabled = False
                    TabOther.Text = "Solutions"
                    chkDetailTabsEnhancedv12.Visible = False

                    pnlMath.Enabled = False
                    ddRunAll.Enabled = False
                ' Only the five main tabs are set in this mode; History, tab indicator and smart
                ' notes keep whatever state they already had.
                Case PluginMode.TemplateModules
                    TabAbout.PageVisible = True
                    TabActivities.PageVisible = False
                    TabTables.PageVisible = True
                    TabMath.PageVisible = False
                    TabOther.PageVisible = False

                Case PluginMode.Task
                    GridEXModulesv12.RootTable.FilterCondition = New GridEXFilterCondition(GridEXModulesv12.RootTable.Columns("ViewKey"), ConditionOperator.Equal, "Act.UI.ITaskView")
                    TabAbout.PageVisible = True
                    TabActivities.PageVisible = True
                    TabTables.PageVisible = False
                    TabOther.PageVisible = False
                    TabHistory.PageVisible = False
                    TabTabIndicator.PageVisible = False
                    TabSmartNotes.PageVisible = False
                    TabMath.PageVisible = False

                Case PluginMode.AutomationTemplate
                    TabAbout.PageVisible = True
                    TabActivities.PageVisible = False
                    TabTables.PageVisible = False
                    TabOther.PageVisible = False
                    TabHistory.PageVisible = False
                    TabTabIndicator.PageVisible = False
                    TabSmartNotes.PageVisible = False
                    TabMath.PageVisible = False

                    TabHistory.PageVisible = False
                    TabTabIndicator.PageVisible = False
                    TabSmartNotes.PageVisible = False
                    TabMath.PageVisible = False
                    pnlOther.Enabled = False
                    pnlSolutions.Enabled = False
                    pnlGeo.Enabled = False

                ' Two Contains conditions are joined with Or, so a row whose ViewKey contains
                ' either the task or the calendar view name is shown. This is the only mode that
                ' matches by Contains rather than by equality. The second block of settings then
                ' makes the Other tab visible with its panels disabled, so the final tabs are
                ' About, Activities and Other.
                Case PluginMode.TaskEvent
                    Dim fTask As New GridEXFilterCondition
                    fTask.AddCondition(LogicalOperator.Or, New GridEXFilterCondition(GridEXModulesv12.RootTable.Columns("ViewKey"), ConditionOperator.Contains, "Act.UI.ITaskView"))
                    fTask.AddCondition(LogicalOperator.Or, New GridEXFilterCondition(GridEXModulesv12.RootTable.Columns("ViewKey"), ConditionOperator.Contains, "Act.UI.ICalendarView"))

                    GridEXModulesv12.RootTable.FilterCondition = fTask


                    TabAbout.PageVisible = True
                    TabActivities.PageVisible = True
                    TabTables.PageVisible = False
                    TabOther.PageVisible = False
                    TabHistory.PageVisible = False
                    TabTabIndicator.PageVisible = False
                    TabSmartNotes.PageVisible = False
                    TabMath.PageVisible = False

                    TabAbout.PageVisible = True
                    TabActivities.PageVisible = True
                    TabTables.PageVisible = False
                    TabMath.PageVisible = False
                    TabOther.PageVisible = True
                    TabHistory.PageVisible = False
                    TabTabIndicator.PageVisible = False
                    TabSmartNotes.PageVisible = False
                    TabMath.PageVisible = False
                    pnlOther.Enabled = False
                    pnlSolutions.Enabled = False
                    pnlGeo.Enabled = False
                ' Both template modes keep the default tab set and filter on the ViewIsCustomTable
                ' flag instead of ViewKey, so only rows that are not custom tables appear in the
                ' modules grid.
                Case PluginMode.TemplateDatabase, PluginMode.TemplateViews
                    GridEXModulesv12.RootTable.FilterCondition = New GridEXFilterCondition(GridEXModulesv12.RootTable.Columns("ViewIsCustomTable"), ConditionOperator.Equal, False)
            End Select
            ' Activity tracking controls are filled only when the chosen mode left the Activities
            ' tab visible. That is Calendar, Task, TaskEvent, the two template modes and any mode
            ' without its own case.
            If TabActivities.PageVisible Then

                BindTypesEditForms()
                ' Custom sub-entities whose upper-cased names contain either of the two ACTData
                ' constants are skipped; every other one becomes an entry of
                ' cboActivityAttachedTo.
                For Each oRow As CustomEntityDescriptor In HostFramework.CustomEntities.GetCustomSubEntities

                    If oRow.Name.ToUpper.Contains(ACTData.GALLANEX_RELATION_ENTITY_NAME) Then Continue For
                    If oRow.Name.ToUpper.Contains(ACTData.GALLANEX_EXTENDED) Then Continue For

                    cboActivityAttachedTo.Items.Add(oRow)

                Next
                cboActivityAttachedTo.DisplayMember = "Displayname"


                ' The master switch key is per database, like the saved table name matched in the
                ' loop below.
                chkProjectMasterSwitch.Checked = IIf(Preferences.GetValue(HostFramework.CurrentDatabase + ".ActivityTracking.Switch") = "TRUE", True, False)

                ' The saved table name is compared with each entry's DisplayName ignoring case,
                ' and the first match is selected. With no match, or an empty saved name, nothing
                ' is selected. The preference is read again on every pass of the loop.
                For Each rowBase As UIComboBoxItem In cboActivityAttachedTo.Items
                    If rowBase.Value.DisplayName.ToUpper = Preferences.GetValue(HostFramework.CurrentDatabase + ".ActivityTracking.CustomTable").ToUpper Then
                        cboActivityAttachedTo.SelectedItem = rowBase
                        Exit For
                    End If
                Next
            End If


            ' The custom tables grid shares AvailViewsDataTable with the modules grid but shows
            ' only rows flagged as custom tables, whatever the plugin mode.
            GridEXCustomTablesv12.SetDataBinding(AvailViewsDataTable, "")
            GridEXCustomTablesv12.RootTable.FilterCondition = New GridEXFilterCondition(GridEXCustomTablesv12.RootTable.Columns("ViewIsCustomTable"), ConditionOperator.Equal, True)
            ' The new-view wizard checkbox appears only when no views are available at all, and
            ' its checked state comes from a key without the database prefix.
            If AvailViewsDataTable.Rows.Count = 0 Then
                UiChkNewViewWizard.Visible = True
                UiChkNewViewWizard.Checked = IIf(Preferences.GetValue("HideWizardTab") = "TRUE", True, False)
            Else
                UiChkNewViewWizard.Visible = False
            End If
            ' The folder box shows the shared preference folder when shared preferences are on and
            ' the local folder otherwise, so the text follows the same switch as the checkbox
            ' above it.
            uiChkSharePreferencesGlobal.Checked = Preferences.SharedPreferences
            If Preferences.SharedPreferences Then

                txtNetWorkPathsGlobal.Text = Preferences.PreferenceFolderShared
            Else
                txtNetWorkPathsGlobal.Text = Preferences.PreferenceFolder
            End If

            ' Both edit-mode lists are fixed to their first entry and disabled regardless of
            ' stored preferences.
            cboEditListViewOpen.SelectedIndex = 0
            cboEditListViewOpen.Enabled = False
            cboEditDetails.SelectedIndex = 0
            cboEditDetails.Enabled = False


            ' Report settings come from PreferencesReportRuntime rather than Preferences; only
            ' ReplaceView = TRUE picks the second style entry.
            If PreferencesReportRuntime.GetValue("ReplaceView") = "TRUE" Then
                cboReportViewStyle.SelectedIndex = 1
            Else
                cboReportViewStyle.SelectedIndex = 0
            End If

            ' The list is cleared before filling, so the five run-mode entries sit at positions 0
            ' to 4 in the order added. Those are the positions the Select below refers to.
            cboRunReportMode.Items.Clear()
            cboRunReportMode.Items.Add(New ObjectNamed(RunMode.ProcessStart, "Process Create"))
            cboRunReportMode.Items.Add(New ObjectNamed(RunMode.Internal, "Internal"))
            cboRunReportMode.Items.Add(New ObjectNamed(RunMode.InternalInstant, "Internal (no parameters)"))
            cboRunReportMode.Items.Add(New ObjectNamed(RunMode.ProcessAutoRun, "External Process (default v12)"))
            cboRunReportMode.Items.Add(New ObjectNamed(RunMode.ProcessStartAdmin, "External Process (local admin)"))
            cboRunReportMode.DisplayMember = "Name"
            ' The stored text picks a list position directly. InternalRun selects position 1, the
            ' Internal entry, and ProcessStartAdmin selects position 4, the local admin entry. An
            ' empty or unknown value falls back to position 0.
            Select Case PreferencesReportRuntime.GetValue("Report.RunMode.v12")
                Case "ProcessAutoRun"
                    cboRunReportMode.SelectedIndex = 0
                Case "InternalRun"
                    cboRunReportMode.SelectedIndex = 1
                Case "InternalAutoRun"
                    cboRunReportMode.SelectedIndex = 2
                Case "ProcessStart"
                    cboRunReportMode.SelectedIndex = 3
                Case "ProcessStartAdmin"
                    cboRunReportMode.SelectedIndex = 4
                Case Else
                    cboRunReportMode.SelectedIndex = 0
            End Select

            If PreferencesReportRuntime.GetValue("UseCategory") = "TRUE" Then
                UiChkUseCategory.Checked = True
            Else
                UiChkUseCategory.Checked = False
            End If
            ' The two series switches are global keys, while the increment field chosen below is
            ' read from PreferencesOpportunityList.
            UiChkSeriesMaster.CheckState = IIf(Preferences.GetValue("Opportunity.SeriesSwitch.Increment") = "TRUE", CheckState.Checked, CheckState.Unchecked)
            UiChkSeriesMasterDocument.CheckState = IIf(Preferences.GetValue("Opportunity.SeriesSwitch.Documents") = "TRUE", CheckState.Checked, CheckState.Unchecked)
            cboFieldsOppOptions.DataSource = Nothing
            ' Only opportunity fields holding text (mixed or upper case) or numbers (decimal,
            ' numeric, integer) are offered; dates and all other types are left out.
            For Each fOpp As MutableEntityFieldDescriptor In HostFramework.Opportunities.GetFieldDescriptors

                If fOpp.ACTFieldType = FieldDataType.CharacterMixedCase Or fOpp.ACTFieldType = FieldDataType.Decimal Or fOpp.ACTFieldType = FieldDataType.Numeric Or fOpp.ACTFieldType = FieldDataType.CharacterUpperCase Or fOpp.ACTFieldType = FieldDataType.Integer Then

                    cboFieldsOppOptions.Items.Add(fOpp)
                End If
            Next
            cboFieldsOppOptions.DisplayMember = "DisplayName"
            cboFieldsOppOptions.ValueMember = "Value"


            ' The saved field name must equal an entry's DisplayName exactly, including case. The
            ' first such entry is selected, and with no match nothing is.
            For Each rowBase As UIComboBoxItem In cboFieldsOppOptions.Items
                If PreferencesOpportunityList.GetValue("SeriesSwitch.Documents.IncrementField") = rowBase.Value.DisplayName Then
                    cboFieldsOppOptions.SelectedItem = rowBase
                    Exit For
                End If

            Next

            chkNavBarEnhancedv12.CheckState = IIf(Preferences.GetValue("NavBar.Enhanced") = "TRUE", CheckState.Checked, CheckState.Unchecked)


            chkHideToolbarsv12.CheckState = IIf(Preferences.GetValue("Toolbars.Hidden") = "TRUE", CheckState.Checked, CheckState.Unchecked)


            chkUndeleteStatus.CheckState = IIf(Preferences.GetValue("Undelete.Status") = "TRUE", CheckState.Checked, CheckState.Unchecked)
            chkNavBarChangePerVoewV12.CheckState = IIf(Preferences.GetValue("NavBar.ChangeLookUpPerView") = "TRUE", CheckState.Checked, CheckState.Unchecked)
            ' This key is inverted: only the exact text FALSE unchecks the box, so an empty or
            ' missing value leaves colour counting on. The keys just above check their boxes only
            ' on TRUE.
            chkColorizeCountV12.CheckState = IIf(Preferences.GetValue("NavBar.ColorizeCount") = "FALSE", CheckState.Unchecked, CheckState.Checked)

            ' The local flag is set to False just before the test, so column 1 of the contacts
            ' tabs grid is always bound to the Status field and shown as a checkbox.
            Dim bDB_Create_Table_Column_Status As Boolean = False
            If bDB_Create_Table_Column_Status = False Then
                GridEX_TabsContacts.RootTable.Columns(1).DataMember = "Status"
                GridEX_TabsContacts.RootTable.Columns(1).ColumnType = ColumnType.CheckBox
            End If


            ' A key is shown only when it is non-empty and differs from the literal default text,
            ' and then lblTempKeyGallanex is hidden. Otherwise the box shows that default text and
            ' the label keeps its designer state. Because And evaluates both sides, the key is
            ' read twice for the test and again for the assignment.
            If Preferences.GetValue("NavBar.Geocoding.GallanexAPIKey") <> String.Empty And Preferences.GetValue("NavBar.Geocoding.GallanexAPIKey") <> "YOUR_GOOGLE_API_KEY" Then
                txtAPIGallanexKey.Text = Preferences.GetValue("NavBar.Geocoding.GallanexAPIKey")
                lblTempKeyGallanex.Visible = False
            Else
                txtAPIGallanexKey.Text = "YOUR_GOOGLE_API_KEY"
            End If

            ' The second key follows the same rule with its own label, lblTempKeyGoogle.
            If Preferences.GetValue("NavBar.Geocoding.GoogleAPIKey") <> String.Empty And Preferences.GetValue("NavBar.Geocoding.GoogleAPIKey") <> "YOUR_GOOGLE_API_KEY" Then
                txtAPIGoogleKey.Text = Preferences.GetValue("NavBar.Geocoding.GoogleAPIKey")
                lblTempKeyGoogle.Visible = False
            Else
                txtAPIGoogleKey.Text = "YOUR_GOOGLE_API_KEY"
            End If

            chkDetailTabsEnhancedv12.CheckState = IIf(Preferences.GetValue("DetailsTabs.Enhanced") = "TRUE", CheckState.Checked, CheckState.Unchecked)
            chkOpportunityEnhanceProductList.CheckState = IIf(Preferences.GetValue("Products.Enhanced") = "TRUE", CheckState.Checked, CheckState.Unchecked)
            ' If no product label is stored, Products/Services is written back to preferences and
            ' then used for the button caption. Loading therefore changes stored preferences when
            ' this key is missing.
            If Preferences.GetValue("Products.Enhanced.Label") = String.Empty Then Preferences.SetValue("Products.Enhanced.Label", "Products/Services")
            btnImageProducts.Text = Preferences.GetValue("Products.Enhanced.Label")
            UiChkAttachCurrentContact.CheckState = IIf(Preferences.GetValue("Opportunity.AttachCurrentContact") = "TRUE", CheckState.Checked, CheckState.Unchecked)
            chkColorLookupColumn.CheckState = IIf(Preferences.GetValue("Search.ColorColumn.Active") = "TRUE", CheckState.Checked, CheckState.Unchecked)
            chkColorLookupAdd.CheckState = IIf(Preferences.GetValue("Search.ColorColumn.Add") = "TRUE", CheckState.Checked, CheckState.Unchecked)
            ' Both colour lookup checkboxes are made visible unconditionally once their states are
            ' set.
            chkColorLookupColumn.Visible = True
            chkColorLookupAdd.Visible = True
            edtSearchColor.Color = Colors.ColorFromString(Preferences.GetValue("Search.ColorColumn.Color").ToString)

            ' The auto-sync state is the presence of a per-database marker file, not a
            ' preference value. For database Sales the file is AutoSync.Sales.txt under the
            ' Gallanex.UI.Toolkit support folder.
            Dim strGallanexFileLocation As String = GetPreferencePath() & "\" & GallanexSupportFolder & "Gallanex.UI.Toolkit\AutoSync." & HostFramework.CurrentDatabase & ".txt"

            ' Only the file's presence is tested; its contents are not read here.
            If System.IO.File.Exists(strGallanexFileLocation) Then
                UiChkAutoSync.Checked = True
            Else
                UiChkAutoSync.Checked = False
            End If
            ' The math entity list is cleared and given the four built-in entities. It is then
            ' extended with the names of views flagged as custom tables and sorted alphabetically.
            cboMathEntityType.Items.Clear()
            cboMathEntityType.Items.Add("Contact")
            cboMathEntityType.Items.Add("Company")
            cboMathEntityType.Items.Add("Group")
            cboMathEntityType.Items.Add("Opportunity")


            For Each fRow As Classes.ModuleOptions.AvailViewsRow In AvailViewsDataTable.Rows
                If fRow.ViewIsCustomTable = True Then

                    cboMathEntityType.Items.Add(fRow.ViewName)
                End If
            Next
            cboMathEntityType.Sorted = True
            ' Detail and list views of the same entity map to one name; for example,
            ' Act.UI.ICompanyDetailView and Act.UI.ICompanyListView both select Company. Any other
            ' current view, including custom table views, falls back to Contact.
            Select Case HostApplication.CurrentViewName
                Case "Act.UI.IContactDetailView", "Act.UI.IContactListView"
                    cboMathEntityType.SelectedValue = "Contact"
                Case "Act.UI.ICompanyDetailView", "Act.UI.ICompanyListView"
                    cboMathEntityType.SelectedValue = "Company"
                Case "Act.UI.IGroupDetailView", "Act.UI.IGroupListView"
                    cboMathEntityType.SelectedValue = "Group"
                Case "Act.UI.IOpportunityDetailView", "Act.UI.IOpportunityView"
                    cboMathEntityType.SelectedValue = "Opportunity"
                Case Else
                    cboMathEntityType.SelectedValue = "Contact"
            End Select

            ' The selection handler is attached only after the initial value is set, so that
            ' assignment does not trigger it. The three refresh calls that follow run once at this
            ' point instead.
            AddHandler cboMathEntityType.SelectedIndexChanged, AddressOf cboMathEntityType_SelectedIndexChanged

            RefreshEventMathFunctions()
            RefreshEventAutomationFunctions()
            RefreshEventCampaignFunctions(False)

            ' Fixed view names are added in alphabetical order, and one Custom. entry per
            ' available view row is inserted between Contact.List and Dashboard. A row whose
            ' custom table name is Projects yields Custom.Projects. Every row is added, not only
            ' rows flagged as custom tables.
            cboRememberView.Items.Add("Home")
            cboRememberView.Items.Add("Calendar.Daily")
            cboRememberView.Items.Add("Calendar.Monthly")
            cboRememberView.Items.Add("Calendar.Weekly")
            cboRememberView.Items.Add("Calendar.WorkWeek")
            cboRememberView.Items.Add("Company.Detail")
            cboRememberView.Items.Add("Company.List")
            cboRememberView.Items.Add("Contact.Detail (Default)")
            cboRememberView.Items.Add("Contact.List")

            For Each fRow As Classes.ModuleOptions.AvailViewsRow In AvailViewsDataTable.Rows
                cboRememberView.Items.Add("Custom." & fRow.ViewCustomTableName)
            Next
            cboRememberView.Items.Add("Dashboard")
            cboRememberView.Items.Add("Group.Detail")
            cboRememberView.Items.Add("Group.List")
            cboRememberView.Items.Add("Opportunity")
            cboRememberView.Items.Add("Opportunity.List")
            cboRememberView.Items.Add("Task.List")
            cboRememberView.Items.Add("Reports")
            ' Only Last and Selected pick their radio buttons; any other value, including empty,
            ' selects the none option.
            Select Case Preferences.GetValue("StartupRememberView").ToString
                Case "Last"
                    radStartupLast.Checked = True
                Case "Selected"
                    radStartupSelected.Checked = True
                Case Else
                    radStartupNone.Checked = True
            End Select
            ' The remembered view name is per database and is assigned through Text rather than by
            ' matching a list item.
            cboRememberView.Text = Preferences.GetValue("StartupRememberViewName." & HostFramework.CurrentDatabase).ToString
            UiChkExtendedPickerForm.CheckState = IIf(Preferences.GetValue("ExtendedPickerForm") = "TRUE", CheckState.Checked, CheckState.Unchecked)
            UiChkBigEasySwitch.CheckState = IIf(Preferences.GetValue("BigEasyToolbarSwitch") = "TRUE", CheckState.Checked, CheckState.Unchecked)
            UiChkTrackActivityHistory.CheckState = IIf(Preferences.GetValue("TrackActivityHistory") = "TRUE", CheckState.Checked, CheckState.Unchecked)

            ' Like the math list handler, this one is attached after the initial state is set, so
            ' loading does not fire it.
            AddHandler UiChkTrackActivityHistory.CheckedChanged, AddressOf UiChkTrackActivityHistory_CheckedChanged
            ' Automatic collection is on unless the key holds exactly FALSE. A stored minutes
            ' value is converted with CType, so text that cannot be read as a number throws and,
            ' through the outer handler, stops the rest of the load.
            chkGC.Checked = IIf(Preferences.GetValue("GCCollect.Auto") = "FALSE", False, True)
            If Preferences.GetValue("GCCollect.Minutes") <> String.Empty Then uiTrackGC.Value = CType(Preferences.GetValue("GCCollect.Minutes"), Integer)
            ' Latency modes are added in this order, and the stored value is a position in the
            ' list, not a mode name. An empty key selects position 1, Interactive, and a stored 2
            ' selects LowLatency.
            uicboGCLatencyMode.Items.Add(System.Runtime.GCLatencyMode.Batch)
            uicboGCLatencyMode.Items.Add(System.Runtime.GCLatencyMode.Interactive)
            uicboGCLatencyMode.Items.Add(System.Runtime.GCLatencyMode.LowLatency)
            uicboGCLatencyMode.Items.Add(System.Runtime.GCLatencyMode.SustainedLowLatency)
            If Preferences.GetValue("GCCollect.Latency") <> String.Empty Then
                uicboGCLatencyMode.SelectedIndex = Preferences.GetValue("GCCollect.Latency")
            Else
                uicboGCLatencyMode.SelectedIndex = 1
            End If
            ' The heap compaction list holds two entries, and an empty key selects position 0,
            ' Default.
            uiCboLargeObjectHeapCompactionMode.Items.Add(System.Runtime.GCLargeObjectHeapCompactionMode.Default)
            uiCboLargeObjectHeapCompactionMode.Items.Add(System.Runtime.GCLargeObjectHeapCompactionMode.CompactOnce)
            If Preferences.GetValue("GCCollect.Heap") <> String.Empty Then
                uiCboLargeObjectHeapCompactionMode.SelectedIndex = Preferences.GetValue("GCCollect.Heap")
            Else
                uiCboLargeObjectHeapCompactionMode.SelectedIndex = 0
            End If

            ' Failures in the alarm section are caught and ignored so the remaining preferences
            ' still load. A partly filled sound or phone list is left as it is.
            Try

                ' The two popup switches default to on unless set to FALSE, while disabling the
                ' built-in popup needs an explicit TRUE. A missing sound file name is replaced by
                ' Notify.wav and written back.
                chkPopUpAlarms.Checked = IIf(Preferences.GetValue("PopupAlarms.switch") = "FALSE", False, True)
                chkPopUpAlarmSound.Checked = IIf(Preferences.GetValue("PopupAlarms.sound.switch") = "FALSE", False, True)
                chkDisableActPopup.Checked = IIf(Preferences.GetValue("PopupAlarms.switch.disableAct") = "TRUE", True, False)
                If Preferences.GetValue("PopupAlarms.sound.file") = "" Then Preferences.SetValue("PopupAlarms.sound.file", "Notify.wav")
                ' Every .wav file in the fixed media folder is listed. The one whose name matches
                ' the stored file, ignoring case, is selected as it is added. If the folder does
                ' not exist, nothing is listed.
                If System.IO.Directory.Exists("C:\Windows\Media\") Then
                    For Each ofile As IO.FileInfo In New IO.DirectoryInfo("C:\Windows\Media\").GetFiles("*.wav")
                        cboPlaySound.Items.Add(New ImageListBoxItem(ofile.Name, CType(cboTemplateTypes.EditValue, TemplateType)))
                        If Preferences.GetValue("PopupAlarms.sound.file").ToUpper = ofile.Name.ToUpper Then
                            cboPlaySound.SelectedIndex = cboPlaySound.Items.Count - 1
                        End If
                    Next
                End If

                ' When files were listed but none matched, the first file is selected; an empty
                ' list keeps no selection.
                If cboPlaySound.Items.Count > 0 Then If cboPlaySound.SelectedIndex = -1 Then cboPlaySound.SelectedIndex = 0

                ' Each phone list is cleared and starts with an empty entry so that no field is a
                ' valid choice. It then gets the display name of every contact field and is
                ' sorted.
                cboAlarmPhone1.Items.Clear() : cboAlarmPhone2.Items.Clear() : cboAlarmPhone3.Items.Clear()
                cboAlarmPhone1.Items.Add("")
                cboAlarmPhone2.Items.Add("")
                cboAlarmPhone3.Items.Add("")
                For Each ofield As ContactFieldDescriptor In HostFramework.Contacts.GetFieldDescriptors
                    cboAlarmPhone1.Items.Add(CType(ofield, MutableEntityFieldDescriptor).DisplayName)
                    cboAlarmPhone2.Items.Add(CType(ofield, MutableEntityFieldDescriptor).DisplayName)
                    cboAlarmPhone3.Items.Add(CType(ofield, MutableEntityFieldDescriptor).DisplayName)
                Next

                cboAlarmPhone1.DisplayMember = "Value"
                cboAlarmPhone2.DisplayMember = "Value"
                cboAlarmPhone3.DisplayMember = "Value"
                cboAlarmPhone1.ValueMember = "Value"
                cboAlarmPhone2.ValueMember = "Value"
                cboAlarmPhone3.ValueMember = "Value"
                cboAlarmPhone1.Sorted = True
                cboAlarmPhone2.Sorted = True
                cboAlarmPhone3.Sorted = True
                ' Missing phone keys get defaults written back: Phone for the first, Mobile Phone
                ' for the second, and an empty value for the third.
                If Preferences.GetValue("PopupAlarms.Phone1") = "" Then Preferences.SetValue("PopupAlarms.Phone1", "Phone")
                If Preferences.GetValue("PopupAlarms.Phone2") = "" Then Preferences.SetValue("PopupAlarms.Phone2", "Mobile Phone")
                If Preferences.GetValue("PopupAlarms.Phone3") = "" Then Preferences.SetValue("PopupAlarms.Phone3", "")
                ' Each list selects the first entry whose text equals the stored name exactly; no
                ' match leaves that list without a selection.
                For Each rowBase As UIComboBoxItem In cboAlarmPhone1.Items
                    If Preferences.GetValue("PopupAlarms.Phone1") = rowBase.Value Then
                        cboAlarmPhone1.SelectedItem = rowBase
                        Exit For
                    End If
                Next
                For Each rowBase As UIComboBoxItem In cboAlarmPhone2.Items
                    If Preferences.GetValue("PopupAlarms.Phone2") = rowBase.Value Then
                        cboAlarmPhone2.SelectedItem = rowBase
                        Exit For
                    End If
                Next
                For Each rowBase As UIComboBoxItem In cboAlarmPhone3.Items
                    If Preferences.GetValue("PopupAlarms.Phone3") = rowBase.Value Then
                        cboAlarmPhone3.SelectedItem = rowBase
                        Exit For
                    End If
                Next

            Catch ex As Exception

            End Try


            ' A stored refresh interval is converted with CType like the collection minutes, so
            ' non-numeric text ends the load at this point.
            chkAutoRefresh.Checked = IIf(Preferences.GetValue("View.AutoRefresh") = "TRUE", True, False)
            If Preferences.GetValue("View.AutoRefreshMinutes") <> String.Empty Then uitbarTimerInterval.Value = CType(Preferences.GetValue("View.AutoRefreshMinutes"), Integer)
            ' The calendar and task list switches below are global keys. Unlike the tab switches
            ' at the top, they are explicitly unchecked when not TRUE.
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

            chkActivityNextActionDate.Checked = IIf(Preferences.GetValue("Activity.Track.NextActionDate.Status") = "TRUE", True, False)
            chkActivityLastClearedDate.Checked = IIf(Preferences.GetValue("Activity.Track.LastClearedDate.Status") = "TRUE", True, False)
            chkActivityLastResultField.Checked = IIf(Preferences.GetValue("Activity.Track.LastResultField.Status") = "TRUE", True, False)
            chkActivityAutoSendEmails.Checked = IIf(Preferences.GetValue("Activity.Auto.SendEmails.Status") = "TRUE", True, False)

            ' The three field lists are detached from any data source, then filled only with
            ' contact fields that are not read-only. Text, numeric and integer fields go to the
            ' last result list, and date and date-time fields go to both date lists. Other types
            ' are skipped.
            cboFieldsActivitiesNextActionDate.DataSource = Nothing
            cboFieldsActivitiesLastClearedDate.DataSource = Nothing
            cboFieldsActivitiesLastResultField.DataSource = Nothing
            For Each fOpp As ContactFieldDescriptor In HostFramework.Contacts.GetFieldDescriptors
                If fOpp.IsReadOnly = False Then
                    If fOpp.ACTFieldType = FieldDataType.CharacterMixedCase Or fOpp.ACTFieldType = FieldDataType.Numeric Or fOpp.ACTFieldType = FieldDataType.CharacterUpperCase Or fOpp.ACTFieldType = FieldDataType.Integer Then

                        cboFieldsActivitiesLastResultField.Items.Add(fOpp)
                    ElseIf fOpp.ACTFieldType = FieldDataType.Date Or fOpp.ACTFieldType = FieldDataType.DateTime Then

                        cboFieldsActivitiesNextActionDate.Items.Add(fOpp)
                        cboFieldsActivitiesLastClearedDate.Items.Add(fOpp)
                    End If
                End If
            Next
            cboFieldsActivitiesNextActionDate.DisplayMember = "DisplayName"
            cboFieldsActivitiesLastClearedDate.DisplayMember = "DisplayName"
            cboFieldsActivitiesLastResultField.DisplayMember = "DisplayName"
            cboFieldsActivitiesNextActionDate.ValueMember = "Value"
            cboFieldsActivitiesLastClearedDate.ValueMember = "Value"
            cboFieldsActivitiesLastResultField.ValueMember = "Value"

            ' Each list selects the first field whose DisplayName equals the stored name exactly,
            ' including case; with no match the list stays unselected.
            For Each rowBase As UIComboBoxItem In cboFieldsActivitiesNextActionDate.Items
                If Preferences.GetValue("Activity.Track.NextActionDate.Field") = rowBase.Value.DisplayName Then
                    cboFieldsActivitiesNextActionDate.SelectedItem = rowBase
                    Exit For
                End If
            Next
            For Each rowBase As UIComboBoxItem In cboFieldsActivitiesLastClearedDate.Items
                If Preferences.GetValue("Activity.Track.LastClearedDate.Field") = rowBase.Value.DisplayName Then
                    cboFieldsActivitiesLastClearedDate.SelectedItem = rowBase
                    Exit For
                End If
            Next
            'Activity.Track.LastResultField.Field
            For Each rowBase As UIComboBoxItem In cboFieldsActivitiesLastResultField.Items
                If Preferences.GetValue("Activity.Track.LastResultField.Field") = rowBase.Value.DisplayName Then
                    cboFieldsActivitiesLastResultField.SelectedItem = rowBase
                    Exit For
                End If
            Next

            RefreshViewImages()

            UiChkbxCustomRenameViews.Checked = IIf(Preferences.GetValue("RenameViewsSwitch") = "TRUE", True, False)
            ' The view names panel is enabled to match the rename switch, so its controls can be
            ' edited only when renaming is on.
            pnlViewNames.Enabled = UiChkbxCustomRenameViews.Checked
            UiChkbxEmailButtonSwitch.Checked = IIf(Preferences.GetValue("EmailButtonSwitch") = "TRUE", True, False)
            UiChkbxPhoneButtonSwitch.Checked = IIf(Preferences.GetValue("PhoneButtonSwitch") = "TRUE", True, False)
            UiChkbxCanUsersCustomizeColumnCaptions.Checked = IIf(Preferences.GetValue("CanUsersCustomizeColumnCaptions") = "TRUE", True, False)
            UiChkbxSpelling.Checked = IIf(Preferences.GetValue("Spelling.AutoCorrect") = "TRUE", True, False)
            UiChkAttachCurrentContactActivity.Checked = IIf(Preferences.GetValue("Activity.AttachCurrentContact") = "TRUE", True, False)
            UiChkbxUseDynamicMemberships.Checked = IIf(Preferences.GetValue("UseDynamicMemberships") = "TRUE", True, False)

            ' Each stored word maps to a list position: CURRENT gives 1 and ALL gives 2. NONE,
            ' empty or any other text gives 0.
            If Preferences.GetValue("AttachCompanyOnNew") = "NONE" Then
                cboAttachCompany.SelectedIndex = 0
            ElseIf Preferences.GetValue("AttachCompanyOnNew") = "CURRENT" Then
                cboAttachCompany.SelectedIndex = 1
            ElseIf Preferences.GetValue("AttachCompanyOnNew") = "ALL" Then
                cboAttachCompany.SelectedIndex = 2
            Else
                cboAttachCompany.SelectedIndex = 0
            End If
            ' Only ATTACHED selects the second contact option; everything else selects the first.
            If Preferences.GetValue("AttachOpportunityContacts") = "NONE" Then
                cboAttachContact.SelectedIndex = 0
            ElseIf Preferences.GetValue("AttachOpportunityContacts") = "ATTACHED" Then
                cboAttachContact.SelectedIndex = 1
            Else
                cboAttachContact.SelectedIndex = 0
            End If
            ' Only the stored text 1 selects the second distance type. The values 0 and 2, empty,
            ' and any other value all select the first.
            If Preferences.GetValue("RadiusDistanceType") = "0" Then
                cboRadiusDistanceTypeV12.SelectedIndex = 0
            ElseIf Preferences.GetValue("RadiusDistanceType") = "1" Then
                cboRadiusDistanceTypeV12.SelectedIndex = 1
            ElseIf Preferences.GetValue("RadiusDistanceType") = "2" Then
                cboRadiusDistanceTypeV12.SelectedIndex = 0
            Else
                cboRadiusDistanceTypeV12.SelectedIndex = 0
            End If
            If Preferences.GetValue("PostaCodeActive") = "TRUE" Then
                chkGeoActive.Checked = True
            Else
                chkGeoActive.Checked = False
            End If
            ' The maximum radius is shown as the stored text without conversion, so an empty key
            ' leaves the box empty.
            txtSliderRangeMaxv12.Text = Preferences.GetValue("RadiusDistanceMaximum")

            uiChkAllShortCutKeys.Checked = IIf(Preferences.GetValue("SupportShortCutKeys") = "TRUE", True, False)


            ' These fills run last, after all checkboxes and lists are set, and the smart rules
            ' grid is bound to the first table of dsSmartRules.
            PopulateGeoCodes()
            PopulateHistoryButtons()
            GridExSmartRules.SetDataBinding(dsSmartRules.Tables(0), "")


        Catch ex As Exception
            ' Nothing is rethrown, so a caller cannot tell from this method that loading stopped
            ' part way.
            LogError.Write(ex, "LoadPreferences")
        End Try
    End Sub

#End Region

End Class
