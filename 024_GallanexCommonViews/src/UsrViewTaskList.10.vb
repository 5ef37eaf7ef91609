' Handles the task list's menu and toolbar commands: it toggles grid and panel display options,
' rebuilds the schedule dropdown from the framework's activity types, sets which menu items are
' enabled for the current grid selection, and starts creating, editing or bulk-changing
' activities. Opening the schedule dropdown calls SetMenuConditions, which clears and rebuilds its
' commands and wires their click handlers to mnuACT_ScheduleCustom_Click or
' mnuACT_ScheduleMultiple_Click. Each scheduling path picks an activity type and an edit style,
' calls NewActivity, then RefreshTaskList. Bulk changes suspend framework activity notifications
' and resume them in a Finally block. Display switches are saved in PreferencesTLP as the strings
' "TRUE" and "FALSE".
Imports System.IO
Imports Act.Framework.Activities
Imports Act.Framework.MutableEntities.Validation
Imports Act.Framework.Profiles
Imports Act.Framework.CalendarDelegates
Imports Gallanex.Common.Classes
Imports Gallanex.Common.CustomEntities
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.CustomFonts
Imports Gallanex.Common.Utilities.DataHelper
Imports Janus.Windows.UI.CommandBars
Imports Janus.Windows.TaskList.Plus
Imports System.Data.OleDb
Imports Janus.Windows.Calendar
Imports Gallanex.Common.Utilities.Strings

