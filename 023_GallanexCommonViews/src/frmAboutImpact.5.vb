' Copies the settings shown on the preferences form into several stores, in a fixed order. Most
' values go to the Preferences key/value store as upper-case "TRUE"/"FALSE" strings or as raw text
' and index values. Report options go to PreferencesReportRuntime. Calendar edit-form types go to
' an XML file, and the views and math functions go to their own data sets. After the per-entity
' tab indicator rows are saved, the PreferencesSaved event is raised. Web preference files are
' then written for the current user and for that user's role.
Imports System.Runtime
Imports Microsoft.Win32.TaskScheduler
Imports System.IO
Imports System.ComponentModel
Imports DevComponents.DotNetBar
Imports DevExpress.Utils
Imports Janus.Windows.GridEX
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports Act.Framework
Imports Act.Framework.Interfaces
Imports Act.Framework.ActivityTypes
Imports Act.Framework.CustomEntities
Imports Act.Framework.DiscussionGroups
Imports Act.Framework.Views
Imports Act.Framework.MutableEntities
Imports Act.Framework.SearchResults
Imports Act.Shared.Collections
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.Toolkit
Imports Gallanex.Controls.Collections
Imports Gallanex.Common.Views.Wizards
Imports Gallanex.Common.Views.Models
Imports Gallanex.Common.Views.Administration
Imports Gallanex.Common.Views.Controls
Imports Act.Framework.Search


Imports Gallanex.Common.WebService
Imports DevExpress.XtraCharts
Imports Gallanex.Common.Reporting

Imports DevExpress.Data
Imports DevExpress.XtraBars.Ribbon


Imports Janus.Windows
Imports System.ComponentModel.Design
Imports System.Globalization
Imports Act.Framework.CustomFields
Imports Gallanex.UI.Classes.Views
Imports Act.Framework.MusterFields
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraCharts.Designer
Imports Gallanex.Common.Dashboards
Imports Gallanex.Common.Views.Distribution

Partial Public Class frmAboutImpact
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

