' Holds the event handlers and helpers for a settings dialog that reads and writes application
' preferences. Choosing a custom table in cboActivityAttachedTo fills two checked lists from that
' table's fields and ticks the fields stored under
' "SubEntity.ActivityFields.ToCalculateUp.Default/Custom.<table Name>". SavePreferences later
' writes those ticks back under the same keys as semicolon-terminated alias lists. SavePreferences
' also copies every other control into the Preferences and PreferencesReportRuntime stores, then
' raises PreferencesSaved. The template pages and the activity-history check box set up files and
' tables, and Apply saves and then calls LoadPreferences.
#Region "Directives"

Imports System.Windows.Forms
Imports System.Data
Imports System.IO
Imports System.Drawing.Image
Imports System.Globalization
Imports System.Drawing
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.CustomControls.FormGallanex
Imports Gallanex.Common.Toolkit
Imports Act.UI
Imports DevExpress.XtraEditors
Imports Janus.Data

#End Region

Partial Public Class frmAboutImpact
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

#Region "Events"

    ''' <summary>
    ''' Rebuilds both checked lists from the chosen table's fields and ticks the fields whose alias
    ''' is already stored for that table. The two labels are rewritten to name the table.
    ''' </summary>
    Private Sub cboActivityAttachedTo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
       Handles cboActivityAttachedTo.SelectedIndexChanged

        Try
            ' If nothing is selected, reading appSelectedEntity.Name below throws before the lists
            ' are cleared, so they keep their old contents and the error is only logged.
            Dim appSelectedEntity As Act.Framework.CustomEntities.CustomEntityDescriptor = CType(cboActivityAttachedTo.SelectedItem, Act.Framework.CustomEntities.CustomEntityDescriptor)
            Dim appEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Classes.CustomSubEntityGallanex)
            Dim appEntityFieldDescriptor As Act.Framework.MutableEntities.MutableEntityFieldDescriptor
            Dim appCalculateCustom As String
            Dim appCalculateDefault As String
            Dim appChecked As Boolean

            lblActivityCalcDefault.Text = "Total activities values into the " + appSelectedEntity.Name + " table."
            lblActivityCalcCustom.Text = "Total selected custom fields into the " + appSelectedEntity.Name + " table."
            lstActitityCalcsCustom.Items.Clear()
            lstActitityCalcsDefault.Items.Clear()
            appEntityManager = Nothing

            ' The field descriptors come from the manager for the selected table's Name, which is
            ' the same key part SavePreferences uses when it writes the lists back.
            appEntityManager = Classes.CustomSubEntity.GetEntityManager(HostFramework, appSelectedEntity.Name)
            ' Both values are alias lists in which each alias ends with ";", as SavePreferences
            ' builds them, for example "Activities Count;Activities Duration Open;".
            appCalculateDefault = Preferences.GetValue("SubEntity.ActivityFields.ToCalculateUp.Default." + appSelectedEntity.Name)
            appCalculateCustom = Preferences.GetValue("SubEntity.ActivityFields.ToCalculateUp.Custom." + appSelectedEntity.Name)
            appChecked = False

            For Each appEntityFieldDescriptor In appEntityManager.GetFieldDescriptors()
                ' Only fields whose ACTFieldType is 7, 8 or 9 are listed. All other fields are
                ' skipped.
                If appEntityFieldDescriptor.ACTFieldType = 9 Or appEntityFieldDescriptor.ACTFieldType = 7 Or appEntityFieldDescriptor.ACTFieldType = 8 Then
                    Select Case appEntityFieldDescriptor.Alias
                        ' These two aliases match a case with no statements, so they appear in
                        ' neither list.
                        Case "ColorInList", "PositionInList"
                        ' The sixteen built-in activity totals go to the default list. Every other
                        ' qualifying field falls to Case Else and goes to the custom list.
                        Case "Activities Count", "Activities Count Open", "Activities Count Closed", "Activities Count Percentage", _
                             "Activities Duration", "Activities Duration Open", "Activities Duration Closed", "Activities Duration Percentage", _
                             "Activities Billable Count", "Activities Billable Count Open", "Activities Billable Count Closed", "Activities Billable Count Percentage", _
                             "Activities Billable Duration", "Activities Billable Duration Open", "Activities Billable Duration Closed", "Activities Billable Duration Percentage"
                            ' The ";" is appended before searching, so "Activities Count" is not
                            ' ticked just because "Activities Count Open;" is stored.
                            If appCalculateDefault.Contains(appEntityFieldDescriptor.Alias + ";") Then appChecked = True Else appChecked = False
                            ' The descriptor object itself is stored as the item, so
                            ' SavePreferences can read its Alias back from the list.
                            lstActitityCalcsDefault.Items.Add(appEntityFieldDescriptor, appChecked)
                        Case Else

                            ' Same stored-alias test as for the default list, but against the
                            ' custom preference string.
                            If appCalculateCustom.Contains(appEntityFieldDescriptor.Alias + ";") Then appChecked = True Else appChecked = False
                            lstActitityCalcsCustom.Items.Add(appEntityFieldDescriptor, appChecked)
                    End Select
                End If
            Next
        Catch ex As Exception
            ' Failures are only logged. The user sees no message, and the lists may be partly
            ' filled.
            LogError.Write(ex, "cboActivityAttachedTo_SelectedIndexChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Writes the dialog's state in a fixed order: the data files first, then the scalar
    ''' preferences, the math functions and the calculation lists. PreferencesSaved is raised only
    ''' when everything outside the inner block succeeded.
    ''' </summary>
    Private Sub SavePreferences()
        Dim appSelectedEntity As Act.Framework.CustomEntities.CustomEntityDescriptor
        Dim appOldCursor As Cursor
        Dim appCalculateCustom As String
        Dim appCalculateDefault As String
        Dim appFieldMath As Integer
        Dim appFieldCount As Integer


        Try
            appOldCursor = Cursor.Current
            Windows.Forms.Cursor.Current = Cursors.WaitCursor
            ' A failed load leaves the table empty (a load always adds the built-in views), and
            ' that empty table is not written over the user's file.
            If AvailViewsDataTable.Rows.Count > 0 Then Preferences.SaveModulesDataSet(HostFramework, AvailViewsDataTable)
            ' WriteSchema puts the table schema into the file, so it can be read back with its
            ' column types.
            odsTypesProjects.WriteXml(Preferences.xmlFileNameCalendarTypesProjects, XmlWriteMode.WriteSchema)
            ' The key is prefixed with the current database name, so each database keeps its own
            ' switch. Booleans are stored as "TRUE" or "FALSE" through ToUpper.
            Preferences.SetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch", chkProjectMasterSwitch.Checked.ToString().ToUpper)
            ' With no selection, the previous CustomTable value stays. This key stores
            ' DisplayName, while the calculation keys below use Name.
            If cboActivityAttachedTo.SelectedItem IsNot Nothing Then
                appSelectedEntity = CType(cboActivityAttachedTo.SelectedItem, Act.Framework.CustomEntities.CustomEntityDescriptor)
                Preferences.SetValue(HostFramework.CurrentDatabase & ".ActivityTracking.CustomTable", appSelectedEntity.DisplayName)
            End If
            odsTypesEditForms.WriteXml(Preferences.xmlFileNameCalendarTypesEditForm, XmlWriteMode.WriteSchema)
            ' Runs after the edit-form rules are written. It may stop and ask the user to add
            ' tables.
            UpdateDatabaseForEditActivities()

            ' Only index 1 stores TRUE. Any other index, including -1 for no selection, stores
            ' FALSE.
            If cboReportViewStyle.SelectedIndex = 1 Then
                PreferencesReportRuntime.SetValue("ReplaceView", "TRUE")
            Else
                PreferencesReportRuntime.SetValue("ReplaceView", "FALSE")
            End If

            ' Maps the combo position to a run-mode name. Any index outside 0 to 3 falls back to
            ' "InternalRun".
            Select Case cboRunReportMode.SelectedIndex
                Case 0
                    PreferencesReportRuntime.SetValue("Report.RunMode.v12", "InternalAutoRun")
                Case 1
                    PreferencesReportRuntime.SetValue("Report.RunMode.v12", "InternalRun")
                Case 2
                    PreferencesReportRuntime.SetValue("Report.RunMode.v12", "ProcessStart")
                Case 3
                    PreferencesReportRuntime.SetValue("Report.RunMode.v12", "ProcessStartAdmin")
                Case Else
                    PreferencesReportRuntime.SetValue("Report.RunMode.v12", "InternalRun")
            End Select

            If UiChkUseCategory.Checked Then
                PreferencesReportRuntime.SetValue("UseCategory", "TRUE")
            Else
                PreferencesReportRuntime.SetValue("UseCategory", "FALSE")
            End If

            Preferences.SetValue("NavBar.Enhanced", chkNavBarEnhanced.Checked.ToString().ToUpper)
            Preferences.SetValue("DetailsTabs.Enhanced", chkDetailTabsEnhanced.Checked.ToString().ToUpper)

            Preferences.SetValue("Products.Enhanced", chkOpportunityEnhanceProductList.Checked.ToString().ToUpper)
            Preferences.SetValue("Products.Enhanced.Label", txtProductName.Text)

            Preferences.SetValue("Opportunity.SeriesSwitch.Increment", IIf(UiChkSeriesMaster.Checked = True, "TRUE", "FALSE"))
            Preferences.SetValue("Opportunity.SeriesSwitch.Documents", IIf(UiChkSeriesMasterDocument.Checked = True, "TRUE", "FALSE"))
            ' Written only when a field is selected. Otherwise the stored increment field is left
            ' as it was.
            If cboFieldsOppOptions.SelectedItem IsNot Nothing Then _
                Preferences.SetValue("SeriesSwitch.Documents.IncrementField", CType(cboFieldsOppOptions.SelectedItem, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).DisplayName)
            Preferences.SetValue("Opportunity.AttachCurrentContact", IIf(UiChkAttachCurrentContact.Checked = True, "TRUE", "FALSE"))

            ' Compares against Unchecked, so an Indeterminate check box also saves TRUE, unlike
            ' the Checked-based switches above.
            Preferences.SetValue("MathFormula.StripNonNumeric", IIf(UiChkMathStripNonNumeric.CheckState <> CheckState.Unchecked, "TRUE", "FALSE"))

            Preferences.SetValue("View.AutoRefresh", IIf(chkAutoRefresh.Checked = True, "TRUE", "FALSE"))
            ' A track-bar value of 0 is stored as 0.5 minutes, which matches the "30 seconds."
            ' label. Any other value is stored as is, so 3 stores 3.
            Preferences.SetValue("View.AutoRefreshMinutes", IIf(uitbarTimerInterval.Value = 0, 0.5, uitbarTimerInterval.Value))

            Preferences.SetValue("ExtendedPickerForm", IIf(UiChkExtendedPickerForm.CheckState <> CheckState.Unchecked, "TRUE", "FALSE"))

            Preferences.SetValue("BigEasyToolbarSwitch", IIf(UiChkBigEasySwitch.CheckState <> CheckState.Unchecked, "TRUE", "FALSE"))

            If uiChkOnlyActiveUsers.Checked = True Then
                Preferences.SetValue("Calendar.OnlyActiveUsers", "TRUE")
            Else
                Preferences.SetValue("Calendar.OnlyActiveUsers", "FALSE")
            End If

            If uiChkRescheduleActivitiesOnTaskList.Checked = True Then
                Preferences.SetValue("TaskList.RescheduleActivitiesWithKeys", "TRUE")
            Else
                Preferences.SetValue("TaskList.RescheduleActivitiesWithKeys", "FALSE")
            End If

            If uiChkAlwaysStartupOnToday.Checked = True Then
                Preferences.SetValue("Calendar.AlwaysStartupOnTodaysDate", "TRUE")
            Else
                Preferences.SetValue("Calendar.AlwaysStartupOnTodaysDate", "FALSE")
            End If

            ' Entity captions are stored exactly as typed, including empty text.
            Preferences.SetValue("ACT.Entity.Contact.Text", txtContactName.Text)
            Preferences.SetValue("ACT.Entity.Group.Text", txtGroupName.Text)
            Preferences.SetValue("ACT.Entity.Company.Text", txtCompanyName.Text)
            Preferences.SetValue("ACT.Entity.Opportunity.Text", txtOpportunityName.Text)
            Preferences.SetValue("ACT.Entity.Task.Text", txtActivityName.Text)
            Preferences.SetValue("ACT.Entity.Calendar.Text", txtCalendarName.Text)
            Preferences.SetValue("ACT.Entity.Dashboard.Text", txtDashboardName.Text)
            Preferences.SetValue("ACT.Entity.Report.Text", txtReportname.Text)
            Preferences.SetValue("ACT.Entity.Search.Text", txtSearchName.Text)

            ' Index 0 gives SINGLE and 1 gives MULTIPLE. Any other index, including -1, gives
            ' DETAILS. cboEditDetails below uses the same mapping.
            If cboEditListViewOpen.SelectedIndex = 0 Then
                Preferences.SetValue("SubEntity.ListView.EditMode", "SINGLE")
            Else
                If cboEditListViewOpen.SelectedIndex = 1 Then
                    Preferences.SetValue("SubEntity.ListView.EditMode", "MULTIPLE")
                Else
                    Preferences.SetValue("SubEntity.ListView.EditMode", "DETAILS")
                End If
            End If

            If cboEditDetails.SelectedIndex = 0 Then
                Preferences.SetValue("SubEntity.DetailsView.EditMode", "SINGLE")
            Else
                If cboEditDetails.SelectedIndex = 1 Then
                    Preferences.SetValue("SubEntity.DetailsView.EditMode", "MULTIPLE")
                Else
                    Preferences.SetValue("SubEntity.DetailsView.EditMode", "DETAILS")
                End If
            End If

            ' The radio buttons are tested in order. If neither of the first two is checked,
            ' "(none)" is stored.
            If radStartupLast.Checked Then
                Preferences.SetValue("StartupRememberView", "Last")
            ElseIf radStartupSelected.Checked Then
                Preferences.SetValue("StartupRememberView", "Selected")
            Else
                Preferences.SetValue("StartupRememberView", "(none)")
            End If
            ' The view name is saved per database and written whatever radio option is chosen.
            Preferences.SetValue("StartupRememberViewName." & HostFramework.CurrentDatabase, cboRememberView.Text)

            ' There is no Case Else, so an index of -1 or above 2 writes nothing and the stored
            ' value stays. The contact combo below falls back to NONE instead.
            Select Case cboAttachCompany.SelectedIndex
                Case 0
                    Preferences.SetValue("AttachCompanyOnNew", "NONE")
                Case 1
                    Preferences.SetValue("AttachCompanyOnNew", "CURRENT")
                Case 2
                    Preferences.SetValue("AttachCompanyOnNew", "ALL")
            End Select

            Select Case cboAttachContact.SelectedIndex
                Case 0
                    Preferences.SetValue("AttachOpportunityContacts", "NONE")
                Case 1
                    Preferences.SetValue("AttachOpportunityContacts", "ATTACHED")
                Case Else
                    Preferences.SetValue("AttachOpportunityContacts", "NONE")
            End Select

            Preferences.SetValue("RenameViewsSwitch", IIf(UiChkbxCustomRenameViews.Checked = True, "TRUE", "FALSE"))
            Preferences.SetValue("EmailButtonSwitch", IIf(UiChkbxEmailButtonSwitch.Checked = True, "TRUE", "FALSE"))
            Preferences.SetValue("PhoneButtonSwitch", IIf(UiChkbxPhoneButtonSwitch.Checked = True, "TRUE", "FALSE"))
            Preferences.SetValue("CanUsersCustomizeColumnCaptions", IIf(UiChkbxCanUsersCustomizeColumnCaptions.Checked = True, "TRUE", "FALSE"))
            Preferences.SetValue("Spelling.AutoCorrect", IIf(UiChkbxSpelling.Checked = True, "TRUE", "FALSE"))

            Preferences.SetValue("Windows8.TouchScroll", IIf(UiChkTouchScroll.Checked = True, "TRUE", "FALSE"))

            ' A math entity type must be selected. Otherwise ToString on Nothing throws, the outer
            ' handler reports it, and nothing after this line is saved.
            Preferences.SaveMathFunctionsDataSet(dsMathFunctions, cboMathEntityType.SelectedItem.ToString)

            ' Converting the index to String stores it as decimal text, for example "2".
            Preferences.SetValue("RadiusDistanceType", CType(cboRadiusDistanceType.SelectedIndex, String))
            ' With no table selected this is Nothing, so reading .Name inside the inner block
            ' throws there. The error is swallowed, so no calculation list is saved but
            ' PreferencesSaved is still raised.
            appSelectedEntity = CType(cboActivityAttachedTo.SelectedItem, Act.Framework.CustomEntities.CustomEntityDescriptor)
            Try
                'Save information for calculations on custom tables
                'Calculate fields up... for custom fields
                appCalculateCustom = String.Empty
                ' Builds the aliases in list order, each followed by ";". Ticking "Activities
                ' Count" and "Activities Duration" gives "Activities Count;Activities Duration;".
                ' If nothing is ticked, the result is empty and the stored list is cleared.
                For appFieldCount = 0 To lstActitityCalcsCustom.Items.Count - 1
                    If lstActitityCalcsCustom.GetItemCheckState(appFieldCount) = Windows.Forms.CheckState.Checked Then appCalculateCustom += CType(lstActitityCalcsCustom.Items(appFieldCount), Act.Framework.CustomEntities.CustomEntityFieldDescriptor).Alias + ";"
                Next
                ' The key uses the table's Name, matching the key
                ' cboActivityAttachedTo_SelectedIndexChanged reads when it ticks items.
                Preferences.SetValue("SubEntity.ActivityFields.ToCalculateUp.Custom." + appSelectedEntity.Name, appCalculateCustom)

                'Calculate fields up... for default fields
                appCalculateDefault = String.Empty
                For appFieldMath = 0 To lstActitityCalcsDefault.Items.Count - 1
                    If lstActitityCalcsDefault.GetItemCheckState(appFieldMath) = Windows.Forms.CheckState.Checked Then appCalculateDefault += CType(lstActitityCalcsDefault.Items(appFieldMath), Act.Framework.CustomEntities.CustomEntityFieldDescriptor).Alias + ";"
                Next
                Preferences.SetValue("SubEntity.ActivityFields.ToCalculateUp.Default." + appSelectedEntity.Name, appCalculateDefault)
            Catch ex As Exception

            End Try

            ' Reached only if every step outside the inner block succeeded.
            RaiseEvent PreferencesSaved()
            Windows.Forms.Cursor.Current = appOldCursor
        Catch ex As Exception
            ' An error stops the save at the failing step. Earlier writes stay, and later settings
            ' are not written.
            LogError.Write(ex, "SavePreferences")
            MessageBox.Show(ex.Message, "Preferences", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the edit-form rules and offers to add the extra tables when at least one rule is
    ''' enabled and the check below returns False.
    ''' </summary>
    Private Sub UpdateDatabaseForEditActivities()

        Try
            Dim appEvent As Boolean = False

            Dim appRow As Object
            ' Rows are read late-bound, so the "Rules" table needs an "isEnabled" column. The loop
            ' stops at the first enabled rule.
            For Each appRow In odsTypesEditForms.Tables("Rules").Rows
                If appRow.Item("isEnabled") = True Then
                    appEvent = True
                    Exit For
                End If
            Next
            If appEvent Then
                ' The one-argument call is used as the check. The six-argument call runs only
                ' after the user answers Yes, which is DialogResult value 6.
                If Not CustomSubEntityRelations.ExtendedCustomTablesInstalled(Me.HostFramework) Then
                    If MessageBox.Show("Enhancing the activity forms is not enabled." + vbCr + vbCr + "Impact needs to add two tables to your database to enable this feature. Adding tables takes 1-2 minutes." + vbCr + vbCr + "Enable this feature now? ", _
                    "Gallanex.UI.Impact.v5", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = 6 Then
                        Try
                            CustomSubEntityRelations.ExtendedCustomTablesInstalled(Me.HostFramework, Nothing, Preferences, Nothing, False, False)
                        Catch ex As Exception
                            ' Failure here is only logged, so SavePreferences carries on with the
                            ' remaining settings.
                            LogError.Write(ex, "ExtendedCustomTablesInstalled")
                        End Try
                    End If
                End If

            End If
        Catch ex As Exception
            LogError.Write(ex, "UpdateDatabaseForEditActivities")
        End Try
       
    End Sub

    ''' <summary>
    ''' Shows a description for the chosen template type, then refills the template list. A type not
    ''' matched below leaves the label empty.
    ''' </summary>
    Private Sub cboTemplateTypes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim appText As String
        Try
            appText = ""
            Select Case CType(CType(sender, ImageComboBoxEdit).EditValue, TemplateType)
                Case TemplateType.Project ''project
                    appText = "Project templates have mutliple tables to track multiple events." + " Designed for specific verticals and easily modified for your industry."
                Case TemplateType.View  ''form
                    appText = "View templates usually have one table tracking events. View templates include one custom table and a single data-entry layout"
                Case TemplateType.Table  ''table
                    appText = "Table templates have one custom table with no data-entry forms."
                Case TemplateType.Repx
                    appText = "Report templates uses for your current database."
                Case TemplateType.Chart
                    appText = "Chart templates uses for your current database."
                Case TemplateType.Pivot
                    appText = "Pivot templates uses for your current database."
                Case TemplateType.Free
                    appText = "Free utilities supplied by Gallanex Computing or other 3rd party vendors."
                Case TemplateType.ThirdParty
                    appText = "Third party add-ons to enhance your Impact Suite experience. Add-ons are supplied by Gallanex Computing or other 3rd party vendors."
            End Select
            lblTemplateTypeDescription.Text = appText
            Me.PopulateTemplates()
        Catch ex As Exception
            LogError.Write(ex, "cboTemplateTypes_SelectedIndexChanged")
        End Try

    End Sub

    Private Sub PopulateTemplates()
        ' The handler is detached while the list is rebuilt and attached again after the Try. It
        ' is therefore attached again even when loading fails.
        RemoveHandler cboTemplateTypes.SelectedIndexChanged, AddressOf Me.cboTemplateTypes_SelectedIndexChanged

        Try
            Dim appFolder As String
            Dim appFolderPlugings As String
            Dim appExtension As String
            Dim appFile As FileInfo

            lstTemplates.Items.Clear()

            ' Template folders are looked up under the Plugins folder beside the executable.
            appFolderPlugings = Application.StartupPath + "\Plugins\Gallanex Computing\"
            appFolder = String.Empty
            appExtension = "*.*"

            ' Each template type selects its subfolder and file extension. If no case matches, the
            ' search runs in the Plugins folder itself.
            Select Case CType(cboTemplateTypes.EditValue, TemplateType)
                Case TemplateType.Project ''project
                    appFolder = "CustomViewTemplates\Projects\"
                    appExtension = "zip"
                Case TemplateType.View  ''form
                    appFolder = "CustomViewTemplates\Views\"
                    appExtension = "zip"
                Case TemplateType.Table  ''table
                    appFolder = "CustomViewTemplates\Tables\"
                    appExtension = "dtb"
                Case TemplateType.Repx
                    appFolder = "CustomViewTemplates\Reportx\"
                    appExtension = "zip"
                Case TemplateType.Chart
                    appFolder = "CustomViewTemplates\Charts\"
                    appExtension = "cht"
                Case TemplateType.Pivot
                    appFolder = "CustomViewTemplates\Pivots\"
                    appExtension = "piv"
                Case TemplateType.Free
                    appFolder = "CustomViewTemplates\Free Addons\"
                    appExtension = "add"
                Case TemplateType.ThirdParty
                    appFolder = "CustomViewTemplates\Third Party\"
                    appExtension = "msi"
            End Select

            ' GetFiles throws if the folder does not exist. The catch logs it and leaves the list
            ' empty.
            For Each appFile In New DirectoryInfo(appFolderPlugings + "\" + appFolder).GetFiles("*." + appExtension)
                ' Each item shows the file name and uses the template type's integer value as its
                ' image index, so all files of one type share an icon.
                lstTemplates.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(appFile.Name, CInt(CType(cboTemplateTypes.EditValue, TemplateType))))
            Next
        Catch ex As Exception
            LogError.Write(ex, "PopulateColumSets")
        End Try
        AddHandler cboTemplateTypes.SelectedIndexChanged, AddressOf Me.cboTemplateTypes_SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Keeps the interval label in step with the track bar.
    ''' </summary>
    Private Sub uitbarTimerInterval_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles uitbarTimerInterval.ValueChanged
        Try
            Me.SetLabelTimerInterval()
        Catch ex As Exception
            LogError.Write(ex, "uitbarTimerInterval_ValueChanged")
        End Try
    End Sub

    ''' <summary>
    ''' A value of 0 is shown as "30 seconds.", matching the 0.5 minutes SavePreferences stores for
    ''' it. Other values are shown as minutes. Errors are ignored.
    ''' </summary>
    Private Sub SetLabelTimerInterval()

        Try
            If uitbarTimerInterval.Value = 0 Then
                lblTimerInterval.Text = "30 seconds."
            Else
                lblTimerInterval.Text = uitbarTimerInterval.Value.ToString + " minutes."
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Turning the option on needs an "ActivityHistory" table, so this creates one or reuses the
    ''' existing one with the user's consent. The preference is written at once, not in
    ''' SavePreferences. The sender is read late-bound and must have a Checked property.
    ''' </summary>
    Private Sub UiChkTrackActivityHistory_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)

        Try
            If sender.checked = True Then
                Dim appCustomEntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor
                appCustomEntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, "ActivityHistory")
                If appCustomEntityDescriptor Is Nothing Then
                    ' The default button is the second one (No), so pressing Enter declines. 6 is
                    ' DialogResult.Yes.
                    If MessageBox.Show("A table named 'ActivityHistory' needs to be created for this option to be turned on." + vbCr + vbCr + "Create the table now?", _
                       "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = 6 Then
                        Dim appOldCursor As Cursor = Cursor.Current
                        Cursor.Current = Cursors.WaitCursor
                        ' A non-Nothing descriptor is taken as success. Nothing means the table
                        ' was not created.
                        appCustomEntityDescriptor = CustomSubEntity.NewSubEntity(HostFramework, "ActivityHistory", "ActivityHistory", CType(12, Act.Framework.CustomEntities.ParentEntity), True, "ActivityHistory table for tracking cleared activities with extened fields", Nothing)
                        Cursor.Current = appOldCursor
                        If Not appCustomEntityDescriptor Is Nothing Then
                            Preferences.SetValue("TrackActivityHistory", "TRUE")
                        Else
                            MessageBox.Show("Could not create a table named 'ActivityHistory'.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Preferences.SetValue("TrackActivityHistory", "FALSE")
                            ' If this method handles the box's CheckedChanged, unchecking it here
                            ' runs the method again, which takes the outer Else and writes FALSE.
                            UiChkTrackActivityHistory.Checked = False
                        End If
                    Else
                        Preferences.SetValue("TrackActivityHistory", "FALSE")
                        UiChkTrackActivityHistory.Checked = False
                    End If
                Else
                    If MessageBox.Show("A table named 'ActivityHistory' already exists in this database." + vbCr + vbCr + "Do you want to use this table?", _
                    "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = 6 Then
                        Preferences.SetValue("TrackActivityHistory", "TRUE")
                    Else
                        Preferences.SetValue("TrackActivityHistory", "FALSE")
                        UiChkTrackActivityHistory.Checked = False
                    End If
                End If
                ' Both tables are requested whenever the box was checked, whatever the user
                ' answered above.
                CustomSubEntityRelations.addRelationTable(Me.HostFramework)
                CustomSubEntityRelations.addExtendedActivityTable(Me.HostFramework)
            Else
                ' Unchecking only writes FALSE. Any existing ActivityHistory table is left in
                ' place.
                Preferences.SetValue("TrackActivityHistory", "FALSE")
            End If
        Catch ex As Exception
            LogError.Write(ex, "UiChkTrackActivityHistory_CheckedChanged")
        End Try

    End Sub

    ''' <summary>
    ''' The sender must be a Button. Any other sender makes the cast throw, and nothing here catches
    ''' it.
    ''' </summary>
    Private Sub Button1333_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        CType(sender, System.Windows.Forms.Button).BackColor = System.Drawing.Color.WhiteSmoke
    End Sub

    Private Sub uiBtnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles uiBtnApply.Click

        ' Saves, then reloads, so the controls show what the stores now hold.
        Me.SavePreferences()
        Me.LoadPreferences()
    End Sub

    Private Sub uiBtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles uiBtnCancel.Click
        ' The caller of ShowDialog receives Cancel. Nothing is saved in this handler.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles uiBtnOK.Click

        ' The caller of ShowDialog receives OK. This handler itself does not call SavePreferences.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

#End Region

End Class
