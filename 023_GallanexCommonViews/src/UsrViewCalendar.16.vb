' Context-menu and toolbar handlers for a calendar user control that re-read selector grids,
' change how the schedule splits into columns, and link the selected appointment's activity to
' contacts, companies, groups or a project. Most handlers end by calling RefreshCalendar so the
' schedule redraws from the updated settings or records. Column layout and enabled-user choices
' are kept outside the control: the layout mode in the PreferencesCVP value
' "Calendar.MultipleColumns", and user rules in an XML file that BaseTeamsCommand writes and
' RefreshFromPopUpMenu can delete. Every attach routine first requires exactly one selected
' appointment and acts only when that appointment's Tag is an Activity. Option Strict Off lets
' several handlers read Tag and sender members late-bound.
Option Strict Off
Imports Janus.Windows.GridEX
Imports DevComponents.DotNetBar
Imports Act.Framework
Imports Act.Shared
Imports Gallanex.Common.Classes
Imports System.Data
Imports Gallanex.Common.DocEngine
Imports Act.UI
Imports Janus.Windows.UI.CommandBars
Imports Janus.Windows.UI.Dock
Imports Gallanex.Common.Reporting
Imports Act.UI.Core
Imports Act.Framework.Activities
Imports Act.Framework.Companies
Imports System.Drawing.Printing
Imports System.IO
Imports Gallanex.Common.Data
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx
Imports System.ComponentModel

