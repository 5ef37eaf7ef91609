' Builds and maintains the task list's menus and drives the actions behind them. Each time the
' schedule dropdown opens, SetMenuConditions rebuilds it from the framework's activity types. It
' also sets command state and labels from the grid selection, the grid view, the toolbar
' preference and the filter panel. The scheduling handlers share one rule for the edit style: it
' starts from the per-type setting, becomes Modal in Kanban or Gantt view, and becomes Classic
' when Ctrl+Alt is held. The bulk-change handlers suspend activity notifications, apply the change
' to the grid's activities, refresh once and resume notifications in a Finally block. View toggles
' are stored as "TRUE"/"FALSE" strings in PreferencesTLP, so that the labels and the next toggle
' can read them back.
Imports Act.Framework.Activities
Imports Act.Framework
Imports Act.UI
Imports Act.UI.Core
Imports Act.Framework.CustomEntities
Imports Act.Framework.CustomEntityAssociations
Imports Gallanex.Common.Classes.Activities
Imports Gallanex.Common.Views.Activities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Const.Activities
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.WebService.Client
Imports Act.Framework.Emails
Imports Act.Framework.MutableEntities
Imports Act.Framework.MutableEntityDispatching
Imports Act.Common
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Classes.CustomProjectRelations
Imports Janus.Windows.UI.CommandBars
Imports Gallanex.Common.Classes.MutableEntityDispatching
Imports Gallanex.Common.Classes.CustomSiteRelations
Imports Gallanex.Common.Classes.CustomSubEntityRelations
Imports Act.Framework.CalendarDelegates
Imports Act.Framework.CalendarDelegates.CalendarDelegateGrantor
Imports Act.Framework.Views.RemittanceAdvices

Partial Public Class UsrViewTaskList
   Inherits System.Windows.Forms.UserControl

