' Partial UserControl code that handles the calendar view's menu and toolbar commands and relates
' the selected schedule appointment to other records. Command handlers read e.Command.Tag,
' uppercase it and compare it with uppercased literals. They then rebind a data source, write a
' Calendar preference or rewrite the odsAvailUsers "Rules" table, and finish by calling
' RefreshCalendar so the schedule is redrawn from that new state. The Attach methods need exactly
' one selected appointment in Schedule1 whose Tag is an Activity. They change the activity's
' links, persist them with Update, and only then refresh. Every routine catches its own exceptions
' and passes them to LogError.Write with a label, so nothing propagates back to the command bar.
#Region " Imports "

Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Data
Imports System.Data.OleDb
Imports System.Drawing
Imports System.Environment
Imports System.IO
Imports System.Windows.Forms
Imports System.Xml.XPath

Imports Janus.Windows.Common
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports Janus.Windows.Schedule
Imports Janus.Windows.UI.Dock
Imports Janus.Windows.UI.StateManagement

Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Shared.Collections
Imports Act.Framework.Users
Imports Act.Framework.Groups
Imports Act.Framework.Projects
Imports Act.Framework.Documents

Imports Act.UI
Imports Act.UI.Contacts

Imports Gallanex.Common.Data
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Classes
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities

#End Region

Partial Public Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl

    '------------------------------------------------------------------------------------------------------------------------