Partial Public Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Chooses a reload by the clicked command's Tag. Both sides are upper-cased, so "gridex_types"
    ''' and "GridEX_Types" match the same case. A tag that matches no case does nothing and does not
    ''' redraw.
    ''' </summary>
    Private Sub RefreshFromPopUpMenu(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        Try
            ' A command whose Tag is Nothing throws here and falls through to the log below.
            Select Case e.Command.Tag.ToString().ToUpper()
                Case "GridEX_ColorRules".ToUpper
                    RefreshCalendar()
                ' Rebinds the selector's data before redrawing, so the schedule uses the freshly
                ' loaded list rather than the old binding.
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
                    ' Deletes the saved enabled-user file before rebinding. This drops any
                    ' team-based selection that BaseTeamsCommand stored in that same file.
                    IO.File.Delete(PreferencesCVP.xmlFileNameCalendarAvailUsers)
                    BindAvailUsersCalendar()
                    RefreshCalendar()
                Case "GridEX_Filters".ToUpper
                    RefreshCalendar()
            End Select
        Catch ex As Exception
            LogError.Write(ex, "UsrViewCalendar:mnuSelectorRefresh_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Turns off per-column splitting by storing "FALSE" under the same preference key that
    ''' MakeUniqColumns writes, then redraws.
    ''' </summary>
    Private Sub MakeSingleColumn(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        Try
            PreferencesCVP.SetValue("Calendar.MultipleColumns", "FALSE")
            RefreshCalendar()
        Catch ex As Exception
            LogError.Write(ex, "UsrViewCalendar:mnuMakeSingleColumn_click")
        End Try
    End Sub

    ''' <summary>
    ''' Maps the clicked selector to a column-split mode stored as a string, e.g. the Priorities
    ''' command stores "PRIORITYNAME". An unmatched tag leaves the preference unchanged and skips
    ''' the redraw.
    ''' </summary>
    Private Sub MakeUniqColumns(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        Try
            Select Case e.Command.Tag.ToString().ToUpper()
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
    ''' Enables exactly the users on one team. The team key comes from the late-bound sender.tag.
    ''' With no tag, nothing is changed, saved or redrawn.
    ''' </summary>
    Private Sub BaseTeamsCommand(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        Try
            If Not sender.tag = Nothing Then
                ' Clears every rule first, so users from an earlier team do not stay enabled.
                For Each row As DataRow In odsAvailUsers.Tables("Rules").Rows
                    row("isEnabled") = "FALSE"
                Next

                ' Matches each roster member against every rule row by comparing the ID as a
                ' string. Example: rules keyed A, B and C with a roster of B and C end as FALSE,
                ' TRUE, TRUE. Roster users with no rule row are ignored.
                For Each usr As Act.Framework.Users.User In HostFramework.Teams.GetTeam(sender.tag).Roster
                    For Each row As DataRow In odsAvailUsers.Tables("Rules").Rows
                        If row("Key").ToString = usr.ID.ToString Then
                            row("isEnabled") = "TRUE"
                        End If
                    Next
                Next
                ' Writes the rules with their schema to the same file the refresh handler can
                ' delete, so the team choice persists.
                odsAvailUsers.WriteXml(PreferencesCVP.xmlFileNameCalendarAvailUsers, XmlWriteMode.WriteSchema)
                RefreshCalendar()
            End If
        Catch ex As Exception
            LogError.Write(ex, "BaseTeamsCommand_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Shows or hides the top toolbar strip by flipping its current visibility.
    ''' </summary>
    Private Sub ToggleToolbar()
        TopRebar1.Visible = Not TopRebar1.Visible
    End Sub

    Private Sub TogglePanels()
    End Sub
    ''' <summary>
    ''' Puts every docking panel back into a known layout, then saves that layout and tells the user
    ''' it was reset.
    ''' </summary>
    Private Sub ResetPanelsToDefault()
        Try
            ' Resets the manager first, so the explicit states below are applied on top of the
            ' stored defaults.
            UiPanelManager1.ResetComponentSettings()

            ' The filters panel is the only one this routine closes; every other panel it names is
            ' opened, pinned and docked.
            uiPanelFilters.Closed = True

            uiPanelDateRange.AutoHide = False
            uiPanelTypes.AutoHide = False
            uiPanelPriority.AutoHide = False
            uiPanelUsers.AutoHide = False
            uiPanelResources.AutoHide = False
            uiPanelColorRules.AutoHide = False

            uiPanelDateRange.Closed = False
            uiPanelTypes.Closed = False
            uiPanelPriority.Closed = False
            uiPanelUsers.Closed = False
            uiPanelResources.Closed = False
            uiPanelColorRules.Closed = False

            uiPanelDateRange.DockState = PanelDockState.Docked
            uiPanelTypes.DockState = PanelDockState.Docked
            uiPanelPriority.DockState = PanelDockState.Docked
            uiPanelUsers.DockState = PanelDockState.Docked
            uiPanelResources.DockState = PanelDockState.Docked
            uiPanelColorRules.DockState = PanelDockState.Docked

            uiPanelCalendarSmall.AutoHide = False
            uiPanelCalendarSmall.Closed = False
            uiPanelCalendarSmall.DockState = PanelDockState.Docked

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

            ' Saves under a file name ending in the current schedule view, e.g. ".Day", so the
            ' reset layout is stored for that view only.
            PanelFunctions.PanelSaveLayouts(PreferencesCVP.xmlFileNamePanelLayout & "." & Schedule1.View.ToString, UiPanelManager1)
            MessageBox.Show("The panels and toolbars have been reset to the default positions.", "Gallanex.UI.Impact.v12", MessageBoxButtons.OK)
        Catch ex As Exception
            Common.Utilities.LogError.Write(ex, "ResetPanels")
        End Try
    End Sub

    ''' <summary>
    ''' Replaces or extends the contacts linked to the single selected activity with those picked in
    ''' the contact picker dialog.
    ''' </summary>
    Private Sub AttachToContacts()
        Try
            If Schedule1.SelectedAppointments.Count <> 1 Then
                MessageBox.Show("Please select a single appointment from the schedule.", "I-Calendar", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            Dim contactlist As Act.Framework.Contacts.ContactList = Nothing
            Dim sortCriteria() As Act.Shared.Collections.SortCriteria
            ' Sort keys for the picker list: last name first, then first name, both ascending.
            Dim idxname As Act.Framework.Contacts.ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.LASTNAME", True)
            Dim idxfname As Act.Framework.Contacts.ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.FIRSTNAME", True)

            sortCriteria = New Act.Shared.Collections.SortCriteria() {New Act.Shared.Collections.SortCriteria(idxname, ComponentModel.ListSortDirection.Ascending), New Act.Shared.Collections.SortCriteria(idxfname, ComponentModel.ListSortDirection.Ascending)}
            ' contactlist is passed as Nothing, so the picker opens with no contacts preselected.
            Using dialog As Act.UI.Contacts.ContactPickerDialog = New Act.UI.Contacts.ContactPickerDialog(HostApplication, HostFramework.Contacts.GetContacts(sortCriteria), contactlist)
                dialog.SelectedContactRequired = True
                dialog.Text = "Select " & Preferences.GetValue("ACT.Entity.Contact.Text")

                ' Adds a mode combo to the picker dialog at a fixed position. Index 0 means
                ' replace and index 1 means append, and it defaults to replace.
                Dim cb As New ComboBox
                cb.DropDownStyle = ComboBoxStyle.DropDownList
                cb.Items.Add("Replace " & Preferences.GetValue("ACT.Entity.Contact.Text") & " in selected rows")
                cb.Items.Add("Append " & Preferences.GetValue("ACT.Entity.Contact.Text") & " to selected rows")
                dialog.Controls.Add(cb)
                cb.Location = New Point(341, 92)
                cb.Size = New Size(271, 21)
                cb.SelectedIndex = 0

                ' Because SelectedContactRequired is set, an OK with an empty selection is still
                ' guarded by the message below and changes nothing.
                If dialog.ShowDialog() = DialogResult.OK Then
                    If dialog.SelectedContacts.Count = 0 Then
                        MessageBox.Show("You must select at least one " & Preferences.GetValue("ACT.Entity.Contact.Text") & ".", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        ' Keeps the current cursor so it can be restored after the update.
                        Dim tmpCurrentCursor As Cursor = Cursor.Current
                        Cursor.Current = Cursors.WaitCursor
                        ' If the appointment's Tag is not an Activity, no record changes, but the
                        ' cursor is still restored and the calendar redraws.
                        If TypeOf (Schedule1.SelectedAppointments(0).Tag) Is Activity Then
                            Dim OActivity As Activity = Nothing
                            OActivity = CType(Schedule1.SelectedAppointments(0).Tag, Activity)

                            If OActivity IsNot Nothing Then
                                If cb.SelectedIndex = 0 Then
                                    ' Replace mode empties the link list before adding. Append
                                    ' mode adds the new contacts to whatever is already linked.
                                    OActivity.ActivityContacts.Clear()
                                    For Each contact As Act.Framework.Contacts.Contact In dialog.SelectedContacts
                                        OActivity.ActivityContacts.Add(contact)
                                    Next
                                Else
                                    For Each contact As Act.Framework.Contacts.Contact In dialog.SelectedContacts
                                        OActivity.ActivityContacts.Add(contact)
                                    Next
                                End If
                                ' Saves the changed links. Without Update the change would exist
                                ' only on the in-memory activity.
                                OActivity.Update()
                            End If
                        End If
                        Cursor.Current = tmpCurrentCursor
                        RefreshCalendar()
                    End If
                End If
            End Using
        Catch ex As Exception
            LogError.Write(ex, "AttachToContacts")
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the contact routine, but for companies. It uses a shared selection form that is
    ''' preloaded with the activity's current companies.
    ''' </summary>
    Private Sub AttachToCompanies()
        Try
            If Schedule1.SelectedAppointments.Count <> 1 Then
                MessageBox.Show("Please select a single appointment from the schedule.", "I-Calendar", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' Reads the companies late-bound from Tag before its type is checked. A non-activity
            ' tag without GetCompanies throws here and is logged.
            Dim selectedCompanies As CompanyList = Schedule1.SelectedAppointments.Item(0).Tag.GetCompanies()

            Using frm As New frmSelectGroupCompany(HostFramework, "Companies")
                frm.SelectedCompanies = selectedCompanies
                frm.SelectedEntityType = frmSelectGroupCompany.EntityType.Companies
                Dim cb As New ComboBox
                cb.DropDownStyle = ComboBoxStyle.DropDownList
                cb.Items.Add("Replace " & Preferences.GetValue("ACT.Entity.Company.Text") & " in selected rows")
                cb.Items.Add("Append " & Preferences.GetValue("ACT.Entity.Company.Text") & " to selected rows")
                frm.Controls.Add(cb)
                cb.Location = New Point(95, 2)
                cb.Size = New Size(271, 21)
                cb.SelectedIndex = 0
                If frm.ShowDialog() = DialogResult.OK Then
                    If frm.SelectedCompanies.Count = 0 Then
                        MessageBox.Show("You must select at least one " & Preferences.GetValue("ACT.Entity.Company.Text") & ".", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        Dim tmpCurrentCursor As Cursor = Cursor.Current
                        Cursor.Current = Cursors.WaitCursor
                        If TypeOf (Schedule1.SelectedAppointments(0).Tag) Is Activity Then
                            Dim OActivity As Activity = Nothing
                            OActivity = CType(Schedule1.SelectedAppointments(0).Tag, Activity)

                            If OActivity IsNot Nothing Then
                                ' Replace mode hands the picked list straight to SetCompanies.
                                If cb.SelectedIndex = 0 Then
                                    OActivity.SetCompanies(frm.SelectedCompanies)
                                Else
                                    Dim comCount As Integer = 0
                                    ' Append mode merges both lists into one ID array. Example: 2
                                    ' existing plus 3 picked gives an array of 5 (indices 0 to 4);
                                    ' the existing IDs fill 0 and 1 and the picked IDs fill 2 to
                                    ' 4. The picked count is at least 1 at this point.
                                    comCount = OActivity.GetCompanies.Count + frm.SelectedCompanies.Count
                                    Dim ids(comCount - 1) As Guid
                                    Dim cnt As Integer = 0
                                    For Each company As Company In OActivity.GetCompanies
                                        ids(cnt) = company.ID
                                        cnt = cnt + 1
                                    Next

                                    For Each company As Company In frm.SelectedCompanies
                                        ids(cnt) = company.ID
                                        cnt = cnt + 1
                                    Next

                                    ' Rebuilds a company list from the merged IDs, because
                                    ' SetCompanies takes a list, not an array.
                                    Dim newSelectedCompanies As CompanyList = HostFramework.Companies.GetCompaniesByID(Nothing, ids)
                                    OActivity.SetCompanies(newSelectedCompanies)
                                End If
                                OActivity.Update()
                            End If
                        End If
                        Cursor.Current = tmpCurrentCursor
                        RefreshCalendar()
                    End If
                End If
            End Using

        Catch ex As Exception
            LogError.Write(ex, "AttachToCompanies")
        End Try
    End Sub

    ''' <summary>
    ''' Group version of the company routine. It uses the same append-by-merged-ID logic, but
    ''' through the group lookup and setters.
    ''' </summary>
    Private Sub AttachToGroups()
        Try
            If Schedule1.SelectedAppointments.Count <> 1 Then
                MessageBox.Show("Please select a single appointment from the schedule.", "I-Calendar", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' Reads the current groups late-bound from the appointment's Tag to preselect them in
            ' the form.
            Dim selectedGr As Groups.GroupList = Schedule1.SelectedAppointments.Item(0).Tag.GetGroups

            Dim frm As New frmSelectGroupCompany(HostFramework, "Groups")
            frm.SelectedGroups = selectedGr
            frm.SelectedEntityType = frmSelectGroupCompany.EntityType.Groups
            Dim cb As New ComboBox
            cb.DropDownStyle = ComboBoxStyle.DropDownList
            cb.Items.Add("Replace " & Preferences.GetValue("ACT.Entity.Group.Text") & " in selected rows")
            cb.Items.Add("Append " & Preferences.GetValue("ACT.Entity.Group.Text") & " to selected rows")
            frm.Controls.Add(cb)
            cb.Location = New Point(95, 2)
            cb.Size = New Size(271, 21)
            cb.SelectedIndex = 0
            If frm.ShowDialog() = DialogResult.OK Then
                If frm.SelectedGroups.Count = 0 Then
                    MessageBox.Show("You must select at least one " & Preferences.GetValue("ACT.Entity.Group.Text") & ".", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    Dim tmpCurrentCursor As Cursor = Cursor.Current
                    Cursor.Current = Cursors.WaitCursor
                    If TypeOf (Schedule1.SelectedAppointments(0).Tag) Is Activity Then
                        Dim OActivity As Activity = Nothing
                        OActivity = CType(Schedule1.SelectedAppointments(0).Tag, Activity)

                        If OActivity IsNot Nothing Then
                            If cb.SelectedIndex = 0 Then
                                OActivity.SetGroups(frm.SelectedGroups)
                            Else
                                Dim grCount As Integer = 0
                                ' Sizes the merge array to existing plus picked groups, then fills
                                ' it in that order, exactly as in the company version.
                                grCount = OActivity.GetGroups.Count + frm.SelectedGroups.Count
                                Dim ids(grCount - 1) As Guid
                                Dim cnt As Integer = 0
                                For Each group As Groups.Group In OActivity.GetGroups
                                    ids(cnt) = group.ID
                                    cnt = cnt + 1
                                Next

                                For Each group As Groups.Group In frm.SelectedGroups
                                    ids(cnt) = group.ID
                                    cnt = cnt + 1
                                Next

                                ' Turns the merged IDs back into a group list so SetGroups can
                                ' replace the links with the combined set.
                                Dim newSelectedGroup As Groups.GroupList = HostFramework.Groups.GetGroupsByID(Nothing, ids)
                                OActivity.SetGroups(newSelectedGroup)
                            End If
                            OActivity.Update()
                        End If
                    End If
                    Cursor.Current = tmpCurrentCursor
                    RefreshCalendar()
                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "AttachToGroups")
        End Try
    End Sub

    ''' <summary>
    ''' Removes the selected activity's project relation after a Yes/No confirmation. It needs a
    ''' configured project entity manager.
    ''' </summary>
    Friend Sub AttachToProjectUnattach()
        Try
            If Schedule1.SelectedAppointments.Count <> 1 Then
                MessageBox.Show("Please select a single appointment from the schedule.", "I-Calendar", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' Without a project entity manager, the user is asked to pick a project table and
            ' OpenAbout is opened with an empty argument.
            If EntityManagerProject IsNot Nothing Then
                If TypeOf Schedule1.SelectedAppointments.Item(0).Tag Is Activity Then
                    Dim cur As Activity = CType(Schedule1.SelectedAppointments.Item(0).Tag, Activity)
                    Dim result As Integer = MessageBox.Show("Unattach this activity?", "I-Calendar", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    If result = DialogResult.Yes Then
                        If TypeOf Schedule1.SelectedAppointments.Item(0).Tag Is Activity Then
                            ' Deletes the relation row in Modify mode for this activity. Answering
                            ' No leaves the relation unchanged.
                            CustomSubEntityRelations.DeleteRelationRow(HostFramework, GallanexEnumorators.EntityDataMode.Modify, cur)
                        End If
                    End If
                End If
            Else
                MessageBox.Show("Please select a custom table as your default project table.", "I-Calendar", MessageBoxButtons.OK)
                OpenAbout("")
            End If

            ' Reached on every path except the selection-count exit, so the calendar redraws even
            ' when nothing changed.
            RefreshCalendar()
        Catch ex As Exception
            LogError.Write(ex, "AttachToParent")
        End Try
    End Sub
    ''' <summary>
    ''' Links the selected activity to a project through CustomSubEntityRelations, but only when
    ''' activity tracking is switched on for the current database.
    ''' </summary>
    Friend Sub AttachToProject()
        Try
            If Schedule1.SelectedAppointments.Count <> 1 Then
                MessageBox.Show("Please select a single appointment from the schedule.", "I-Calendar", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' The switch preference key is prefixed with the current database name, and the value
            ' must be exactly "TRUE". Any other value skips the linking but still redraws.
            If Preferences.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch") = "TRUE" Then
                If EntityManagerProject IsNot Nothing Then
                    If TypeOf Schedule1.SelectedAppointments.Item(0).Tag Is Activity Then
                        Dim OActivity As Activity = CType(Schedule1.SelectedAppointments.Item(0).Tag, Activity)
                        ' Passes the host objects, the current data mode, the project entity
                        ' manager and the Group application mode through to the tracking routine.
                        CustomSubEntityRelations.TrackActivityIntoProject(HostApplication, HostFramework, EntityDataMode, OActivity, EntityManagerProject, Preferences, Common.Utilities.GallanexEnumorators.ApplicationMode.Group)
                    End If
                Else
                    MessageBox.Show("Please select a custom table as your default project table.", "I-Calendar", MessageBoxButtons.OK)
                    OpenAbout("")
                End If
            End If
            RefreshCalendar()
        Catch ex As Exception
            LogError.Write(ex, "AttachToParent")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the help page with the system's default handler for the address.
    ''' </summary>
    Private Sub OpenHelp()
        Process.Start("https://www.help-portal.example/Help.aspx")
    End Sub

End Class