#Region " Menu "

   ''' <summary>
   ''' Recomputes the schedule dropdown and the context commands from current state. It runs on
   ''' every dropdown popup and after a view switch, so it must stay cheap and repeatable. Any
   ''' exception is logged, and it leaves the menus in whatever state was reached.
   ''' </summary>
   Friend Sub SetMenuConditions()
      Try
         'mnuACT_Schedule_series 
         tbACT_Schedule.Commands.Clear()
         ' The dropdown is cleared and refilled on every call, so the series item always comes
         ' first and nothing is added twice across popups.
         tbACT_Schedule.Commands.Add(mnuACT_Schedule_Series)

         'add seperator
         Dim mnuSeperator As New UICommand
         mnuSeperator.CommandType = CommandType.Separator
         ' The separator divides the series item from the per-type items below it.
         tbACT_Schedule.Commands.Add(mnuSeperator)

         ' add any custom activities here
         Dim typeActivities As ActivityType() = HostFramework.Activities.GetActivityTypes(False)
         ' This flag makes sure at most one separator goes into the type list, just before the
         ' first type whose IsCustom is true. If no type is custom, no separator is added. A
         ' built-in type that comes after a custom one still lands below that separator.
         Dim blnSeperatorAdded As Boolean = False
         For Each typeActivity As ActivityType In typeActivities
            Dim typeAct As New UICommand
            typeAct.Text = typeActivity.Name
            ' TagString carries the type name, and mnuACT_ScheduleCustom_Click uses it to look the
            ' type back up.
            typeAct.TagString = typeActivity.Name
            ' Each rebuild creates new command objects, and a fresh Guid gives every one a
            ' distinct key within the command bar.
            typeAct.Key = Guid.NewGuid.ToString
            typeAct.Image = typeActivity.Image
            If blnSeperatorAdded = False And typeActivity.IsCustom = True Then
               blnSeperatorAdded = True
               Dim seperator01 As New UICommand
               seperator01.CommandType = CommandType.Separator
               tbACT_Schedule.Commands.Add(seperator01)
            End If
            tbACT_Schedule.Commands.Add(typeAct)
            'Handle Click events through AddHandler
            AddHandler typeAct.Click, AddressOf mnuACT_ScheduleCustom_Click
         Next

         'add important seperator
         Dim seperator2 As New UICommand
         seperator2.CommandType = CommandType.Separator
         ' This separator keeps the "Multiple Activities..." item apart from the type list.
         tbACT_Schedule.Commands.Add(seperator2)

         'add multiple activities menu item
         Dim mnuACT_schedule_multiple As New UICommand
         mnuACT_schedule_multiple.Text = "Multiple Activities..."
         mnuACT_schedule_multiple.TagString = "Multiple Activities..."
         mnuACT_schedule_multiple.Key = Guid.NewGuid.ToString
         tbACT_Schedule.Commands.Add(mnuACT_schedule_multiple)
         ' The multiple-activities command is recreated on each rebuild, so its handler is wired
         ' here rather than in the designer.
         AddHandler mnuACT_schedule_multiple.Click, AddressOf mnuACT_ScheduleMultiple_Click

         ' Selection count drives the context commands: with zero rows they are all disabled. With
         ' one or more rows the same set is enabled, so multi-row actions rely on their handlers
         ' to walk the selection.
         Select Case usrGridEXActivities.GridExActivities.SelectedItems.Count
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

         ' Only the first selected row decides whether "Open parent" is enabled.
         If usrGridEXActivities.GridExActivities.SelectedItems.Count = 0 Then
            'disable mnuOpenParent - nothing selected
            mnuOpenParent.Enabled = Janus.Windows.UI.InheritableBoolean.False
         Else
            Dim currentActivity As Activity
            'get parent - disable if not part of a child
            Try
               ' Without a project entity manager there is no parent type to open, so the command
               ' is disabled and its label is left unchanged.
               If EntityManagerProject IsNot Nothing Then
                  'make sure the activity is not null
                  currentActivity = Nothing
                  ' The grid row's data holds the Activity object itself in the "ACTActivity"
                  ' column. If that value is Nothing, the Enabled state is not changed on this
                  ' pass.
                  currentActivity = usrGridEXActivities.GridExActivities.SelectedItems(0).GetRow.DataRow.item("ACTActivity")
                  If currentActivity IsNot Nothing Then
                     If CustomSubEntityRelations.isActivityAttachedToProject(HostApplication, HostFramework, EntityDataMode, currentActivity, EntityManagerProject) Then
                        mnuOpenParent.Enabled = Janus.Windows.UI.InheritableBoolean.True
                     Else
                        mnuOpenParent.Enabled = Janus.Windows.UI.InheritableBoolean.False
                     End If
                  End If
                  ' Both labels take the managed entity's name through Strings.ProperCase, so they
                  ' follow whatever entity the project manager handles.
                  mnuOpenParent.Text = "Open " & Strings.ProperCase(EntityManagerProject.ManagedEntity.Name)
                  mnuAttachToProject.Text = Strings.ProperCase(EntityManagerProject.ManagedEntity.Name) & "..."
               Else
                  'disable mnuOpenParent
                  mnuOpenParent.Enabled = Janus.Windows.UI.InheritableBoolean.False
               End If
            Catch ex As Exception
               ' A failure here is logged on its own, so the view, toolbar and filter labels below
               ' are still updated.
               LogError.Write(ex, "mnuOpenParent.Enabled")
            End Try
         End If

         ' The label names the view the command will switch to, not the current one.
         If usrGridEXActivities.GridExActivities.View = Janus.Windows.GridEX.View.CardView Then
            mnuACT_viewCardStyle.Text = "Table Style"
         Else
            mnuACT_viewCardStyle.Text = "Card Style"
         End If

         ' Only the exact string "TRUE" counts as visible. A missing or other value shows "Show
         ' Toolbar".
         If PreferencesTLP.GetValue("Toolbar.Visible") = "TRUE" Then
            mnuACT_viewToolbar.Text = "Hide Toolbar"
         Else
            mnuACT_viewToolbar.Text = "Show Toolbar"
         End If

         ' AutoHide true means the filter panels are collapsed, so the command offers to show
         ' them.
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
   ''' Flips between card and table view, then calls SetMenuConditions so the command's label names
   ''' the other view.
   ''' </summary>
   Private Sub mnuACT_viewCardStyle_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuACT_viewCardStyle.Click
      If usrGridEXActivities.GridExActivities.View = Janus.Windows.GridEX.View.CardView Then
         usrGridEXActivities.GridExActivities.View = Janus.Windows.GridEX.View.TableView
      Else
         usrGridEXActivities.GridExActivities.View = Janus.Windows.GridEX.View.CardView
      End If
      SetMenuConditions()
   End Sub

   Private Sub mnuACT_viewToolbar_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuACT_viewToolbar.Click
      Try
         ' The new visibility is the inverse of the stored preference, not of the toolbar's
         ' current Visible value. Any stored value other than "TRUE" therefore makes the toolbar
         ' visible.
         Dim tbVisible As Boolean = PreferencesTLP.GetValue("Toolbar.Visible") <> "TRUE"
         uiTaskListToolbarExtended.Visible = tbVisible
         ' The new state is written back as "TRUE" or "FALSE", the same strings SetMenuConditions
         ' compares against.
         PreferencesTLP.SetValue("Toolbar.Visible", If(tbVisible, "TRUE", "FALSE"))
      Catch ex As Exception
         LogError.Write(ex, "mnuACT_viewToolbar_Click")
      End Try
   End Sub

   Private Sub mnuACT_viewFilterPanel_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuACT_viewFilterPanel.Click

      ' Toggling AutoHide collapses or pins the filter panel group. SetMenuConditions reads this
      ' property to choose the label.
      UiPanelGroup2.AutoHide = Not UiPanelGroup2.AutoHide
   End Sub

   ''' <summary>
   ''' The grid's current AllowEdit value decides the direction, not the stored preference.
   ''' "EditSwitch" is then saved to match the new mode, and both edit commands get the matching
   ''' image.
   ''' </summary>
   Private Sub ToggleEditMode()
      If usrGridEXActivities.GridExActivities.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.False Then
         'switch to edit mode
         Gridex_AllowEdit("TRUE")
         mnuACT_editMode.ImageIndex = 83
         mnuModes.ImageIndex = 83
         PreferencesTLP.SetValue("EditSwitch", "TRUE")
      Else
         'switch to read only mode
         Gridex_AllowEdit("FALSE")
         mnuACT_editMode.ImageIndex = 84
         mnuModes.ImageIndex = 84
         PreferencesTLP.SetValue("EditSwitch", "FALSE")
      End If
   End Sub

   Private Sub mnuACT_editMode_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuModes.Click, mnuACT_editMode.Click

   End Sub

   ''' <summary>
   ''' The stored "TagModeSwitch" value decides the direction. Only the exact string "FALSE" turns
   ''' tag mode on; any other value, including an unset one, turns it off and stores "FALSE".
   ''' </summary>
   Private Sub ToggleTagMode()
      If PreferencesTLP.GetValue("TagModeSwitch") = "FALSE" Then
         ' In tag mode the grid allows row deletion and shows the tag panel; leaving tag mode
         ' reverses both.
         usrGridEXActivities.GridExActivities.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.True
         PanelTagMode.Visible = True
         mnuACT_TagMode.ImageIndex = 85
         mnuACT_TagMode.ToolTipText = "Turn Tag Mode OFF"
         PreferencesTLP.SetValue("TagModeSwitch", "TRUE")
      Else
         usrGridEXActivities.GridExActivities.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.False
         PanelTagMode.Visible = False
         mnuACT_TagMode.ImageIndex = 86
         mnuACT_TagMode.ToolTipText = "Turn Tag Mode ON"
         PreferencesTLP.SetValue("TagModeSwitch", "FALSE")
      End If
   End Sub

   Private Sub mnuACT_TagMode_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuACT_TagMode.Click

   End Sub

   ''' <summary>
   ''' Rebuilding on each popup means new custom activity types and the current selection show up
   ''' without reopening the view.
   ''' </summary>
   Private Sub tbACT_Schedule_Popup(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles tbACT_Schedule.Popup
      SetMenuConditions()
   End Sub

   ''' <summary>
   ''' Starts a series scheduled from today's date through the host application, and does nothing
   ''' when no host application is attached.
   ''' </summary>
   Friend Sub mnuACT_Schedule_Series_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuACT_Schedule_Series.Click
      If HostApplication IsNot Nothing Then
         HostApplication.UIActivityManager.ScheduleActivitySeries(Now.Date)
      End If
   End Sub

   ''' <summary>
   ''' Shared click handler for the per-type commands built in SetMenuConditions. It closes the
   ''' context menu first, then resolves the activity type from the command's TagString.
   ''' </summary>
   Private Sub mnuACT_ScheduleCustom_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
      Me.ContextMenuACT.Close()
      Try
         ' get my id for delegates
         Dim accessorId As Guid = HostFramework.Contacts.GetMyRecord.ID
         Dim calendarDelegateGrantor As CalendarDelegateGrantor = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(accessorId)

         Dim typAct As ActivityType = Nothing
         ' The sender is typed as Object, so TagString is read late-bound from the UICommand that
         ' raised the click.
         If sender.TagString IsNot Nothing Then
            typAct = HostFramework.Activities.GetActivityType(sender.TagString)
         End If

         ' If the name lookup gives nothing, it falls back to the type at index 1, the same one
         ' mnuACT_Schedule_Meeting_Click uses.
         If typAct Is Nothing Then
            typAct = HostFramework.Activities.GetActivityType(1)
         End If

         'get edit style(s)
         Dim styleActivity As EditStyle = GetEditStyle(odsTypesEditForms, typAct.Name)

         ' Kanban and Gantt views force Modal editing whatever the per-type setting is.
         If EntityViewMode = EntityViewMode.Kanban Or EntityViewMode = EntityViewMode.GanttChart Then
            styleActivity = EditStyle.Modal
         End If
         ' usability 0: custom dialogs
         If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then
            styleActivity = EditStyle.Classic
         End If

         ' In the main view the tab decides the target. Company, Group and Opportunity tabs go to
         ' the host's activity manager with the current record, and the chosen edit style is not
         ' used there. The Contact tab goes through NewActivity. Any other tab schedules nothing,
         ' but the list still refreshes.
         If EntityViewMode = EntityViewMode.Main Then
            Select Case EntityTabMode
               Case EntityTabMode.Company
                  Me.HostApplication.UIActivityManager.ScheduleNewActivityForCompany(typAct, Me.HostApplication.ApplicationState.CurrentCompany)
               Case EntityTabMode.Contact
                  NewActivity(HostApplication, HostFramework, EntityDataMode, typAct, styleActivity, EntityManagerExtended, EntityManagerRelation)
               Case EntityTabMode.Group
                  Me.HostApplication.UIActivityManager.ScheduleNewActivityForGroup(typAct, Me.HostApplication.ApplicationState.CurrentGroup)
               Case EntityTabMode.Opportunity
                  Me.HostApplication.UIActivityManager.ScheduleNewActivityFromOpportunity(typAct, Me.HostApplication.ApplicationState.CurrentOpportunity)
            End Select
         Else
            ' Outside the main view, NewActivity is always used together with the extended and
            ' relation entity managers.
            NewActivity(HostApplication, HostFramework, EntityDataMode, typAct, styleActivity, EntityManagerExtended, EntityManagerRelation)
         End If

         ' The refresh runs after scheduling so a new activity appears in the grid.
         RefreshTaskList()

      Catch ex As Exception
         LogError.Write(ex, "mnuACT_ScheduleCustom_Click")
      End Try
   End Sub

   ''' <summary>
   ''' Opens the multiple-activities dialog modally, then refreshes the list once.
   ''' </summary>
   Private Sub mnuACT_ScheduleMultiple_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
      Me.ContextMenuACT.Close()
      Try
         ' Host application handlers are detached while the dialog runs, so host events raised as
         ' it creates activities are not handled by this control. They are reattached after the
         ' dialog closes.
         RemoveHostAppplicationHandlers()

         Dim newMultipleToDoForm As New Gallanex.Common.Views.frmActivitesMultiple(HostApplication, HostFramework)
         newMultipleToDoForm.ShowDialog()
         ' ShowDialog does not dispose the form, so it is disposed explicitly once the dialog
         ' returns.
         newMultipleToDoForm.Dispose()

         AddHostAppplicationHandlers()
         RefreshTaskList()
      Catch ex As Exception
         LogError.Write(ex, "mnuACT_ScheduleMultiple_Click")
      End Try
   End Sub

   Friend Sub tbACT_Schedule_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles tbACT_Schedule.Click
      ' Clicking the main part of the schedule button behaves exactly like the meeting command.
      mnuACT_Schedule_Meeting_Click(sender, e)
   End Sub

   Friend Sub mnuACT_Schedule_Call_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuACT_Schedule_Call.Click
      ' Uses type index 0, the same index as mnuACT_Schedule_other_Click, then applies the shared
      ' edit-style rules before creating the activity.
      Dim typAct As ActivityType = HostFramework.Activities.GetActivityType(0)

      'get edit style(s)
      Dim styleActivity As EditStyle = GetEditStyle(odsTypesEditForms, typAct.Name)
      If EntityViewMode = EntityViewMode.Kanban Or EntityViewMode = EntityViewMode.GanttChart Then
         styleActivity = EditStyle.Modal
      End If
      ' usability 0: custom dialogs
      If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then
         styleActivity = EditStyle.Classic
      End If
      NewActivity(HostApplication, HostFramework, EntityDataMode, typAct, styleActivity, EntityManagerExtended, EntityManagerRelation)
      RefreshTaskList()
   End Sub

   Friend Sub mnuACT_Schedule_Meeting_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuACT_Schedule_Meeting.Click
      ' Uses type index 1, which is also the fallback in mnuACT_ScheduleCustom_Click.
      Dim typAct As ActivityType = HostFramework.Activities.GetActivityType(1)
      'get edit style(s)
      Dim styleActivity As EditStyle = GetEditStyle(odsTypesEditForms, typAct.Name)
      If EntityViewMode = EntityViewMode.Kanban Or EntityViewMode = EntityViewMode.GanttChart Then
         styleActivity = EditStyle.Modal
      End If
      ' usability 0: custom dialogs
      If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then
         styleActivity = EditStyle.Classic
      End If
      NewActivity(HostApplication, HostFramework, EntityDataMode, typAct, styleActivity, EntityManagerExtended, EntityManagerRelation)
      RefreshTaskList()
   End Sub

   Friend Sub mnuACT_Schedule_todo_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuACT_Schedule_todo.Click
      ' Uses type index 2; the edit-style rules are the same as in the other scheduling handlers.
      Dim typAct As ActivityType = HostFramework.Activities.GetActivityType(2)

      'get edit style(s)
      Dim styleActivity As EditStyle = GetEditStyle(odsTypesEditForms, typAct.Name)
      If EntityViewMode = EntityViewMode.Kanban Or EntityViewMode = EntityViewMode.GanttChart Then
         styleActivity = EditStyle.Modal
      End If
      ' usability 0: custom dialogs
      If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then
         styleActivity = EditStyle.Classic
      End If
      NewActivity(HostApplication, HostFramework, EntityDataMode, typAct, styleActivity, EntityManagerExtended, EntityManagerRelation)
      RefreshTaskList()
   End Sub

   Friend Sub mnuACT_Schedule_other_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuACT_Schedule_other.Click
      ' Same type index as the call handler, so both commands create the same activity type.
      Dim typAct As ActivityType = HostFramework.Activities.GetActivityType(0)
      'get edit style(s)
      Dim styleActivity As EditStyle = GetEditStyle(odsTypesEditForms, typAct.Name)
      If EntityViewMode = EntityViewMode.Kanban Or EntityViewMode = EntityViewMode.GanttChart Then
         styleActivity = EditStyle.Modal
      End If
      ' usability 0: custom dialogs
      If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then
         styleActivity = EditStyle.Classic
      End If
      NewActivity(HostApplication, HostFramework, EntityDataMode, typAct, styleActivity, EntityManagerExtended, EntityManagerRelation)
      RefreshTaskList()
   End Sub

   Private Sub MnuChangePriority_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles MnuChangePriority.Click
      Try
         ' Notifications are suspended while ChangeActivities edits the grid's activities.
         ' ResumeNotification is in Finally, so notifications resume even if the change or the
         ' refresh throws.
         HostFramework.Activities.SuspendNotification()
         ' The third argument selects what ChangeActivities edits: "PRIORITY" here, "TYPE" for the
         ' type command, and an empty string for the regarding and replace paths.
         ChangeActivities(HostApplication, HostFramework, usrGridEXActivities.GridExActivities, "PRIORITY")
         ' SkipRefresh is cleared before RefreshTaskListPlus runs.
         SkipRefresh = False
         RefreshTaskListPlus()
      Catch ex As Exception
         LogError.Write(ex, "MnuChangePriority_Click")
      Finally
         HostFramework.Activities.ResumeNotification()
      End Try
   End Sub

   Private Sub mnuChangeType_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuChangeType.Click
      Try
         HostFramework.Activities.SuspendNotification()
         ChangeActivities(HostApplication, HostFramework, usrGridEXActivities.GridExActivities, "TYPE")
         SkipRefresh = False
         RefreshTaskListPlus()
      Catch ex As Exception
         LogError.Write(ex, "mnuChangeType_Click")
      Finally
         HostFramework.Activities.ResumeNotification()
      End Try
   End Sub

   Private Sub mnuChangeRegarding_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuChangeRegarding.Click
      Try
         HostFramework.Activities.SuspendNotification()
         ChangeActivities(HostApplication, HostFramework, usrGridEXActivities.GridExActivities, "")
         SkipRefresh = False
         RefreshTaskListPlus()
      Catch ex As Exception
         LogError.Write(ex, "mnuChangeRegarding_Click")
      Finally
         HostFramework.Activities.ResumeNotification()
      End Try
   End Sub

   ''' <summary>
   ''' Does the same work as mnuChangeRegarding_Click, with an empty mode string, but logs under its
   ''' own label.
   ''' </summary>
   Private Sub openReplace()
      Try
         HostFramework.Activities.SuspendNotification()
         ChangeActivities(HostApplication, HostFramework, usrGridEXActivities.GridExActivities, "")
         SkipRefresh = False
         RefreshTaskListPlus()
      Catch ex As Exception
         LogError.Write(ex, "openReplace")
      Finally
         HostFramework.Activities.ResumeNotification()
      End Try
   End Sub

   ''' <summary>
   ''' Reschedules the grid's activities with notifications suspended. Unlike the other bulk
   ''' handlers, it leaves SkipRefresh as it is before refreshing.
   ''' </summary>
   Private Sub OpenReschedule()
      Try
         HostFramework.Activities.SuspendNotification()
         RescheduleActivities(HostFramework, usrGridEXActivities.GridExActivities)
         RefreshTaskListPlus()
      Catch ex As Exception
         LogError.Write(ex, "mnuACT_Reschedule_Click")
      Finally
         HostFramework.Activities.ResumeNotification()
      End Try
   End Sub

   ''' <summary>
   ''' Reassigns the grid's activities to another user with notifications suspended, then clears
   ''' SkipRefresh and refreshes once.
   ''' </summary>
   Private Sub OpenReassign()
      Try
         HostFramework.Activities.SuspendNotification()
         ReassignActivity(HostFramework, UsrGridEXActivities.GridExActivities)
         SkipRefresh = False
         RefreshTaskListPlus()
      Catch ex As Exception
         LogError.Write(ex, "mnuACT_ReAssignUser_Click")
      Finally
         HostFramework.Activities.ResumeNotification()
      End Try
   End Sub

   ''' <summary>
   ''' Works on the grid's current row, not on the selection. If that row has no data row, nothing
   ''' happens.
   ''' </summary>
   Private Sub mnuEdit_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuEdit.Click
      'Edit an activity from the task list
      Try
         If usrGridEXActivities.GridExActivities.GetRow(usrGridEXActivities.GridExActivities.Row).DataRow IsNot Nothing Then
            ' get the activity using the datarow returned by the get field values for the row clicked
            Dim currentActivity As Activity = usrGridEXActivities.GridExActivities.GetRow(usrGridEXActivities.GridExActivities.Row).DataRow.item("ACTActivity")
            ' A row can exist while its activity object is gone, so the user is told and no editor
            ' opens.
            If currentActivity Is Nothing Then
               MessageBox.Show("Could not find activity." + ChrW(13) + "It may have been removed or cleared.", "Impact - Task List Plus", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
               Exit Sub
            Else
               ' The wait cursor is set before the edit style lookup and the editor call, which
               ' may be slow.
               System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
               Dim styleActivity As EditStyle = GetEditStyle(odsTypesEditForms, currentActivity.TypeName)
               If EntityViewMode = EntityViewMode.Kanban Or EntityViewMode = EntityViewMode.GanttChart Then
                  styleActivity = EditStyle.Modal
               End If
               ' usability 0: custom dialogs
               If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then
                  styleActivity = EditStyle.Classic
               End If
               ' Opens the editor with False as the fifth argument. The details command makes the
               ' same call with True.
               EditActivity(HostApplication, HostFramework, EntityDataMode, currentActivity, False, styleActivity, EntityManagerExtended, EntityManagerRelation)

               'handled programmatically MC94
               RefreshTaskList()
            End If
         End If
      Catch ex As Exception
         LogError.Write(ex, "GridEX_Tasks_DoubleClick")
      End Try
   End Sub

   ''' <summary>
   ''' Mirrors mnuEdit_Click: same row lookup, missing-activity message and edit-style rules. It
   ''' differs only in passing True to EditActivity, and it has no Try block of its own.
   ''' </summary>
   Private Sub mnuACT_ViewDetails_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuACT_ViewDetails.Click
      'View Details of an activity from the task list
      If usrGridEXActivities.GridExActivities.GetRow(usrGridEXActivities.GridExActivities.Row).DataRow IsNot Nothing Then
         Dim currentActivity As Activity = usrGridEXActivities.GridExActivities.GetRow(usrGridEXActivities.GridExActivities.Row).DataRow.item("ACTActivity")
         If currentActivity Is Nothing Then
            MessageBox.Show("Could not find activity." + ChrW(13) + "It may have been removed or cleared.", "Impact - Task List Plus", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
         Else
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            Dim styleActivity As EditStyle = GetEditStyle(odsTypesEditForms, currentActivity.TypeName)
            If EntityViewMode = EntityViewMode.Kanban Or EntityViewMode = EntityViewMode.GanttChart Then
               styleActivity = EditStyle.Modal
            End If
            ' usability 0: custom dialogs
            If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then
               styleActivity = EditStyle.Classic
            End If
            ' RefreshTaskList runs after the dialog returns, so any changes made from the details
            ' view show up in the grid.
            EditActivity(HostApplication, HostFramework, EntityDataMode, currentActivity, True, styleActivity, EntityManagerExtended, EntityManagerRelation)

            'handled programmatically MC94
            RefreshTaskList()
         End If
      End If
   End Sub

#End Region
End Class