Partial Public Class UsrViewTaskList
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' Shows or hides the group-by box above the activity grid; any exception is logged and not
    ''' rethrown.
    ''' </summary>
    Private Sub mnuHeader_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuHeader.Click
        Try
            usrGridEXActivities.GridExActivities.GroupByBoxVisible = Not usrGridEXActivities.GridExActivities.GroupByBoxVisible
        Catch ex As Exception
            LogError.Write(ex, "UsrTasksGridEx:mnuHeader_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Acts on groups in table view and on cards in any other view, so one menu item works in both
    ''' layouts.
    ''' </summary>
    Private Sub mnuExpand_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuExpand.Click
        If Me.usrGridEXActivities.GridExActivities.View = Janus.Windows.GridEX.View.TableView Then
            Me.usrGridEXActivities.GridExActivities.ExpandGroups()
        Else
            Me.usrGridEXActivities.GridExActivities.ExpandCards()
        End If
    End Sub

    ''' <summary>
    ''' Mirrors mnuExpand_Click: collapses groups in table view and cards in any other view.
    ''' </summary>
    Private Sub mnuCollapse_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuCollapse.Click
        If Me.usrGridEXActivities.GridExActivities.View = Janus.Windows.GridEX.View.TableView Then
            Me.usrGridEXActivities.GridExActivities.CollapseGroups()
        Else
            Me.usrGridEXActivities.GridExActivities.CollapseCards()
        End If
    End Sub

    ''' <summary>
    ''' Restores the panel layout saved for the current EntityViewMode. If the layout file does not
    ''' exist, nothing is reset and no message is shown.
    ''' </summary>
    Private Sub mnuResetPanels_click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuResetPanels.Click

        If File.Exists(xmlFileNamePanelLayoutFactory(EntityViewMode.ToString)) = True Then
            ' if it does obviously load panels
            PanelLoadLayouts(xmlFileNamePanelLayoutFactory(EntityViewMode.ToString), UiPanelManager1)
            Dim result As String = MessageBox.Show("The panels at the bottom of the list have been reset to the default positions.", AppNameExtended, MessageBoxButtons.OK)
        End If

    End Sub

    Friend Sub mnuHelp_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuHelp.Click
        OpenHelp()
    End Sub

    Friend Sub mnuAbout_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuAbout.Click

    End Sub

    ''' <summary>
    ''' Rebuilds the schedule dropdown and sets menu text and enabled states from the current grid
    ''' selection, view and preferences. It runs whenever tbACT_Schedule pops up and after the
    ''' card/table style is switched, so its labels always describe the state at that moment.
    ''' </summary>
    Friend Sub SetMenuConditions()

        Try
            ' Clearing first makes the rebuild start from an empty list, so repeated popups do not
            ' add the activity types again.
            tbACT_Schedule.Commands.Clear()
            tbACT_Schedule.Commands.Add(mnuACT_Schedule_Series)

            Dim c1 As UICommand = New UICommand         ' add a separator
            c1.CommandType = Janus.Windows.UI.CommandBars.CommandType.SeparatorInstance
            tbACT_Schedule.Commands.Add(c1)

            ' now add the activity types
            Dim activityTypes() As ActivityType = HostFramework.Activities.GetActivityTypes(True)
            ' Ensures only one separator is inserted, placed just before the first custom type met
            ' in the loop. For example, types Call, Meeting, To-do, CustomA, CustomB give: Series,
            ' separator, Call, Meeting, To-do, separator, CustomA, CustomB, separator, Multiple
            ' Activities.
            Dim CustomSeparatorAdded As Boolean = False
            For Each userType As ActivityType In activityTypes
                Dim u As New UICommand
                u.Text = userType.Name
                ' mnuACT_ScheduleCustom_Click reads this TagString back and looks the activity
                ' type up by this name.
                u.TagString = userType.Name ' fills with defined type name
                ' A new GUID gives each command a unique key, even when two types share a display
                ' name.
                u.Key = Guid.NewGuid.ToString
                u.Image = userType.Image
                If CustomSeparatorAdded = False And userType.IsCustom = True Then
                    CustomSeparatorAdded = True
                    Dim c2 As UICommand = New UICommand         ' add a separator
                    c2.CommandType = Janus.Windows.UI.CommandBars.CommandType.SeparatorInstance
                    tbACT_Schedule.Commands.Add(c2)
                End If
                tbACT_Schedule.Commands.Add(u)
                ' Every generated type command shares one handler; the clicked command's TagString
                ' tells the handler which type was chosen.
                AddHandler u.Click, AddressOf Me.mnuACT_ScheduleCustom_Click
            Next

            Dim c As UICommand = New UICommand         ' add a separator
            c.CommandType = Janus.Windows.UI.CommandBars.CommandType.SeparatorInstance
            tbACT_Schedule.Commands.Add(c)

            Dim d As New UICommand
            d.Text = "Multiple Activities..."
            d.TagString = "Multiple Activities..." ' fills with defined type name
            d.Key = Guid.NewGuid.ToString
            tbACT_Schedule.Commands.Add(d)
            AddHandler d.Click, AddressOf Me.mnuACT_ScheduleMultiple_Click


            ' No selection disables the activity actions. One selected row and several selected
            ' rows enable the same items, and every branch sets the same Clear/Delete captions.
            Select Case Me.usrGridEXActivities.GridExActivities.SelectedItems.Count
                Case 0
                    mnuClose.Text = "Clear"
                    mnuClose.ToolTipText = "Clear"
                    mnuErase.Text = "Delete"
                    mnuErase.ToolTipText = "Delete"
                    mnuClose.Enabled = Janus.Windows.UI.InheritableBoolean.False
                    mnuErase.Enabled = Janus.Windows.UI.InheritableBoolean.False
                    mnuACT_Goto_contact.Enabled = Janus.Windows.UI.InheritableBoolean.False
                    mnuACT_ViewDetails.Enabled = Janus.Windows.UI.InheritableBoolean.False
                    mnuACT_Send_activity_email.Enabled = Janus.Windows.UI.InheritableBoolean.False
                    mnuACT_Reschedule.Enabled = Janus.Windows.UI.InheritableBoolean.False
                    mnuACT_ReAssignUser.Enabled = Janus.Windows.UI.InheritableBoolean.False
                Case 1
                    mnuClose.Text = "Clear"
                    mnuClose.ToolTipText = "Clear"
                    mnuErase.Text = "Delete"
                    mnuErase.ToolTipText = "Delete"
                    mnuClose.Enabled = Janus.Windows.UI.InheritableBoolean.True
                    mnuErase.Enabled = Janus.Windows.UI.InheritableBoolean.True
                    mnuACT_Goto_contact.Enabled = Janus.Windows.UI.InheritableBoolean.True
                    mnuACT_ViewDetails.Enabled = Janus.Windows.UI.InheritableBoolean.True
                    mnuACT_Send_activity_email.Enabled = Janus.Windows.UI.InheritableBoolean.True
                    mnuACT_Reschedule.Enabled = Janus.Windows.UI.InheritableBoolean.True
                    mnuACT_ReAssignUser.Enabled = Janus.Windows.UI.InheritableBoolean.True
                Case Else
                    mnuClose.Text = "Clear"
                    mnuClose.ToolTipText = "Clear"
                    mnuErase.Text = "Delete"
                    mnuErase.ToolTipText = "Delete"
                    mnuClose.Enabled = Janus.Windows.UI.InheritableBoolean.True
                    mnuErase.Enabled = Janus.Windows.UI.InheritableBoolean.True
                    mnuACT_Goto_contact.Enabled = Janus.Windows.UI.InheritableBoolean.True
                    mnuACT_ViewDetails.Enabled = Janus.Windows.UI.InheritableBoolean.True
                    mnuACT_Send_activity_email.Enabled = Janus.Windows.UI.InheritableBoolean.True
                    mnuACT_Reschedule.Enabled = Janus.Windows.UI.InheritableBoolean.True
                    mnuACT_ReAssignUser.Enabled = Janus.Windows.UI.InheritableBoolean.True
            End Select
            ' Open Parent is enabled only when a project entity manager exists and the first
            ' selected activity is attached to that project.
            If Me.usrGridEXActivities.GridExActivities.SelectedItems.Count = 0 Then
                mnuOpenParent.Enabled = Janus.Windows.UI.InheritableBoolean.False
            Else
                Try
                    If EntityManagerProject Is Nothing = False Then
                        Dim activity As Activity = Nothing
                        ' Only the first selected row is checked, even when several rows are
                        ' selected. If its activity is Nothing, mnuOpenParent keeps whatever
                        ' enabled state it had before.
                        activity = Me.usrGridEXActivities.GridExActivities.SelectedItems(0).GetRow.DataRow.Item("ACTActivity")
                        If activity Is Nothing = False Then
                            If CustomSubEntityRelations.isActivityAttachedToProject(HostFramework, EntityDataMode, activity, EntityManagerProject) = True Then
                                mnuOpenParent.Enabled = Janus.Windows.UI.InheritableBoolean.True
                            Else
                                mnuOpenParent.Enabled = Janus.Windows.UI.InheritableBoolean.False
                            End If
                        End If
                        ' The captions use the managed entity's name in proper case, so the menu
                        ' reads "Open <entity>" and "<entity>...".
                        mnuOpenParent.Text = "Open " & ProperCase(EntityManagerProject.ManagedEntity.Name)
                        mnuAttachToProject.Text = ProperCase(EntityManagerProject.ManagedEntity.Name) & "..."
                    Else
                        mnuOpenParent.Enabled = Janus.Windows.UI.InheritableBoolean.False
                    End If

                Catch ex As Exception
                    LogError.Write(ex, "mnuOpenParent.Enabled")
                End Try


            End If

            ' The caption names the view the click will switch to, not the current one.
            If Me.usrGridEXActivities.GridExActivities.View = Janus.Windows.GridEX.View.CardView Then
                mnuACT_viewCardStyle.Text = "Table Style"
            Else
                mnuACT_viewCardStyle.Text = "Card Style"
            End If

            ' Only the exact stored string "TRUE" counts as visible; any other value, including a
            ' missing one, offers "Show Toolbar".
            If PreferencesTLP.GetValue("Toolbar.Visible") = "TRUE" Then

                mnuACT_viewToolbar.Text = "Hide Toolbar"

            Else

                mnuACT_viewToolbar.Text = "Show Toolbar"

            End If


            ' AutoHide True means the filter panel group is collapsed, so the caption offers to
            ' show it.
            If UiPanelGroup2.AutoHide = True Then

                mnuACT_viewFilterPanel.Text = "Show Filter Panels"

            Else

                mnuACT_viewFilterPanel.Text = "Hide Filter Panels"

            End If

        Catch ex As Exception
            LogError.Write(ex, "SetMenuConditions")
        End Try

    End Sub

    ''' <summary>
    ''' Flips between card and table view, then calls SetMenuConditions so the caption of this same
    ''' item updates.
    ''' </summary>
    Private Sub mnuACT_viewCardStyle_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuACT_viewCardStyle.Click
        If Me.usrGridEXActivities.GridExActivities.View = Janus.Windows.GridEX.View.CardView Then
            Me.usrGridEXActivities.GridExActivities.View = Janus.Windows.GridEX.View.TableView
        Else
            Me.usrGridEXActivities.GridExActivities.View = Janus.Windows.GridEX.View.CardView
        End If
        SetMenuConditions()
    End Sub

    ''' <summary>
    ''' The new visibility is the opposite of the stored preference. For example, a stored "FALSE"
    ''' gives tbVisible = True, so the toolbar is shown and "TRUE" is saved. A missing or unexpected
    ''' value also shows the toolbar.
    ''' </summary>
    Private Sub mnuACT_viewToolbar_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuACT_viewToolbar.Click
        Try
            Dim tbVisible As Boolean = PreferencesTLP.GetValue("Toolbar.Visible") <> "TRUE"
            uiTaskListToolbarExtended.Visible = tbVisible
            PreferencesTLP.SetValue("Toolbar.Visible", If(tbVisible, "TRUE", "FALSE"))
        Catch ex As Exception
            LogError.Write(ex, "mnuACT_viewToolbar_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Toggling AutoHide collapses or restores the filter panels. SetMenuConditions sets the
    ''' matching caption the next time it runs.
    ''' </summary>
    Private Sub mnuACT_viewFilterPanel_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuACT_viewFilterPanel.Click
        UiPanelGroup2.AutoHide = Not UiPanelGroup2.AutoHide
    End Sub

    ''' <summary>
    ''' The grid's current AllowEdit value decides the direction of the switch. Gridex_AllowEdit
    ''' applies the new mode, both edit-mode commands switch between images 83 (on) and 84 (off),
    ''' and the choice is saved under "EditSwitch".
    ''' </summary>
    Private Sub ToggleEditMode()
        If Me.usrGridEXActivities.GridExActivities.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.False Then
            Gridex_AllowEdit("TRUE")
            mnuACT_editMode.ImageIndex = 83
            mnuModes.ImageIndex = 83
            PreferencesTLP.SetValue("EditSwitch", "TRUE")
        Else
            Gridex_AllowEdit("FALSE")
            mnuACT_editMode.ImageIndex = 84
            mnuModes.ImageIndex = 84
            PreferencesTLP.SetValue("EditSwitch", "FALSE")
        End If
    End Sub

    Private Sub mnuACT_editMode_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuModes.Click, mnuACT_editMode.Click

    End Sub

    ''' <summary>
    ''' The stored "TagModeSwitch" value decides the direction, and only the exact value "FALSE"
    ''' turns tag mode on. Turning it on also lets the grid delete rows and shows PanelTagMode;
    ''' images 85 (on) and 86 (off) show the state.
    ''' </summary>
    Private Sub ToggleTagMode()
        If PreferencesTLP.GetValue("TagModeSwitch") = "FALSE" Then
            Me.usrGridEXActivities.GridExActivities.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.True
            PanelTagMode.Visible = True
            mnuACT_TagMode.ImageIndex = 85
            mnuACT_TagMode.ToolTipText = "Turn Tag Mode OFF"
            PreferencesTLP.SetValue("TagModeSwitch", "TRUE")
        Else
            Me.usrGridEXActivities.GridExActivities.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.False
            PanelTagMode.Visible = False
            mnuACT_TagMode.ImageIndex = 86
            mnuACT_TagMode.ToolTipText = "Turn Tag Mode ON"
            PreferencesTLP.SetValue("TagModeSwitch", "FALSE")
        End If

    End Sub

    Private Sub mnuACT_TagMode_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuACT_TagMode.Click

    End Sub

    ''' <summary>
    ''' The dropdown is rebuilt each time it opens, so new activity types and the current selection
    ''' state are picked up.
    ''' </summary>
    Private Sub tbACT_Schedule_Popup(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles tbACT_Schedule.Popup
        SetMenuConditions()
    End Sub

    ''' <summary>
    ''' Starts an activity series dated today through the host UI. Nothing happens when there is no
    ''' host application.
    ''' </summary>
    Friend Sub mnuACT_Schedule_Series_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuACT_Schedule_Series.Click
        If HostApplication IsNot Nothing Then
            HostApplication.UIActivityManager.ScheduleActivitySeries(Now.Date)
        End If
    End Sub

    ''' <summary>
    ''' Handles clicks on the activity-type commands generated in SetMenuConditions. The context
    ''' menu is closed first so it does not stay open over the activity dialog.
    ''' </summary>
    Private Sub mnuACT_ScheduleCustom_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        ContextMenuACT.Close()
        Try
            Dim grantor As CalendarDelegateGrantor = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(HostFramework.Contacts.GetMyRecord.ID)

            Dim type As ActivityType = Nothing
            ' sender is typed as Object, so TagString is resolved late-bound. When there is no
            ' tag, or no type has that name, Meeting is used instead.
            If (sender.TagString Is Nothing) = False Then type = HostFramework.Activities.GetActivityType(sender.TagString)
            If type Is Nothing = True Then type = HostFramework.Activities.GetActivityType(ActivityTypeId.Meeting)

            ' The edit style comes from the per-type settings in odsTypesEditForms. In
            ' CustomEntity or Contacts view it is forced to ExtendedEdit. Holding Ctrl+Alt wins
            ' over both because it is checked last.
            Dim style As Activities.EditStyle = Activities.GetEditStyle(odsTypesEditForms, type.Name)
            If Me.EntityViewMode = GallanexEnumorators.EntityViewMode.CustomEntity Or Me.EntityViewMode = GallanexEnumorators.EntityViewMode.Contacts Then
                style = Activities.EditStyle.ExtendedEdit
            End If

            If My.Computer.Keyboard.CtrlKeyDown = True And My.Computer.Keyboard.AltKeyDown = True Then style = Activities.EditStyle.FullEdit

            ' EntityTabMode the equivilent of the old companytabmode
            If Me.EntityViewMode = GallanexEnumorators.EntityViewMode.Companies Then
                ' In Companies view the tab mode decides the target. The company, group and
                ' opportunity tabs use the host's own schedulers for the current record, and only
                ' the Activities tab uses NewActivity. Any other tab mode schedules nothing, but
                ' the list is still refreshed.
                Select Case EntityTabMode
                    Case GallanexEnumorators.EntityTabMode.Contacts
                        HostApplication.UIActivityManager.ScheduleNewActivityForCompany(type, HostApplication.ApplicationState.CurrentCompany)
                    Case GallanexEnumorators.EntityTabMode.Activities
                        NewActivity(HostApplication, HostFramework, EntityDataMode, type, style, EntityManagerExtended, EntityManagerRelation)
                    Case GallanexEnumorators.EntityTabMode.Membership
                        HostApplication.UIActivityManager.ScheduleNewActivityForGroup(type, HostApplication.ApplicationState.CurrentGroup)
                    Case GallanexEnumorators.EntityTabMode.Opportunities
                        HostApplication.UIActivityManager.ScheduleNewActivityFromOpportunity(type, HostApplication.ApplicationState.CurrentOpportunity)
                End Select
            Else
                NewActivity(HostApplication, HostFramework, EntityDataMode, type, style, EntityManagerExtended, EntityManagerRelation)
            End If
            RefreshTaskList()

        Catch ex As Exception
            LogError.Write(ex, "mnuACT_ScheduleCustom_Click")

        End Try

    End Sub

    ''' <summary>
    ''' The host application handlers are removed while the modal multiple-activities dialog is open
    ''' and added back after it closes, before the list is refreshed once.
    ''' </summary>
    Private Sub mnuACT_ScheduleMultiple_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        ContextMenuACT.Close()

        Try
            RemoveHostAppplicationHandlers()

            Dim frmMultiple As New frmActivitesMultiple(HostApplication, HostFramework)
            frmMultiple.ShowDialog()
            frmMultiple.Dispose()

            AddHostAppplicationHandlers()
            RefreshTaskList()

        Catch ex As Exception
            LogError.Write(ex, "mnuACT_ScheduleMultiple_Click")

        End Try
    End Sub

    ''' <summary>
    ''' Clicking the main part of the schedule button, not an entry in its dropdown, schedules a
    ''' meeting.
    ''' </summary>
    Friend Sub tbACT_Schedule_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles tbACT_Schedule.Click
        mnuACT_Schedule_Meeting_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Schedules a Call using the same style rules as mnuACT_ScheduleCustom_Click: the per-type
    ''' style, ExtendedEdit in CustomEntity or Contacts view, and FullEdit while Ctrl+Alt is held.
    ''' </summary>
    Friend Sub mnuACT_Schedule_Call_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuACT_Schedule_Call.Click

        ' Call 
        Dim type As ActivityType = HostFramework.Activities.GetActivityType(ActivityTypeId.Call)
        Dim style As Activities.EditStyle = Activities.GetEditStyle(odsTypesEditForms, type.Name)
        If EntityViewMode = GallanexEnumorators.EntityViewMode.CustomEntity Or EntityViewMode = GallanexEnumorators.EntityViewMode.Contacts Then
            style = Activities.EditStyle.ExtendedEdit
        End If
        If My.Computer.Keyboard.CtrlKeyDown = True And My.Computer.Keyboard.AltKeyDown = True Then style = Activities.EditStyle.FullEdit

        NewActivity(HostApplication, HostFramework, EntityDataMode, type, style, EntityManagerExtended, EntityManagerRelation)
        RefreshTaskList()

    End Sub

    ''' <summary>
    ''' Meeting version of the same steps; tbACT_Schedule_Click also routes here.
    ''' </summary>
    Friend Sub mnuACT_Schedule_Meeting_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuACT_Schedule_Meeting.Click

        ' Meeting 
        Dim type As ActivityType = HostFramework.Activities.GetActivityType(ActivityTypeId.Meeting)
        Dim style As Activities.EditStyle = Activities.GetEditStyle(odsTypesEditForms, type.Name)
        If EntityViewMode = GallanexEnumorators.EntityViewMode.CustomEntity Or EntityViewMode = GallanexEnumorators.EntityViewMode.Contacts Then
            style = Activities.EditStyle.ExtendedEdit
        End If
        If My.Computer.Keyboard.CtrlKeyDown = True And My.Computer.Keyboard.AltKeyDown = True Then style = Activities.EditStyle.FullEdit

        NewActivity(HostApplication, HostFramework, EntityDataMode, type, style, EntityManagerExtended, EntityManagerRelation)
        RefreshTaskList()
    End Sub

    ''' <summary>
    ''' To-do version of the same steps.
    ''' </summary>
    Friend Sub mnuACT_Schedule_todo_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuACT_Schedule_todo.Click

        ' todo
        Dim type As ActivityType = HostFramework.Activities.GetActivityType(ActivityTypeId.Todo)
        Dim style As Activities.EditStyle = Activities.GetEditStyle(odsTypesEditForms, type.Name)
        If EntityViewMode = GallanexEnumorators.EntityViewMode.CustomEntity Or EntityViewMode = GallanexEnumorators.EntityViewMode.Contacts Then
            style = Activities.EditStyle.ExtendedEdit
        End If
        If My.Computer.Keyboard.CtrlKeyDown = True And My.Computer.Keyboard.AltKeyDown = True Then style = Activities.EditStyle.FullEdit

        NewActivity(HostApplication, HostFramework, EntityDataMode, type, style, EntityManagerExtended, EntityManagerRelation)
        RefreshTaskList()

    End Sub

    ''' <summary>
    ''' This command also asks for the Call activity type, so it follows the same path as
    ''' mnuACT_Schedule_Call_Click.
    ''' </summary>
    Friend Sub mnuACT_Schedule_other_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuACT_Schedule_other.Click

        ' other 
        Dim type As ActivityType = HostFramework.Activities.GetActivityType(ActivityTypeId.Call)
        Dim style As Activities.EditStyle = Activities.GetEditStyle(odsTypesEditForms, type.Name)
        If EntityViewMode = GallanexEnumorators.EntityViewMode.CustomEntity Or EntityViewMode = GallanexEnumorators.EntityViewMode.Contacts Then
            style = Activities.EditStyle.ExtendedEdit
        End If
        If My.Computer.Keyboard.CtrlKeyDown = True And My.Computer.Keyboard.AltKeyDown = True Then style = Activities.EditStyle.FullEdit

        NewActivity(HostApplication, HostFramework, EntityDataMode, type, style, EntityManagerExtended, EntityManagerRelation)
        RefreshTaskList()

    End Sub

    ''' <summary>
    ''' Activity notifications are suspended while the selected rows are changed, and the Finally
    ''' block resumes them even when the change or the refresh throws. The list is refreshed while
    ''' notifications are still suspended.
    ''' </summary>
    Private Sub MnuChangePriority_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles MnuChangePriority.Click


        Try
            HostFramework.Activities.SuspendNotification()
            ' The mode string tells ChangeActivities which field to change for the grid's selected
            ' activities: "PRIORITY" here, "TYPE" for type, and an empty string for the regarding
            ' change.
            Activities.ChangeActivities(HostFramework, usrGridEXActivities.GridExActivities, "PRIORITY")

            SkipRefresh = False
            RefreshTaskListPlus()

        Catch ex As Exception
            LogError.Write(ex, "MnuChangePriority_Click")
        Finally
            HostFramework.Activities.ResumeNotification()
        End Try
    End Sub

    Private Sub mnuChangeType_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuChangeType.Click


        Try
            HostFramework.Activities.SuspendNotification()
            Activities.ChangeActivities(HostFramework, usrGridEXActivities.GridExActivities, "TYPE")

            SkipRefresh = False
            RefreshTaskListPlus()

        Catch ex As Exception
            LogError.Write(ex, "mnuChangeType_Click")
        Finally
            HostFramework.Activities.ResumeNotification()
        End Try
    End Sub

    ''' <summary>
    ''' Uses the empty mode string with ChangeActivities, which is the same call openReplace makes.
    ''' </summary>
    Private Sub mnuChangeRegarding_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuChangeRegarding.Click

        Try
            HostFramework.Activities.SuspendNotification()
            Activities.ChangeActivities(HostFramework, usrGridEXActivities.GridExActivities, "")

            SkipRefresh = False
            RefreshTaskListPlus()

        Catch ex As Exception
            LogError.Write(ex, "mnuChangeRegarding_Click")
        Finally
            HostFramework.Activities.ResumeNotification()
        End Try
    End Sub

    ''' <summary>
    ''' Performs the same regarding change as mnuChangeRegarding_Click, with the same suspend,
    ''' refresh and resume order, but is not wired to a menu command here.
    ''' </summary>
    Private Sub openReplace()      'hasnt got a menu so private
        'Gotta jump off client record now and select new Regarding object


        Try
            HostFramework.Activities.SuspendNotification()
            Activities.ChangeActivities(HostFramework, usrGridEXActivities.GridExActivities, "")


            SkipRefresh = False
            RefreshTaskListPlus()

        Catch ex As Exception
            LogError.Write(ex, "openReplace")
        Finally
            HostFramework.Activities.ResumeNotification()
        End Try
    End Sub

    ''' <summary>
    ''' Reschedules the grid's selected activities inside the same suspend and resume pair. Unlike
    ''' the other bulk changes it does not set SkipRefresh before refreshing. Errors are logged
    ''' under "mnuACT_Reschedule_Click".
    ''' </summary>
    Private Sub OpenReschedule()           'no menu - private
        Try
            HostFramework.Activities.SuspendNotification()
            Activities.RescheduleActivities(HostFramework, usrGridEXActivities.GridExActivities)

            RefreshTaskListPlus()

        Catch ex As Exception
            LogError.Write(ex, "mnuACT_Reschedule_Click")
        Finally
            HostFramework.Activities.ResumeNotification()
        End Try
    End Sub
    ''' <summary>
    ''' Reassigns the selected activities using the same suspend, refresh and resume order as the
    ''' change handlers. Errors are logged under "mnuACT_ReAssignUser_Click".
    ''' </summary>
    Private Sub OpenReassign()            'no menu - private
        Try
            HostFramework.Activities.SuspendNotification()
            Activities.ReassignActivity(HostFramework, usrGridEXActivities.GridExActivities)

            SkipRefresh = False
            RefreshTaskListPlus()

        Catch ex As Exception
            LogError.Write(ex, "mnuACT_ReAssignUser_Click")
        Finally
            HostFramework.Activities.ResumeNotification()
        End Try
    End Sub


    ''' <summary>
    ''' Edits the grid's current row (GridExActivities.Row), not the selection. Rows without a
    ''' DataRow, such as group rows, are ignored silently. Errors are logged under
    ''' "GridEX_Tasks_DoubleClick".
    ''' </summary>
    Private Sub mnuEdit_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuEdit.Click
        Try
            If Me.usrGridEXActivities.GridExActivities.GetRow(Me.usrGridEXActivities.GridExActivities.Row).DataRow Is Nothing = False Then
                Dim activity As Activity = Me.usrGridEXActivities.GridExActivities.GetRow(Me.usrGridEXActivities.GridExActivities.Row).DataRow.Item("ACTActivity")
                ' The row's activity can be gone when it was cleared or removed after the grid was
                ' loaded, so the user is warned and nothing is opened.
                If activity Is Nothing Then
                    MessageBox.Show("Could not find activity." & Chr(13) & "It may have been removed or cleared.", "Impact - Task List Plus", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If

                ' The style is looked up by the activity's own type name, and the same overrides
                ' then apply: ExtendedEdit in CustomEntity or Contacts view, and FullEdit while
                ' Ctrl+Alt is held.
                Dim style As Activities.EditStyle = Activities.GetEditStyle(odsTypesEditForms, activity.TypeName)
                If Me.EntityViewMode = GallanexEnumorators.EntityViewMode.CustomEntity Or Me.EntityViewMode = GallanexEnumorators.EntityViewMode.Contacts Then
                    style = Activities.EditStyle.ExtendedEdit
                End If

                If My.Computer.Keyboard.CtrlKeyDown = True And My.Computer.Keyboard.AltKeyDown = True Then style = Activities.EditStyle.FullEdit

                EditActivity(HostFramework, EntityDataMode, activity, False, style, EntityManagerExtended, EntityManagerRelation)

                ' The list is refreshed after EditActivity returns, so any changes made in the
                ' editor appear in the grid.
                RefreshTaskList()
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_Tasks_DoubleClick")
        End Try


    End Sub


End Class