#Region " POPUMENUCOMMANDS - Shared between top rebar and popumenu"
    '------------------------------------------------------------------------------------------------------------------------
    Private Sub RefreshFromPopUpMenu(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        Try
            ' The Tag is uppercased and compared with uppercased literals, so the match ignores
            ' case; "gridex_types" selects the same branch as "GridEX_Types". A tag that matches
            ' no case does nothing, not even a refresh, and a missing Tag throws and is logged by
            ' the Catch.
            Select Case e.Command.Tag.ToString.ToUpper
                Case "GridEX_ColorRules".ToUpper
                    RefreshCalendar()
                ' Each rebind runs before RefreshCalendar, so the redraw uses the freshly bound
                ' data rather than what was loaded earlier.
                Case "Gridex_CalendarEvents".ToUpper
                    BindEventsCalendar()
                    RefreshCalendar()
                Case "GridEX_Resources".ToUpper
                    BindResourcesCalendar()
                    RefreshCalendar()
                Case "GridEX_Types".ToUpper
                    BindTypes()
                    RefreshCalendar()
                Case "GridEX_Priorities".ToUpper
                    BindPriorities()
                    RefreshCalendar()
                Case "GridEX_AvailUsers".ToUpper
                    ' Removes the available-users XML that BaseTeamsCommand writes before
                    ' rebinding. File.Delete does not throw when the file is already absent, so
                    ' repeating this refresh is harmless.
                    IO.File.Delete(PreferencesCVP.xmlFileNameCalendarAvailUsers)
                    BindAvailUsersCalendar()
                    RefreshCalendar()
                Case "GridEX_Filters".ToUpper  'Column filters aready applied on the grid
                    RefreshCalendar()
            End Select
        Catch ex As Exception
            LogError.Write(ex, "UsrViewCalendar:mnuSelectorRefresh_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Writes "FALSE" under the same Calendar.MultipleColumns key that MakeUniqColumns sets to
    ''' RESOURCE, TYPE, PRIORITYNAME or USER, then redraws.
    ''' </summary>
    Private Sub MakeSingleColumn(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        Try
            PreferencesCVP.SetValue("Calendar.MultipleColumns", "FALSE")
            RefreshCalendar()
        Catch ex As Exception
            LogError.Write(ex, "UsrViewCalendar:mnuMakeSingleColumn_click")
        End Try
    End Sub

    Private Sub MakeUniqColumns(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        Try
            ' Maps the command tag to the stored split value. For example, the tag
            ' "GridEX_Priorities" uppercases to "GRIDEX_PRIORITIES" and stores "PRIORITYNAME", not
            ' the tag text. An unmatched tag leaves both the preference and the calendar
            ' unchanged.
            Select Case e.Command.Tag.ToString.ToUpper
                Case "GridEX_Resources".ToUpper
                    PreferencesCVP.SetValue("Calendar.MultipleColumns", "RESOURCE")
                    RefreshCalendar()

                Case "GridEX_Types".ToUpper
                    PreferencesCVP.SetValue("Calendar.MultipleColumns", "TYPE")
                    RefreshCalendar()

                Case "GridEX_Priorities".ToUpper
                    PreferencesCVP.SetValue("Calendar.MultipleColumns", "PRIORITYNAME")
                    RefreshCalendar()
                Case "GridEX_AvailUsers".ToUpper
                    PreferencesCVP.SetValue("Calendar.MultipleColumns", "USER")
                    RefreshCalendar()
            End Select
        Catch ex As Exception
            LogError.Write(ex, "UsrViewCalendar:mnuMakeUniqColumns_click")
        End Try
    End Sub

    ''' <summary>
    ''' The sender's Tag holds the team identifier passed to HostFramework.Teams.GetTeam. Tag is
    ''' read late-bound from an Object, and the call relies on that.
    ''' </summary>
    Private Sub BaseTeamsCommand(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        Try
            'won't do anything for the Professional tier or without a team
            If HostFramework.LicenseManager.ProductTier <> Act.Shared.Licensing.ProductTier.Professional Then
                ' Skips the whole update when the sender carries no tag, so the rules table is not
                ' blanked out by a command with no team attached.
                If Not sender.tag = Nothing Then
                    ''Enable appropriate users in the rules dataset
                    Dim row As DataRow
                    ' Works in two passes: every rule row is first set to "FALSE", then only
                    ' roster members are set back to "TRUE". The result is exactly the team, not
                    ' the team added to the earlier selection. For example, rows for users A, B
                    ' and C with a roster of {B} leave only B enabled.
                    For Each row In odsAvailUsers.Tables("Rules").Rows
                        row.Item("isEnabled") = "FALSE"     ' disable all calendars in the list
                    Next

                    Dim teamUser As User
                    For Each teamUser In HostFramework.Teams.GetTeam(sender.tag).Roster
                        For Each row In odsAvailUsers.Tables("Rules").Rows
                            ' A roster user matches a rule row when the row's Key text equals the
                            ' user ID text. A roster member with no row is ignored, because no row
                            ' is added. Flags are stored as the strings "TRUE" and "FALSE", not as
                            ' Booleans.
                            If row.Item("Key").ToString = teamUser.ID.ToString Then row.Item("isEnabled") = "TRUE"
                        Next
                    Next
                    ' Saves the table with its schema to the same file that the GridEX_AvailUsers
                    ' refresh deletes, so the team selection stays until that refresh runs.
                    odsAvailUsers.WriteXml(PreferencesCVP.xmlFileNameCalendarAvailUsers, XmlWriteMode.WriteSchema)
                    RefreshCalendar()
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "BaseTeamsCommand_Click")
        End Try
    End Sub
#End Region
    '------------------------------------------------------------------------------------------------------------------------
#Region " TOGGLES - Toolbars and Panels"
    '------------------------------------------------------------------------------------------------------------------------

    Private Sub ToggleToolbar()
        ' Flips the top rebar's visibility on each call, so two calls return it to its original
        ' state.
        TopRebar1.Visible = Not TopRebar1.Visible
    End Sub


    Private Sub TogglePanels()
    End Sub

#End Region
    '------------------------------------------------------------------------------------------------------------------------
#Region " PANELS - Panel Functions"
    '------------------------------------------------------------------------------------------------------------------------
    Private Sub ResetPanelsToDefault()
        Try

            ' Clears the panel manager's saved settings first. The explicit assignments below then
            ' override whatever state the reset leaves behind.
            UiPanelManager1.ResetComponentSettings()

            'IMPORTANT: make all panels visible, dock their sides, and establish a specific state for the two QICK panels,
            ' set default auto hide states; this method is executed through the menu so assure everything after reset is predictable
            uiPanelFilters.Closed = True


            'set panel defaults
            uiPanelDateRange.AutoHide = False
            uiPanelTypes.AutoHide = False
            uiPanelPriority.AutoHide = False
            uiPanelUsers.AutoHide = False
            uiPanelResources.AutoHide = False
            uiPanelColorRules.AutoHide = False

            ' For each panel, AutoHide is turned off, then the panel is opened (Closed = False),
            ' then docked, so after a reset every listed panel is fully shown in place rather than
            ' hidden at an edge.
            uiPanelDateRange.Closed = False     'Make visible
            uiPanelTypes.Closed = False
            uiPanelPriority.Closed = False
            uiPanelUsers.Closed = False
            uiPanelResources.Closed = False
            uiPanelColorRules.Closed = False

            uiPanelDateRange.DockState = PanelDockState.Docked   'Docked
            uiPanelTypes.DockState = PanelDockState.Docked
            uiPanelPriority.DockState = PanelDockState.Docked
            uiPanelUsers.DockState = PanelDockState.Docked
            uiPanelResources.DockState = PanelDockState.Docked
            uiPanelColorRules.DockState = PanelDockState.Docked

            ' The small calendar panel gets the same three settings as the side panels.
            uiPanelCalendarSmall.AutoHide = False
            uiPanelCalendarSmall.Closed = False
            uiPanelCalendarSmall.DockState = PanelDockState.Docked

            ' UiPanelGroup3 and the task, notes and day-view panels get the same treatment.
            UiPanelGroup3.AutoHide = False
            uiPanelGridExTasks.AutoHide = False
            uiPanelPowerNotes.AutoHide = False
            uiPanelDayView.AutoHide = False

            UiPanelGroup3.Closed = False
            uiPanelGridExTasks.Closed = False
            uiPanelPowerNotes.Closed = False
            uiPanelDayView.Closed = False

            UiPanelGroup3.DockState = PanelDockState.Docked
            uiPanelGridExTasks.DockState = PanelDockState.Docked
            uiPanelPowerNotes.DockState = PanelDockState.Docked
            uiPanelDayView.DockState = PanelDockState.Docked

            ' The layout file name gets the current Schedule1.View as a suffix, so each schedule
            ' view keeps its own layout. A view whose ToString is "Week" would be saved to the
            ' layout file name followed by ".Week". The confirmation appears only if the save
            ' succeeds.
            Gallanex.Common.GridEx.PanelFunctions.PanelSaveLayouts(PreferencesCVP.xmlFileNamePanelLayout & "." & Schedule1.View.ToString, UiPanelManager1)
            MessageBox.Show("The panels and toolbars have been reset to the default positions.", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK)
        Catch ex As Exception
            LogError.Write(ex, "ResetPanels")
        End Try
    End Sub

#End Region
    '------------------------------------------------------------------------------------------------------------------------
#Region " RELATIONS - Code to relate/unrelate items"
    '------------------------------------------------------------------------------------------------------------------------
    Private Sub AttachToContacts()
        Try
            ' Zero selected appointments and several selected appointments both get the same
            ' message, and nothing is changed.
            If Me.Schedule1.SelectedAppointments.Count <> 1 Then
                MessageBox.Show("Please select a single appointment from the schedule.", "Gallanex.UI.Impact.Calendar.v5", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                Dim preferencesImpact As Preferences_Impact = Nothing
                ' The preferences object is built from the user's Personal folder path, the
                ' workgroup path and the current database. Here it is used only to look up the
                ' display text for the entity, such as the contact label shown in the dialog title
                ' and options.
                preferencesImpact = New Preferences_Impact("" & System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal) & "\\Gallanex Impact V5\Gallanex.UI.Toolkit\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase)

                Dim selectedContacts As ContactList = Nothing

                ' The contacts in the picker are sorted by last name, then by first name, both
                ' ascending.
                Dim lastName As ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.LASTNAME", True)
                Dim firstName As ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.FIRSTNAME", True)
                Dim sortList As SortCriteria() = New SortCriteria() {New SortCriteria(lastName, ListSortDirection.Ascending), New SortCriteria(firstName, ListSortDirection.Ascending)}
                ' The Using block disposes the picker, together with the combo box added to its
                ' Controls, when the block ends.
                Using pickerDialog As ContactPickerDialog = New ContactPickerDialog(CType(HostApplication, ActApplication), HostFramework.Contacts.GetContacts(sortList), selectedContacts)
                    pickerDialog.SelectedContactRequired = True
                    pickerDialog.Text = "Select " & preferencesImpact.GetValue("ACT.Entity.Contact.Text")

                    ' Adds a Replace/Append choice to the picker at fixed coordinates. Index 0
                    ' means replace and index 1 means append, and replace is preselected.
                    Dim optionCB As New ComboBox
                    optionCB.DropDownStyle = ComboBoxStyle.DropDownList
                    optionCB.Items.Add("Replace " & preferencesImpact.GetValue("ACT.Entity.Contact.Text") & " in selected rows")
                    optionCB.Items.Add("Append " & preferencesImpact.GetValue("ACT.Entity.Contact.Text") & " to selected rows")
                    pickerDialog.Controls.Add(optionCB)
                    optionCB.Location = New Point(341, 92)
                    optionCB.Size = New Size(271, 21)
                    optionCB.SelectedIndex = 0


                    If pickerDialog.ShowDialog = DialogResult.OK Then
                        ' Confirming with no contacts selected only shows a message; the activity
                        ' is left untouched and no refresh happens.
                        If pickerDialog.SelectedContacts.Count = 0 Then
                            MessageBox.Show("You must select at least one " & preferencesImpact.GetValue("ACT.Entity.Contact.Text") & ".", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Else
                            ' The current cursor is saved so it can be restored after the update.
                            ' The wait cursor is shown while the activity is written.
                            Dim oldCursor = System.Windows.Forms.Cursor.Current
                            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                            ' Only an Activity tag is changed. Any other tag type skips the update
                            ' but still restores the cursor and refreshes the calendar.
                            If TypeOf Me.Schedule1.SelectedAppointments(0).Tag Is Activity Then
                                Dim selectedActivity As Activity = Nothing
                                selectedActivity = CType(Me.Schedule1.SelectedAppointments(0).Tag, Activity)
                                If (Not selectedActivity Is Nothing) Then
                                    If optionCB.SelectedIndex = 0 Then
                                        ' Replace clears the existing contacts before adding the
                                        ' picked ones; append adds the picked contacts to whatever
                                        ' is already linked.
                                        selectedActivity.ActivityContacts.Clear()
                                        For Each selectedContact As Contact In pickerDialog.SelectedContacts
                                            selectedActivity.ActivityContacts.Add(selectedContact)
                                        Next
                                    Else
                                        For Each selectedContact As Contact In pickerDialog.SelectedContacts
                                            selectedActivity.ActivityContacts.Add(selectedContact)
                                        Next
                                    End If
                                    ' Update persists the changed contact links before
                                    ' RefreshCalendar redraws the schedule.
                                    selectedActivity.Update()
                                End If

                            End If
                            System.Windows.Forms.Cursor.Current = oldCursor
                            RefreshCalendar()
                        End If
                    End If
                End Using
            End If
        Catch ex As Exception
            LogError.Write(ex, "AttachToContacts")
        End Try
    End Sub

    Private Sub AttachToCompanies()
        Try
            If Me.Schedule1.SelectedAppointments.Count <> 1 Then
                MessageBox.Show("Please select a single appointment from the schedule.", "Gallanex.UI.Impact.Calendar.v5", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                Dim preferencesImpact As Preferences_Impact = Nothing
                preferencesImpact = New Preferences_Impact("" & System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal) & "\\Gallanex Impact V5\Gallanex.UI.Toolkit\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase)
                ' GetCompanies is called late-bound on the Tag before the Activity type check
                ' below. The appointment's current companies are preselected in the dialog.
                Dim selectedCompanies As CompanyList = CType(Me.Schedule1.SelectedAppointments(0).Tag.GetCompanies, CompanyList)
                Using frmSelectContactGroupCompany As frmSelectGroupCompany = New frmSelectGroupCompany(HostFramework, "Companies")
                    frmSelectContactGroupCompany.SelectedCompanies = selectedCompanies
                    frmSelectContactGroupCompany.SelectedEntityType = frmSelectGroupCompany.EntityType.Companies

                    Dim optionCB As New ComboBox
                    optionCB.DropDownStyle = ComboBoxStyle.DropDownList
                    optionCB.Items.Add("Replace " & preferencesImpact.GetValue("ACT.Entity.Company.Text") & " in selected rows")
                    optionCB.Items.Add("Append " & preferencesImpact.GetValue("ACT.Entity.Company.Text") & " to selected rows")
                    frmSelectContactGroupCompany.Controls.Add(optionCB)
                    optionCB.Location = New Point(95, 2)
                    optionCB.Size = New Size(271, 21)
                    optionCB.SelectedIndex = 0

                    If frmSelectContactGroupCompany.ShowDialog = DialogResult.OK Then
                        If frmSelectContactGroupCompany.SelectedCompanies.Count = 0 Then
                            MessageBox.Show("You must select at least one " & preferencesImpact.GetValue("ACT.Entity.Company.Text") & ".", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Else
                            Dim oldCursor = System.Windows.Forms.Cursor.Current
                            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                            If TypeOf Me.Schedule1.SelectedAppointments(0).Tag Is Activity Then
                                Dim selectedActivity As Activity = Nothing
                                selectedActivity = CType(Me.Schedule1.SelectedAppointments(0).Tag, Activity)
                                If (Not selectedActivity Is Nothing) Then
                                    If optionCB.SelectedIndex = 0 Then
                                        ' Replace hands the dialog's selection straight to
                                        ' SetCompanies, so any company not picked is unlinked.
                                        selectedActivity.SetCompanies(frmSelectContactGroupCompany.SelectedCompanies)
                                    Else
                                        ' Append builds one Guid array, existing companies first
                                        ' and then the new ones, because SetCompanies takes a
                                        ' complete list. For example, 2 linked and 3 picked gives
                                        ' a length of 5, filled at indices 0–1 and then 2–4.
                                        Dim companiesCount As Integer = 0
                                        companiesCount = selectedActivity.GetCompanies.Count + frmSelectContactGroupCompany.SelectedCompanies.Count
                                        ' A Visual Basic array declaration gives the upper bound,
                                        ' so count − 1 yields exactly companiesCount slots.
                                        Dim companiesList(companiesCount - 1) As Guid
                                        Dim index As Integer = 0
                                        For Each selectedCompany As Company In selectedActivity.GetCompanies
                                            companiesList(index) = selectedCompany.ID
                                            index += 1
                                        Next
                                        For Each selectedCompany As Company In frmSelectContactGroupCompany.SelectedCompanies
                                            companiesList(index) = selectedCompany.ID
                                            index += 1
                                        Next

                                        ' The combined IDs are turned back into a CompanyList, and
                                        ' that list replaces the activity's companies in one
                                        ' SetCompanies call.
                                        Dim selectedCompanies1 As CompanyList = HostFramework.Companies.GetCompaniesByID(Nothing, companiesList)
                                        selectedActivity.SetCompanies(selectedCompanies1)
                                    End If
                                    selectedActivity.Update()
                                End If
                            End If
                            System.Windows.Forms.Cursor.Current = oldCursor
                            RefreshCalendar()
                        End If
                    End If
                End Using
            End If
        Catch ex As Exception
            LogError.Write(ex, "AttachToCompanies")
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors AttachToCompanies but for groups. It uses the same dialog class in Groups mode, and
    ''' the current groups are read late-bound from the Tag.
    ''' </summary>
    Private Sub AttachToGroups()
        Try
            If Me.Schedule1.SelectedAppointments.Count <> 1 Then
                MessageBox.Show("Please select a single appointment from the schedule.", "Gallanex.UI.Impact.Calendar.v5", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                Dim preferencesImpact As Preferences_Impact = Nothing
                preferencesImpact = New Preferences_Impact("" & System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal) & "\\Gallanex Impact V5\Gallanex.UI.Toolkit\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase)
                ' GetGroups is called late-bound on the Tag before the Activity type check, and
                ' its result preselects the current groups in the dialog.
                Dim selectedGroups As GroupList = CType(Me.Schedule1.SelectedAppointments(0).Tag.GetGroups, GroupList)
                Dim frmSelectContactGroupCompany As frmSelectGroupCompany = New frmSelectGroupCompany(HostFramework, "Groups")
                frmSelectContactGroupCompany.SelectedGroups = selectedGroups
                frmSelectContactGroupCompany.SelectedEntityType = frmSelectGroupCompany.EntityType.Groups

                Dim optionCB As New ComboBox
                optionCB.DropDownStyle = ComboBoxStyle.DropDownList
                optionCB.Items.Add("Replace " & preferencesImpact.GetValue("ACT.Entity.Group.Text") & " in selected rows")
                optionCB.Items.Add("Append " & preferencesImpact.GetValue("ACT.Entity.Group.Text") & " to selected rows")
                frmSelectContactGroupCompany.Controls.Add(optionCB)
                optionCB.Location = New Point(95, 2)
                optionCB.Size = New Size(271, 21)
                optionCB.SelectedIndex = 0

                If frmSelectContactGroupCompany.ShowDialog = DialogResult.OK Then
                    If frmSelectContactGroupCompany.SelectedGroups.Count = 0 Then
                        MessageBox.Show("You must select at least one " & preferencesImpact.GetValue("ACT.Entity.Group.Text") & ".", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        Dim oldCursor = System.Windows.Forms.Cursor.Current
                        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                        If TypeOf Me.Schedule1.SelectedAppointments(0).Tag Is Activity Then
                            Dim selectedActivity As Activity = Nothing

                            selectedActivity = CType(Me.Schedule1.SelectedAppointments(0).Tag, Activity)
                            If (Not selectedActivity Is Nothing) Then
                                If optionCB.SelectedIndex = 0 Then
                                    ' Replace passes the dialog's selection straight to SetGroups,
                                    ' so any group not picked is unlinked.
                                    selectedActivity.SetGroups(frmSelectContactGroupCompany.SelectedGroups)
                                Else
                                    Dim entityList As Integer = 0
                                    ' The array length is the existing group count plus the picked
                                    ' count. For example, 1 linked and 2 picked gives indices 0–2,
                                    ' with the existing group at 0.
                                    entityList = selectedActivity.GetGroups.Count + frmSelectContactGroupCompany.SelectedGroups.Count
                                    Dim groupsList(entityList - 1) As Guid
                                    Dim index As Integer = 0
                                    For Each selectedGroup As Group In selectedActivity.GetGroups
                                        groupsList(index) = selectedGroup.ID
                                        index += 1
                                    Next
                                    For Each selectedGroup As Group In frmSelectContactGroupCompany.SelectedGroups
                                        groupsList(index) = selectedGroup.ID
                                        index += 1
                                    Next

                                    ' The IDs are resolved into a GroupList, and that list
                                    ' replaces the activity's groups through SetGroups.
                                    Dim selectedGroups1 As GroupList = HostFramework.Groups.GetGroupsByID(Nothing, groupsList)
                                    selectedActivity.SetGroups(selectedGroups1)
                                End If
                                selectedActivity.Update()
                            End If
                        End If
                        System.Windows.Forms.Cursor.Current = oldCursor
                        RefreshCalendar()
                    End If
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "AttachToGroups")
        End Try
    End Sub

    ''' <summary>
    ''' Removes the relation between the selected activity and its project record after a Yes/No
    ''' confirmation. The removal goes through CustomSubEntityRelations in Calendar mode, and it
    ''' needs EntityManagerProject to be set.
    ''' </summary>
    Friend Sub AttachToProjectUnattach()
        Try
            If Me.Schedule1.SelectedAppointments.Count <> 1 Then
                MessageBox.Show("Please select a single appointment from the schedule.", "Gallanex.UI.Impact.Calendar.v5", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ' With no project entity manager, the relation is not touched; the user is told to
                ' choose a project table and the about screen opens.
                If Not (EntityManagerProject Is Nothing) Then
                    If TypeOf Me.Schedule1.SelectedAppointments(0).Tag Is Activity Then
                        Dim selactivity As Activity = CType(Me.Schedule1.SelectedAppointments(0).Tag, Activity)
                        ' Answering No leaves the relation in place, but the calendar is still
                        ' refreshed below.
                        If MessageBox.Show("Unattach this activity?", "Gallanex.UI.Impact.Calendar.v5", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                            If TypeOf Me.Schedule1.SelectedAppointments(0).Tag Is Activity Then
                                ' Deletes the relation row that links this activity to its custom
                                ' project entity, passing HostFramework and the Calendar data
                                ' mode.
                                CustomSubEntityRelations.DeleteRelationRow(HostFramework, Utilities.GallanexEnumorators.EntityDataMode.Calendar, selactivity)
                            End If
                        End If
                    End If
                Else
                    MessageBox.Show("Please select a custom table as your default project table.", "Impact - Calendar View Plus", MessageBoxButtons.OK)
                    OpenAbout("")
                End If
                ' Runs on every single-selection path: after an unattach, after a No answer and
                ' after the missing-table message.
                RefreshCalendar()
            End If
        Catch ex As Exception
            ' The log label here is "AttachToParent", not the method's name, which matters when
            ' searching the log.
            LogError.Write(ex, "AttachToParent")
        End Try
    End Sub

#End Region

End Class