#Region "Code"
#Region " Public/Function Methods"
#Region "SavePreferences"
    ''' <summary>
    ''' Saves the preferences.
    ''' </summary>
    Private Sub SavePreferences()
        ' Any exception outside the inner Try blocks skips every later step, including
        ' TabIndicatorSaveRow, the PreferencesSaved event and the web preference files. The outer
        ' handler logs it and shows its message to the user.
        Try
            ' These three keys are prefixed with the current database name, so each database keeps
            ' its own tab switches. For example, a database named "Demo" gives
            ' "Demo.HideTimelineTab.Switch". Boolean.ToString gives "True" or "False", and ToUpper
            ' turns that into the "TRUE" or "FALSE" form used by the other keys.
            Preferences.SetValue(HostFramework.CurrentDatabase & ".HideTimelineTab.Switch", chkTimelineTab.Checked.ToString.ToUpper)
            Preferences.SetValue(HostFramework.CurrentDatabase & ".HideMarketingAutomationTab.Switch", chkMarketing.Checked.ToString.ToUpper)
            Preferences.SetValue(HostFramework.CurrentDatabase & ".HideCampaignTab.Switch", chkCampaign.Checked.ToString.ToUpper)

            ' The current cursor is kept here and put back after the last step, at the end of the
            ' outer Try.
            Dim tmpCursor As System.Windows.Forms.Cursor
            tmpCursor = System.Windows.Forms.Cursor.Current
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            tracefile.Write("Before : Me.Preferences.SaveModulesDataSet")
            ' A failed load leaves the table empty (a load always adds the built-in views), and
            ' that empty table is not written over the user's file.
            If AvailViewsDataTable.Rows.Count > 0 Then Preferences.SaveModulesDataSet(HostFramework, AvailViewsDataTable)

            tracefile.Write("Before : ActivityTracking.Switch")
            ' The master switch is stored per database. The custom table is stored by its display
            ' name, not by an ID. When nothing is selected in the combo, the previously stored
            ' table name is left as it was.
            Preferences.SetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch", chkProjectMasterSwitch.Checked.ToString.ToUpper)
            If cboActivityAttachedTo.SelectedItem IsNot Nothing Then
                Preferences.SetValue(HostFramework.CurrentDatabase & ".ActivityTracking.CustomTable", CType(cboActivityAttachedTo.SelectedItem.Value, CustomEntityDescriptor).DisplayName)
            End If

            tracefile.Write("Before : odsTypesEditForms.WriteXml")
            ' WriteSchema puts the table schema into the same file, so it can be read back with
            ' its column types and no separate schema file.
            odsTypesEditForms.WriteXml(Preferences.xmlFileNameCalendarTypesEditForm, System.Data.XmlWriteMode.WriteSchema)

            tracefile.Write("Before : UpdateDatabaseForEditActivities")
            ' This runs only after the edit-form types have been written to their file.
            UpdateDatabaseForEditActivities()

            'REPORTING
            tracefile.Write("Before : REPORT OPTIONS")
            ' Only index 1 stores "TRUE". Every other index, including -1 when nothing is
            ' selected, stores "FALSE".
            If cboReportViewStyle.SelectedIndex = 1 Then
                PreferencesReportRuntime.SetValue("ReplaceView", "TRUE")
            Else
                PreferencesReportRuntime.SetValue("ReplaceView", "FALSE")
            End If

            ' The combo index maps to a run-mode name: 0 ProcessAutoRun, 1 InternalRun, 2
            ' InternalAutoRun, 3 ProcessStart, 4 ProcessStartAdmin. Any other index, such as -1
            ' with no selection, falls back to the same value as index 0.
            Select Case cboRunReportMode.SelectedIndex
                Case 0
                    PreferencesReportRuntime.SetValue("Report.RunMode.v12", "ProcessAutoRun")
                Case 1
                    PreferencesReportRuntime.SetValue("Report.RunMode.v12", "InternalRun")
                Case 2
                    PreferencesReportRuntime.SetValue("Report.RunMode.v12", "InternalAutoRun")
                Case 3
                    PreferencesReportRuntime.SetValue("Report.RunMode.v12", "ProcessStart")
                Case 4
                    PreferencesReportRuntime.SetValue("Report.RunMode.v12", "ProcessStartAdmin")
                Case Else
                    PreferencesReportRuntime.SetValue("Report.RunMode.v12", "ProcessAutoRun")
            End Select

            If UiChkUseCategory.Checked Then
                PreferencesReportRuntime.SetValue("UseCategory", "TRUE")
            Else
                PreferencesReportRuntime.SetValue("UseCategory", "FALSE")
            End If

            'LOOKUP
            tracefile.Write("Before : Enable the Lookup Manager")
            ' Unlike the database-scoped keys above, this key and the general UI keys that follow
            ' have no database prefix, so they apply to every database.
            Preferences.SetValue("NavBar.ColorizeCount", chkColorizeCountV12.Checked.ToString.ToUpper())

            'GENERAL
            Preferences.SetValue("Toolbars.Hidden", chkHideToolbarsv12.Checked.ToString.ToUpper)
            Preferences.SetValue("NavBar.Enhanced", chkNavBarEnhancedv12.Checked.ToString.ToUpper)
            Preferences.SetValue("NavBar.ChangeLookUpPerView", chkNavBarChangePerVoewV12.Checked.ToString.ToUpper)
            Preferences.SetValue("DetailsTabs.Enhanced", chkDetailTabsEnhancedv12.Checked.ToString.ToUpper)
            Preferences.SetValue("Undelete.Status", chkUndeleteStatus.Checked.ToString.ToUpper)
            tracefile.Write("Before : Google API KEY")
            If txtAPIGoogleKey.Text <> "YOUR_GOOGLE_API_KEY" Then
                Preferences.SetValue("NavBar.Geocoding.GallanexAPIKey", txtAPIGallanexKey.Text)
            Else
                Preferences.SetValue("NavBar.Geocoding.GallanexAPIKey", String.Empty)
            End If

            ' When the box still holds the placeholder text "YOUR_GOOGLE_API_KEY", an empty string
            ' is stored instead, so the placeholder is never saved as a key.
            If txtAPIGoogleKey.Text <> "YOUR_GOOGLE_API_KEY" Then
                Preferences.SetValue("NavBar.Geocoding.GoogleAPIKey", txtAPIGoogleKey.Text)
            Else
                Preferences.SetValue("NavBar.Geocoding.GoogleAPIKey", String.Empty)
            End If

            'OPPORTUNITY OPTIONS
            tracefile.Write("Before : OPPORTUNITY OPTIONS")
            Preferences.SetValue("Products.Enhanced", chkOpportunityEnhanceProductList.Checked.ToString.ToUpper)
            ' The caption the user typed on the products button is saved as the label for the
            ' enhanced product list.
            Preferences.SetValue("Products.Enhanced.Label", btnImageProducts.Text)
            Preferences.SetValue("Opportunity.SeriesSwitch.Increment", IIf(UiChkSeriesMaster.Checked, "TRUE", "FALSE"))
            Preferences.SetValue("Opportunity.SeriesSwitch.Documents", IIf(UiChkSeriesMasterDocument.Checked, "TRUE", "FALSE"))
            If cboFieldsOppOptions.SelectedItem IsNot Nothing Then
                ' The selected item's Value is itself a combo box, and it is that inner box's
                ' selected item whose DisplayName is stored.
                Preferences.SetValue("SeriesSwitch.Documents.IncrementField", CStr(CType(cboFieldsOppOptions.SelectedItem.Value, ComboBox).SelectedItem.DisplayName))
            End If
            Preferences.SetValue("Opportunity.AttachCurrentContact", IIf(UiChkAttachCurrentContact.Checked, "TRUE", "FALSE"))
            'MATH FORMULA

            tracefile.Write("Before : MATH OPTIONS")

            ' Both math formula settings are fixed values and do not depend on any control on the
            ' form.
            Preferences.SetValue("MathFormula.StripNonNumeric", "TRUE")
            Preferences.SetValue("MathFormula.Language", "C#")

            'PREFERENCES UI SECTION for GC Management
            Preferences.SetValue("GCCollect.Auto", IIf(chkGC.Checked, "TRUE", "FALSE")) 'Not sure if this is even applicable any longer.
            ' A trackbar at 0 is stored as 0.5 minutes, and any other value is stored as is. For
            ' example, 0 gives 0.5 and 3 gives 3. IIf returns Object, so the setting receives
            ' either a Double or the trackbar's integer.
            Preferences.SetValue("GCCollect.Minutes", IIf(uiTrackGC.Value = 0, 0.5, uiTrackGC.Value)) 'Not sure if this is even applicable any longer.
            ' Only the selected index is stored, not a GC mode value, so -1 is written when
            ' nothing is selected.
            Preferences.SetValue("GCCollect.Latency", uicboGCLatencyMode.SelectedIndex.ToString())
            Preferences.SetValue("GCCollect.Heap", uiCboLargeObjectHeapCompactionMode.SelectedIndex.ToString())

            'ActivityViewFactory
            tracefile.Write("Before : VIEWS OPTIONS")
            Preferences.SetValue("View.AutoRefresh", IIf(chkAutoRefresh.Checked, "TRUE", "FALSE"))
            ' The same 0-to-0.5 substitution as the GC interval applies to the view auto-refresh
            ' timer.
            Preferences.SetValue("View.AutoRefreshMinutes", IIf(uitbarTimerInterval.Value = 0, 0.5, uitbarTimerInterval.Value))


            'This value now needs to be pulled
            Preferences.SetValue("ExtendedPickerForm", IIf(CType(UiChkExtendedPickerForm.CheckState, Boolean) = True, "TRUE", "FALSE"))

            ' Converting CheckState to Boolean maps Unchecked (0) to False and maps both Checked
            ' (1) and Indeterminate (2) to True. An indeterminate box therefore stores "TRUE".
            Preferences.SetValue("BigEasyToolbarSwitch", IIf(CType(UiChkBigEasySwitch.CheckState, Boolean) = True, "TRUE", "FALSE"))

            'Users
            tracefile.Write("Before : Only display ACTIVE users")
            ' Each of these three blocks writes "TRUE" only when its box is checked and "FALSE"
            ' otherwise, so the key is always rewritten on every save.
            If uiChkOnlyActiveUsers.Checked = True Then
                Preferences.SetValue("Calendar.OnlyActiveUsers", "TRUE")
            Else
                Preferences.SetValue("Calendar.OnlyActiveUsers", "FALSE")
            End If

            'Task List
            tracefile.Write("Before : Reschedule Activities")
            If uiChkRescheduleActivitiesOnTaskList.Checked = True Then
                Preferences.SetValue("TaskList.RescheduleActivitiesWithKeys", "TRUE")
            Else
                Preferences.SetValue("TaskList.RescheduleActivitiesWithKeys", "FALSE")
            End If

            'Calendar
            tracefile.Write("Before : Always startup om TODAY")
            If uiChkAlwaysStartupOnToday.Checked = True Then
                Preferences.SetValue("Calendar.AlwaysStartupOnTodaysDate", "TRUE")
            Else
                Preferences.SetValue("Calendar.AlwaysStartupOnTodaysDate", "FALSE")
            End If

            'SERIES SETTINGS
            If cboFieldsOppOptions.SelectedItem IsNot Nothing Then
                ' The increment field key is written a second time from the same combo, so it ends
                ' with the same value as the earlier write.
                Preferences.SetValue("SeriesSwitch.Documents.IncrementField", CStr(CType(cboFieldsOppOptions.SelectedItem.Value, ComboBox).SelectedItem.DisplayName))
            End If

            ' The popup alarm switches are global keys stored as upper-case booleans.
            Preferences.SetValue("PopupAlarms.switch", chkPopUpAlarms.Checked.ToString.ToUpper)
            Preferences.SetValue("PopupAlarms.sound.switch", chkPopUpAlarmSound.Checked.ToString.ToUpper)
            Preferences.SetValue("PopupAlarms.switch.disableAct", chkDisableActPopup.Checked.ToString.ToUpper)

            ' The sound file comes from a member of the selected value, while the three phone keys
            ' store the selected value itself as text. Any of these combos with no selected value
            ' makes the call fail, and the outer handler then ends the save.
            Preferences.SetValue("PopupAlarms.sound.file", cboPlaySound.SelectedValue.value.ToString)
            Preferences.SetValue("PopupAlarms.Phone1", cboAlarmPhone1.SelectedValue.ToString)
            Preferences.SetValue("PopupAlarms.Phone2", cboAlarmPhone2.SelectedValue.ToString)
            Preferences.SetValue("PopupAlarms.Phone3", cboAlarmPhone3.SelectedValue.ToString)

            'ACTIVITY Tracking
            tracefile.Write("Before : Activity.Track.NextActionDate.Status")
            ' Each tracking feature has a status key here, and the field it writes to is stored
            ' below under a matching ".Field" key.
            Preferences.SetValue("Activity.Track.NextActionDate.Status", chkActivityNextActionDate.Checked.ToString.ToUpper)
            Preferences.SetValue("Activity.Track.LastClearedDate.Status", chkActivityLastClearedDate.Checked.ToString.ToUpper)
            Preferences.SetValue("Activity.Track.LastResultField.Status", chkActivityLastResultField.Checked.ToString.ToUpper)
            Preferences.SetValue("Activity.Track.SendEmails.Status", chkActivityAutoSendEmails.Checked.ToString.ToUpper)

            If cboFieldsActivitiesNextActionDate.SelectedItem IsNot Nothing Then
                ' Only the display name of the chosen field is stored, and a combo with no
                ' selection keeps the previous field name.
                Preferences.SetValue("Activity.Track.NextActionDate.Field", CStr(cboFieldsActivitiesNextActionDate.SelectedItem.Value.DisplayName))
            End If
            If cboFieldsActivitiesLastClearedDate.SelectedItem IsNot Nothing Then
                Preferences.SetValue("Activity.Track.LastClearedDate.Field", CStr(cboFieldsActivitiesLastClearedDate.SelectedItem.Value.DisplayName))
            End If
            If cboFieldsActivitiesLastResultField.SelectedItem IsNot Nothing Then
                Preferences.SetValue("Activity.Track.LastResultField.Field", CStr(cboFieldsActivitiesLastResultField.SelectedItem.Value.DisplayName))
            End If
            If cboActivitiesEmailTemplate.SelectedItem IsNot Nothing Then
            End If

            'NAMED
            tracefile.Write("Before : ACT.Entity.Contact.Text")
            ' The captions typed on the entity buttons become the stored display names for
            ' contacts, groups, companies, opportunities, tasks and the calendar.
            Preferences.SetValue("ACT.Entity.Contact.Text", btnImageContact.Text)
            Preferences.SetValue("ACT.Entity.Group.Text", btnImageGroup.Text)
            Preferences.SetValue("ACT.Entity.Company.Text", btnImageCompany.Text)
            Preferences.SetValue("ACT.Entity.Opportunity.Text", btnImageOpp.Text)
            Preferences.SetValue("ACT.Entity.Task.Text", btnImageTask.Text)
            Preferences.SetValue("ACT.Entity.Calendar.Text", btnImageCalender.Text)

            'startup preferences

            'Edit Behavior
            tracefile.Write("Before : LIST VIEW Edit subEntity in its own window")
            ' Both sub-entity edit modes are always saved as "SINGLE", whatever the form shows.
            Preferences.SetValue("SubEntity.ListView.EditMode", "SINGLE")
            Preferences.SetValue("SubEntity.DetailsView.EditMode", "SINGLE")

            ' Startup Behavior
            If radStartupLast.Checked Then
                ' If neither radio button is checked, "(none)" is stored.
                Preferences.SetValue("StartupRememberView", "Last")
            ElseIf radStartupSelected.Checked Then
                Preferences.SetValue("StartupRememberView", "Selected")
            Else
                Preferences.SetValue("StartupRememberView", "(none)")
            End If
            ' Here the database name is a suffix of the key rather than a prefix. For example,
            ' "StartupRememberViewName.Demo" holds the combo text as typed.
            Preferences.SetValue("StartupRememberViewName." & HostFramework.CurrentDatabase, cboRememberView.Text)

            ' Attach Opportunity to Company
            tracefile.Write("Before : AttachCompanyOnNew")
            ' There is no Case Else, so an index of -1 or above 2 writes nothing and the stored
            ' value stays as it was.
            Select Case cboAttachCompany.SelectedIndex
                Case 0
                    Preferences.SetValue("AttachCompanyOnNew", "NONE")
                Case 1
                    Preferences.SetValue("AttachCompanyOnNew", "CURRENT")
                Case 2
                    Preferences.SetValue("AttachCompanyOnNew", "ALL")
            End Select

            ' Attach Opportunity to Contacts
            tracefile.Write("Before : Attach Opportunity Contacts")
            ' Here, unlike the company attachment above, any index other than 1 stores "NONE",
            ' including no selection.
            Select Case cboAttachContact.SelectedIndex
                Case 0
                    Preferences.SetValue("AttachOpportunityContacts", "NONE")
                Case 1
                    Preferences.SetValue("AttachOpportunityContacts", "ATTACHED")
                Case Else
                    Preferences.SetValue("AttachOpportunityContacts", "NONE")
            End Select
            'UI OPTIONS
            tracefile.Write("Before : RENAMEVIEWS")
            Preferences.SetValue("RenameViewsSwitch", IIf(UiChkbxCustomRenameViews.Checked, "TRUE", "FALSE"))

            Preferences.SetValue("EmailButtonSwitch", IIf(UiChkbxEmailButtonSwitch.Checked, "TRUE", "FALSE"))
            Preferences.SetValue("PhoneButtonSwitch", IIf(UiChkbxPhoneButtonSwitch.Checked, "TRUE", "FALSE"))
            Preferences.SetValue("CanUsersCustomizeColumnCaptions", IIf(UiChkbxCanUsersCustomizeColumnCaptions.Checked, "TRUE", "FALSE"))
            Preferences.SetValue("Spelling.AutoCorrect", IIf(UiChkbxSpelling.Checked, "TRUE", "FALSE"))

            Preferences.SetValue("Activity.AttachCurrentContact", IIf(UiChkAttachCurrentContactActivity.Checked, "TRUE", "FALSE"))

            ' A checked box stores "TRUE" and an unchecked one stores "FALSE". Each of these
            ' switches is rewritten on every save.
            Preferences.SetValue("Search.ColorColumn.Active", IIf(chkColorLookupColumn.Checked = False, "FALSE", "TRUE"))

            Preferences.SetValue("Search.ColorColumn.Add", IIf(chkColorLookupAdd.Checked = False, "FALSE", "TRUE"))
            ' The colour is turned into a string by the Colors helper before it is stored.
            Preferences.SetValue("Search.ColorColumn.Color", Colors.ColorToString(edtSearchColor.Color))

            Preferences.SetValue("UseDynamicMemberships", IIf(UiChkbxUseDynamicMemberships.Checked, "TRUE", "FALSE"))

            ' The math functions data set is saved under the string form of the selected entity
            ' type's value. With no entity type selected, this line fails and the outer handler
            ' ends the save.
            Preferences.SaveMathFunctionsDataSet(dsMathFunctions, cboMathEntityType.SelectedItem.Value.ToString)

            ' The distance type is stored as its index. The maximum is stored as the raw
            ' slider-range text, with no numeric check.
            Preferences.SetValue("RadiusDistanceType", cboRadiusDistanceTypeV12.SelectedIndex.ToString)
            ' The geo switch uses the same upper-case boolean form as the other check boxes.
            Preferences.SetValue("RadiusDistanceMaximum", txtSliderRangeMaxv12.Text)
            Preferences.SetValue("PostaCodeActive", chkGeoActive.Checked.ToString.ToUpper)

            'History Buttons
            Try
                ' A failure anywhere in this block shows a "History Buttons" message and the save
                ' continues with the tab indicator rows. Any button settings written before the
                ' failing line stay written.
                tracefile.Write("Before : History.Button.1.Color")
                ' Colours are read from all eight combos without a null check, so a combo with no
                ' selection raises the error described above.
                Preferences.SetValue("History.Button.1.Color", ComboBox1.SelectedItem.Value.ToString)
                Preferences.SetValue("History.Button.2.Color", ComboBox2.SelectedItem.Value.ToString)
                Preferences.SetValue("History.Button.3.Color", ComboBox3.SelectedItem.Value.ToString)
                Preferences.SetValue("History.Button.4.Color", ComboBox4.SelectedItem.Value.ToString)
                Preferences.SetValue("History.Button.5.Color", ComboBox5.SelectedItem.Value.ToString)
                Preferences.SetValue("History.Button.6.Color", ComboBox6.SelectedItem.Value.ToString)
                Preferences.SetValue("History.Button.7.Color", ComboBox7.SelectedItem.Value.ToString)
                Preferences.SetValue("History.Button.8.Color", ComboBox8.SelectedItem.Value.ToString)

                ' The texts of all eight history buttons are stored exactly as typed.
                Preferences.SetValue("History.Button.1.Text", txtBtn1.Text)
                Preferences.SetValue("History.Button.2.Text", txtBtn2.Text)
                Preferences.SetValue("History.Button.3.Text", txtBtn3.Text)
                Preferences.SetValue("History.Button.4.Text", txtBtn4.Text)
                Preferences.SetValue("History.Button.5.Text", txtBtn5.Text)
                Preferences.SetValue("History.Button.6.Text", txtBtn6.Text)
                Preferences.SetValue("History.Button.7.Text", txtBtn7.Text)
                Preferences.SetValue("History.Button.8.Text", txtBtn8.Text)

                ' Activity type and result names are written only for combos that have a
                ' selection. An empty combo keeps that button's previous value.
                If cboTypes1.SelectedItem IsNot Nothing Then Preferences.SetValue("History.Button.1.ActivityName", CStr(cboTypes1.SelectedItem.Value))
                If cboTypes2.SelectedItem IsNot Nothing Then Preferences.SetValue("History.Button.2.ActivityName", CStr(cboTypes2.SelectedItem.Value))
                If cboTypes3.SelectedItem IsNot Nothing Then Preferences.SetValue("History.Button.3.ActivityName", CStr(cboTypes3.SelectedItem.Value))
                If cboTypes4.SelectedItem IsNot Nothing Then Preferences.SetValue("History.Button.4.ActivityName", CStr(cboTypes4.SelectedItem.Value))
                If cboTypes5.SelectedItem IsNot Nothing Then Preferences.SetValue("History.Button.5.ActivityName", CStr(cboTypes5.SelectedItem.Value))
                If cboTypes6.SelectedItem IsNot Nothing Then Preferences.SetValue("History.Button.6.ActivityName", CStr(cboTypes6.SelectedItem.Value))
                If cboTypes7.SelectedItem IsNot Nothing Then Preferences.SetValue("History.Button.7.ActivityName", CStr(cboTypes7.SelectedItem.Value))
                If cboTypes8.SelectedItem IsNot Nothing Then Preferences.SetValue("History.Button.8.ActivityName", CStr(cboTypes8.SelectedItem.Value))

                If cboResults1.SelectedItem IsNot Nothing Then Preferences.SetValue("History.Button.1.HistoryName", cboResults1.SelectedItem.Value.ToString)
                If cboResults2.SelectedItem IsNot Nothing Then Preferences.SetValue("History.Button.2.HistoryName", cboResults2.SelectedItem.Value.ToString)
                If cboResults3.SelectedItem IsNot Nothing Then Preferences.SetValue("History.Button.3.HistoryName", cboResults3.SelectedItem.Value.ToString)
                If cboResults4.SelectedItem IsNot Nothing Then Preferences.SetValue("History.Button.4.HistoryName", cboResults4.SelectedItem.Value.ToString)
                If cboResults5.SelectedItem IsNot Nothing Then Preferences.SetValue("History.Button.5.HistoryName", cboResults5.SelectedItem.Value.ToString)
                If cboResults6.SelectedItem IsNot Nothing Then Preferences.SetValue("History.Button.6.HistoryName", cboResults6.SelectedItem.Value.ToString)
                If cboResults7.SelectedItem IsNot Nothing Then Preferences.SetValue("History.Button.7.HistoryName", cboResults7.SelectedItem.Value.ToString)
                If cboResults8.SelectedItem IsNot Nothing Then Preferences.SetValue("History.Button.8.HistoryName", cboResults8.SelectedItem.Value.ToString)

                ' Each button's open-on-click flag is stored as an upper-case boolean.
                Preferences.SetValue("History.Button.1.OpenOnClick", chkOpen1.Checked.ToString.ToUpper)
                Preferences.SetValue("History.Button.2.OpenOnClick", chkOpen2.Checked.ToString.ToUpper)
                Preferences.SetValue("History.Button.3.OpenOnClick", chkOpen3.Checked.ToString.ToUpper)
                Preferences.SetValue("History.Button.4.OpenOnClick", chkOpen4.Checked.ToString.ToUpper)
                Preferences.SetValue("History.Button.5.OpenOnClick", chkOpen5.Checked.ToString.ToUpper)
                Preferences.SetValue("History.Button.6.OpenOnClick", chkOpen6.Checked.ToString.ToUpper)
                Preferences.SetValue("History.Button.7.OpenOnClick", chkOpen7.Checked.ToString.ToUpper)
                Preferences.SetValue("History.Button.8.OpenOnClick", chkOpen8.Checked.ToString.ToUpper)
            Catch ex As Exception
                MessageBox.Show(ex.Message, "History Buttons", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

            tracefile.Write("Before : TabIndicatorSaveRow")

            ' The tab indicator rows are saved before the event is raised, so handlers run after
            ' those rows have been written.
            TabIndicatorSaveRow()

            tracefile.Write("Before : RaiseEvent PreferencesSaved")

            'Raise an event for all to know that 
            RaiseEvent PreferencesSaved()

            Try
                tracefile.Write("Before : Save prefernces for the WEB Version of Impact.")
                ' Each user's file is named from their contact record ID inside the workgroup
                ' folder, for example "<workgroup>\Gallanex\Impact\Users\<ID>.pref".
                Dim pathPrefernece As String = HostFramework.SupplementalFileManager.Workgroup.Path & "\Gallanex\Impact\Users\"
                ' The user's own file is always written first. A user whose role matches
                ' Administrator or Manager also writes the shared role file, so that file holds
                ' the settings of whoever in the role saved last.
                Preferences.SaveWebPreferences(pathPrefernece & HostFramework.Contacts.GetMyRecord().ID.ToString & ".pref")
                If HostFramework.Users.GetUser(HostFramework.Contacts.GetMyRecord().ID).Role = HostFramework.Roles.Role_Administrator Then
                    Preferences.SaveWebPreferences(pathPrefernece & "Role_Administrator.pref")
                End If
                If HostFramework.Users.GetUser(HostFramework.Contacts.GetMyRecord().ID).Role = HostFramework.Roles.Role_Manager Then
                    Preferences.SaveWebPreferences(pathPrefernece & "Role_Manager.pref")
                End If
            Catch ex As Exception
                ' A failure here is only logged. No message is shown, and the save goes on to the
                ' shortcut key switch.
                LogError.Write(ex, "Me.Preferences.SaveWebPreferences")
            End Try
            'Writes the Short Cut Keys Switch
            Try
                ' This switch is written after the event and after the web preference files.
                Preferences.SetValue("SupportShortCutKeys", IIf(uiChkAllShortCutKeys.Checked, "TRUE", "False"))
            Catch ex As Exception
                LogError.Write(ex, "Me.Preferences.uiChkAllShortCutKeys")
            End Try
            tracefile.Write("AFTER")
            ' The cursor saved at the start is put back here, after every step has run.
            System.Windows.Forms.Cursor.Current = tmpCursor
        Catch ex As Exception
            ' Errors reaching this point have already ended the save at the step that failed. They
            ' are logged under "SavePreferences" and then shown to the user.
            LogError.Write(ex, "SavePreferences")
            MessageBox.Show(ex.Message, "Preferences", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region
#End Region
#Region " Private Methods"

#Region "SaveTabIndicatorSaveRow"
    ''' <summary>
    ''' Saves the tab indicator save row.
    ''' </summary>
    Private Sub TabIndicatorSaveRow()

        ' The four entity rows are saved in a fixed order with no handler of their own. If one
        ' fails, the later ones are skipped and the error reaches the outer handler in
        ' SavePreferences, which also skips the event and the web files.
        SaveRowContact()
        SaveRowCompany()
        SaveRowGroup()
        SaveRowOpportunity()
    End Sub
#End Region
#End Region
#End Region

End Class
