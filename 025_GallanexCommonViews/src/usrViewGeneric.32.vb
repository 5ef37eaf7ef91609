' Handles mouse input and context menus for a grid that lists entity records. A right-click picks
' a menu from the grid area that was hit, the view mode and the host table. SetMenuConditions
' refreshes that menu's items before it is shown. A left-click on an activity's cleared column
' clears or unclears that activity. A left-button drag in multi-select mode extends the selection
' and merges it with the tag-mode list. SetMenuConditions dispatches by host table to routines
' that enable items for the current row, build scheduling submenus from the framework's activity
' types and then update the navigation bar.
#Region " Imports "

Imports Microsoft.VisualBasic.DateAndTime
Imports Microsoft.VisualBasic.Interaction
Imports Microsoft.VisualBasic.Strings

Imports System.Math

Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.CalendarDelegates
Imports Act.Framework.CustomEntities
Imports Act.UI.Core

Imports Janus.Windows.UI
Imports Janus.Windows.UI.CommandBars
Imports Janus.Windows.GridEX
Imports InheritableBoolean = Janus.Windows.UI.InheritableBoolean

Imports Act.UI

Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTData

Imports Gallanex.Common.Utilities.GallanexEnumorators

Imports Gallanex.Common.Data
Imports Gallanex.Common.Data.GallanexDB
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx

Imports System.Windows.Forms
Imports System.Drawing

#End Region

Partial Public Class usrViewGeneric
	Inherits System.Windows.Forms.UserControl

#Region " Context Menu Handlers "

	''' <summary>
	'''		Displays the appropriate shortcut menu (Customer, Project, etc.)
	'''     for a given record.
	''' </summary>
	''' <remarks>
	'''		This code is setting the CurrentGridEXColumn variable and displaying
	'''     the popup menu.
	''' </remarks>
	Private Sub GridEX1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

		' Any exception in the handler is logged under the method name and not rethrown, so a
		' failed click leaves the grid usable.
		Try

			' Open GroupBy
			If usrGridExGeneric.GridEX.HitTest(e.X, e.Y) = Janus.Windows.GridEX.GridArea.FilterBar Or usrGridExGeneric.GridEX.HitTest(e.X, e.Y) = Janus.Windows.GridEX.GridArea.GroupByBox Then Call OpenGroupBy()

			' The group-by opening above runs for any mouse button. From here, the right button
			' chooses a context menu and the other buttons handle clearing activities.
			If e.Button = Windows.Forms.MouseButtons.Right Then

				' The group-by box and empty space fall into empty cases, so right-clicking there
				' shows no menu.
				Select Case usrGridExGeneric.GridEX.HitTest(e.X, e.Y)
					Case GridArea.GroupByBox

					Case GridArea.None

					Case GridArea.ColumnHeader

						' Records the column under the pointer; the freeze test below reads its
						' Position.
						CurrentGridEXColumn = usrGridExGeneric.GridEX.ColumnFromPoint(e.X, e.Y)

						' The caption offers the opposite of the current state, so a grid that
						' auto-resizes its columns offers to allow horizontal scrolling.
						If usrGridExGeneric.GridEX.ColumnAutoResize Then
							mnuColumnsAutoFit.Text = "Allow horizontal scrolling"
						Else
							mnuColumnsAutoFit.Text = "Do not allow horizontal scrolling"
						End If

						'frozen
						If usrGridExGeneric.GridEX.FrozenColumns >= (CurrentGridEXColumn.Position + 1) Then
							' FrozenColumns counts the frozen columns from the left, and Position
							' is zero-based. For example, with FrozenColumns = 2 the column at
							' position 1 gives 2 >= 2 and offers to unfreeze, while the column at
							' position 2 gives 2 >= 3 and offers to freeze.
							mnuColumnsFrozen.Text = "UnFreeze Columns"
							mnuColumnsFrozen1.Text = "UnFreeze Columns"
							mnuColumnsFrozen1.ImageKey = ""
						Else
							mnuColumnsFrozen.Text = "Freeze Column"
							mnuColumnsFrozen1.Text = "Freeze Column to the left"
							mnuColumnsFrozen1.ImageKey = "tb_freeze.png"
						End If

						' The column menu is shown without SetMenuConditions; only its captions
						' were updated above.
						ContextMenuColumns.Show(Me)

					' Any other area, such as record rows, gets a record menu.
					Case Else

						Select Case EntityViewMode

							' In pick-list mode the pick-list menu is used whatever the host table
							' is.
							Case EntityViewMode.PickList

								' Each record menu is first bound to the grid and has its items
								' refreshed by SetMenuConditions(True) before it is shown.
								UiCommandManager1.SetContextMenu(Me.usrGridExGeneric.GridEX, ContextMenuPicklist)

								Call SetMenuConditions(True)

								ContextMenuPicklist.Show(Me)

							Case Else

								' Outside pick-list mode the menu follows the host table, and any
								' table not listed falls to the generic menu.
								Select Case HostTableName
									Case ACTTableName.Contact
										UiCommandManager1.SetContextMenu(Me.usrGridExGeneric.GridEX, ContextMenuACTContacts)

										Call SetMenuConditions(True)
										ContextMenuACTContacts.Show(Me)

									Case ACTTableName.Company
										UiCommandManager1.SetContextMenu(Me.usrGridExGeneric.GridEX, ContextMenuACTCompanies)

										Call SetMenuConditions(True)
										ContextMenuACTCompanies.Show(Me)

									Case ACTTableName.Group
										UiCommandManager1.SetContextMenu(Me.usrGridExGeneric.GridEX, ContextMenuACTGroups)

										Call SetMenuConditions(True)
										ContextMenuACTGroups.Show(Me)

									Case ACTTableName.Opportunity
										UiCommandManager1.SetContextMenu(Me.usrGridExGeneric.GridEX, ContextMenuACTOpportunities)

										Call SetMenuConditions(True)
										ContextMenuACTOpportunities.Show(Me)

									Case ACTTableName.Activity
										UiCommandManager1.SetContextMenu(Me.usrGridExGeneric.GridEX, ContextMenuACTActivity)

										Call SetMenuConditions(True)
										ContextMenuACTActivity.Show(Me)

									Case Else
										UiCommandManager1.SetContextMenu(Me.usrGridExGeneric.GridEX, ContextMenuGeneric)

										Call SetMenuConditions(True)
										ContextMenuGeneric.Show(Me)

								End Select

						End Select

				End Select

			Else

				' For other buttons, only a click on a record row of the activity table does
				' anything.
				If HostTableName = ACTTableName.Activity AndAlso usrGridExGeneric.GridEX.HitTest(e.X, e.Y) = Janus.Windows.GridEX.GridArea.Records Then

					Dim col As GridEXColumn = usrGridExGeneric.GridEX.ColumnFromPoint(e.X, e.Y)

					' The data member is upper-cased before the compare, so the column's letter
					' case does not matter.
					If col.DataMember.ToUpper = "ACTIVITY ISCLEARED" Then

						' Reads the grid's current row, not a row found from the pointer
						' coordinates.
						Dim selectedActivity As Activity = GetActivity(usrGridExGeneric.GridEX.GetRow)

						If selectedActivity.IsCleared Then

							' A cleared activity is offered for unclearing, and the list is
							' refreshed only when the answer is Yes.
							If Classes.Activities.UnClearActivity(Me.HostApplication, selectedActivity) = Windows.Forms.DialogResult.Yes Then RefreshList()

						Else

							' The edit style starts from the activity type's setting. Detail and
							' multi-select views force Form, and holding Ctrl+Alt forces Classic;
							' that check comes last, so it wins.
							Dim e2 As Classes.Activities.EditStyle = Classes.Activities.GetEditStyle(odsTypesEditForms, selectedActivity.Type.Name)

							If EntityViewMode = EntityViewMode.DetailView Or EntityViewMode = EntityViewMode.MultiSelect Then e2 = Classes.Activities.EditStyle.Form

							If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then e2 = Classes.Activities.EditStyle.Classic

							' The list is refreshed only when the clear dialog returns OK.
							If Classes.Activities.ClearActivity(Me.HostApplication, Me.HostFramework, selectedActivity, Nothing, e2) = Windows.Forms.DialogResult.OK Then

								RefreshList()

							End If

						End If

					End If

				End If

			End If

		Catch ex As Exception
			LogError.Write(ex, "GridEX1_MouseDown")
		End Try

	End Sub

	Private Sub GridEX1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

		Try

			' Select Case 0 has only a Case Else, so its body always runs.
			Select Case 0

				Case Else

					Dim row As Integer

					' store selected rows

					If usrGridExGeneric.GridEX.SelectionMode = Janus.Windows.GridEX.SelectionMode.MultipleSelection AndAlso e.Button = Windows.Forms.MouseButtons.Left Then

						' The row under the pointer is taken during a left-button drag in
						' multi-select mode; a negative result, meaning no row, is skipped below.
						row = usrGridExGeneric.GridEX.RowPositionFromPoint(e.X, e.Y)

						' Only a move onto a different row than the current one changes anything.
						If row > -1 AndAlso row <> usrGridExGeneric.GridEX.Row Then

							' In touch-scroll mode the drag scrolls instead of selecting. For
							' example, with the current row at 10 and the pointer on row 12,
							' FirstRow drops by 2.
							If IsWindowsTouchScroll Then
								usrGridExGeneric.GridEX.FirstRow -= row - usrGridExGeneric.GridEX.Row
							Else
								' The grid handlers are removed while the selection is rewritten
								' and are re-added once it is done.
								GridEXRemoveHandlers()
								usrGridExGeneric.GridEX.SelectedItems.Add(row)

								' In tag mode, TagModeList gathers the dragged rows without
								' duplicates. The grid selection is then cleared and rebuilt from
								' that list, so it always matches the tagged rows.
								If uiPanelTagMode.Visible Then
									' add Items to TagModeList from selected rows

									If TagModeList.IndexOf(row) = -1 Then TagModeList.Add(row)
									usrGridExGeneric.GridEX.SelectedItems.Clear()

									' add items to gridexs selected items collection

									For Each i As Object In TagModeList
										' The list holds untyped items, so each one is converted
										' back to a row index.
										usrGridExGeneric.GridEX.SelectedItems.Add(CInt(i))
									Next
								End If
								GridEXAddHandlers()
							End If
						End If
					End If
			End Select

		Catch ex As Exception
			LogError.Write(ex, "GridEX1_MouseMove")
		End Try

	End Sub

	Private Sub mnuGotoNotAttached_Popup() Handles mnuGotoNotAttached.Popup

		Try

			' The four lookup items are re-enabled on every popup.
			mnuGoToContactsNotAttached.Enabled = InheritableBoolean.True
			mnuGoToCompaniesNotAttached.Enabled = InheritableBoolean.True
			mnuGotoGroupsNotAttached.Enabled = InheritableBoolean.True
			mnuGotoOpportunitiesNotAttached.Enabled = InheritableBoolean.True

			' Captions change only when the preference equals "TRUE". For example, a contact text
			' of "Client" gives "Lookup Client(s) not-attached".
			If Preferences.GetValue("RenameViewsSwitch") = "TRUE" Then
				mnuGoToContactsNotAttached.Text = "Lookup " & Preferences.GetValue("ACT.Entity.Contact.Text") & "(s) not-attached"
				mnuGoToCompaniesNotAttached.Text = "Lookup " & Preferences.GetValue("ACT.Entity.Company.Text") & "(s) not-attached"
				mnuGotoGroupsNotAttached.Text = "Lookup " & Preferences.GetValue("ACT.Entity.Group.Text") & "(s) not-attached"
				mnuGotoOpportunitiesNotAttached.Text = "Lookup " & Preferences.GetValue("ACT.Entity.Opportunity.Text") & "(s) not-attached"
			End If

		Catch ex As Exception
			LogError.Write(ex, "mnuGotoNotAttached_Popup")
		End Try

	End Sub

	Private Sub mnuGoto_Popup(ByVal sender As Object, ByVal e As CommandEventArgs) Handles mnuGoto.Popup

		Try

			' Works like the not-attached popup, but the captions carry no suffix.
			mnuGoToContacts.Enabled = InheritableBoolean.True
			mnuGoToCompanies.Enabled = InheritableBoolean.True
			mnuGotoGroups.Enabled = InheritableBoolean.True
			mnuGotoOpportunities.Enabled = InheritableBoolean.True

			If Preferences.GetValue("RenameViewsSwitch") = "TRUE" Then
				mnuGoToContacts.Text = "Lookup " & Preferences.GetValue("ACT.Entity.Contact.Text") & "(s)"
				mnuGoToCompanies.Text = "Lookup " & Preferences.GetValue("ACT.Entity.Company.Text") & "(s)"
				mnuGotoGroups.Text = "Lookup " & Preferences.GetValue("ACT.Entity.Group.Text") & "(s)"
				mnuGotoOpportunities.Text = "Lookup " & Preferences.GetValue("ACT.Entity.Opportunity.Text") & "(s)"
			End If

		Catch ex As Exception
			LogError.Write(ex, "mnuGoto_Popup")
		End Try

	End Sub

#End Region

#Region " Set Menu Conditions "

	Friend Sub SetMenuConditions(ByVal ShowingPopup As Boolean)

		' set popup menus to appropriate settings

		Try

			' Only the generic routine receives ShowingPopup. The Project and Community tables
			' leave every menu as it is.
			Select Case HostTableName

				Case ACTTableName.Contact, ACTTableName.Opportunity, ACTTableName.Company, ACTTableName.Group
					Call SetMenuConditionsACT()

				Case ACTTableName.Activity
					Call SetMenuConditionsActivity()

				Case ACTTableName.Project, ACTTableName.Community

				Case Else
					Call SetMenuConditionsGeneric(ShowingPopup)

			End Select

		Catch ex As Exception
			LogError.Write(ex, "SetMenuConditions")
		End Try

	End Sub

	Friend Sub SetMenuConditionsACT()

		' set popup menus to appropriate settings

		If Not HostFramework.IsLoggedOn Then Exit Sub

		' With no current row, or when not logged on, the method exits early and the menus keep
		' their earlier state.
		If usrGridExGeneric.GridEX.GetRow Is Nothing Then Exit Sub

		Try

			' The schedule submenu is rebuilt on every call: series, smart task, a separator, then
			' one item per activity type.
			mnuActivitySchedule.Commands.Clear()
			mnuActivitySchedule.Commands.Add(mnuActivityScheduleSeries)
			mnuActivitySchedule.Commands.Add(mnuActivityScheduleSmartTask)

			Dim cmd As UICommand

			cmd = New UICommand
			cmd.CommandType = CommandType.Separator
			mnuActivitySchedule.Commands.Add(cmd)

			Dim ats As ActivityType() = HostFramework.Activities.GetActivityTypes(False)
			Dim actType As ActivityType
			Dim cmd2 As UICommand
			Dim isCustomSeparated As Boolean = False
			For Each actType In ats

				' A command already registered under the type's bare GUID string is reused.
				' Otherwise a new one is built whose TagString ends as the GUID, because the
				' second assignment overwrites the name.
				If UiCommandManager1.Commands.Contains(actType.ActivityTypeGuid.ToString) Then

					cmd2 = UiCommandManager1.Commands(actType.ActivityTypeGuid.ToString)

				Else

					cmd2 = New UICommand
					cmd2.Text = actType.Name
					cmd2.TagString = actType.Name
					cmd2.Key = "Activity:" & actType.ActivityTypeGuid.ToString
					cmd2.Image = actType.Image
					cmd2.TagString = actType.ActivityTypeGuid.ToString

				End If

				' A single separator goes before the first custom type. For example, types A, B
				' (custom), C, D (custom) come out as A, separator, B, C, D.
				If Not isCustomSeparated And actType.IsCustom Then
					isCustomSeparated = True
					cmd = New UICommand
					cmd.CommandType = CommandType.Separator
					mnuActivitySchedule.Commands.Add(cmd)
				End If

				mnuActivitySchedule.Commands.Add(cmd2)

			Next

			' set view toolbar menu item

			If PreferencesEntity.GetValue("Toolbar.Visible") = "TRUE" Then mnuViewToolbar.Text = "Hide Toolbar" Else mnuViewToolbar.Text = "Show Toolbar"

			' tag mode

			If uiPanelTagMode.Visible = True Then
				' tag mode on
				mnuTagMode.Text = "Close Tag Mode"
				mnuTagMode.ToolTipText = "Turn Tag Mode OFF"
			Else
				' tag mode off
				mnuTagMode.Text = "Open Tag Mode"
				mnuTagMode.ToolTipText = "Turn Tag Mode ON"
			End If

			' set selection based menu items

			If Me.usrGridExGeneric.GridEX.Row > -1 Then

				' Edit, duplicate and delete are enabled only when the grid has a current row
				' index.
				mnuEntityEdit.Enabled = InheritableBoolean.True
				mnuEntityDuplicate.Enabled = InheritableBoolean.True
				mnuEntityDelete.Enabled = InheritableBoolean.True

			Else

				mnuEntityEdit.Enabled = InheritableBoolean.False
				mnuEntityDuplicate.Enabled = InheritableBoolean.False
				mnuEntityDelete.Enabled = InheritableBoolean.False

			End If

			' set expand/collapse counts

			If Me.usrGridExGeneric.GridEX.RootTable.Groups.Count = 0 Then
				' Expand and collapse are shown only while the grid is grouped.
				mnuExpand.Visible = InheritableBoolean.False
				mnuCollapse.Visible = InheritableBoolean.False
			Else
				mnuExpand.Visible = InheritableBoolean.True
				mnuCollapse.Visible = InheritableBoolean.True
			End If

			' set expand/collapse counts

			If Me.usrGridExGeneric.GridEX.RootTable.Groups.Count = 0 Then
				mnuExpand.Visible = InheritableBoolean.False
				mnuCollapse.Visible = InheritableBoolean.False
			Else
				mnuExpand.Visible = InheritableBoolean.True
				mnuCollapse.Visible = InheritableBoolean.True
			End If

			' update navigation pane

			UpdateNavigationBar()

		Catch ex As Exception
			LogError.Write(ex, "SetMenuConditionsACT")
		End Try

	End Sub

	Friend Sub SetMenuConditionsActivity()

		' set popup menus 

		Try

			If Not HostFramework.IsLoggedOn Then Exit Sub

			If PreferencesEntity.GetValue("Toolbar.Visible") = "TRUE" Then mnuViewToolbar.Text = "Hide Toolbar" Else mnuViewToolbar.Text = "Show Toolbar"

			' The New submenu is built only while it is empty, so later calls reuse it and no
			' Click handler is attached twice.
			If mnuEntityNew.Commands.Count = 0 Then

				mnuEntityNew.Commands.Clear()
				mnuEntityNew.Text = "Schedule"

				Dim cmd As UICommand

				' A new instance is assigned to the field that the Handles clause below names, and
				' Visual Basic moves the Click hookup to that new instance.
				mnuACTScheduleSeries = New UICommand("mnuACTScheduleSeries")
				mnuACTScheduleSeries.Text = "Activity Series"
				mnuEntityNew.Commands.Add(mnuACTScheduleSeries)

				cmd = New UICommand
				cmd.CommandType = CommandType.Separator
				mnuEntityNew.Commands.Add(cmd)

				Dim ats As ActivityType() = HostFramework.Activities.GetActivityTypes(False)
				Dim actType As ActivityType
				Dim cmd2 As UICommand
				Dim isCustomSeparated As Boolean = False
				For Each actType In ats
					cmd2 = New UICommand
					cmd2.Text = actType.Name
					cmd2.TagString = actType.Name
					' Each command gets a fresh GUID key, so keys never collide but change each
					' time the menu is built.
					cmd2.Key = Guid.NewGuid.ToString
					cmd2.Image = actType.Image

					' Uses the same single-separator rule as the ACT schedule submenu.
					If Not isCustomSeparated And actType.IsCustom Then
						isCustomSeparated = True
						Dim cmd3 As New UICommand
						cmd3.CommandType = CommandType.Separator
						mnuEntityNew.Commands.Add(cmd3)
					End If

					mnuEntityNew.Commands.Add(cmd2)
					AddHandler cmd2.Click, AddressOf mnuACT_ScheduleCustom_Click
				Next

				' multiple activities

				cmd = New UICommand
				cmd.CommandType = CommandType.Separator
				mnuEntityNew.Commands.Add(cmd)

				Dim cmd4 As New UICommand
				cmd4.Text = "Multiple Activities..."
				cmd4.TagString = "Multiple Activities..."
				cmd4.Key = Guid.NewGuid.ToString
				mnuEntityNew.Commands.Add(cmd4)
				AddHandler cmd4.Click, AddressOf mnuACT_ScheduleMultiple_Click

			End If

			' Every row-dependent item is disabled first and re-enabled below only for a data
			' record, so group and other non-record rows leave them off.
			mnuEntityEditToolbar.Enabled = InheritableBoolean.False
			mnuEntityEditActivity.Enabled = InheritableBoolean.False
			mnuEntityClearActivity.Enabled = InheritableBoolean.False
			mnuEntityChangeValuesActivity.Enabled = InheritableBoolean.False
			mnuEntityReassignActivity.Enabled = InheritableBoolean.False
			mnuAttachToParentActivity1.Enabled = InheritableBoolean.False
			mnuOpenParentActivity.Enabled = InheritableBoolean.False
			mnuMapItActivity.Enabled = InheritableBoolean.False

			If Me.usrGridExGeneric.GridEX.GetRow IsNot Nothing AndAlso usrGridExGeneric.GridEX.GetRow.RowType = Janus.Windows.GridEX.RowType.Record Then

				mnuEntityEditToolbar.Enabled = InheritableBoolean.True
				mnuEntityEditActivity.Enabled = InheritableBoolean.True
				mnuEntityClearActivity.Enabled = InheritableBoolean.True
				mnuEntityChangeValuesActivity.Enabled = InheritableBoolean.True
				mnuEntityReassignActivity.Enabled = InheritableBoolean.True

				' The inner Try keeps a failure in the project checks from skipping the map item
				' below; such a failure is logged under its own label.
				Try
					' determine if we have an active parent project window and the entity manager is available
					If EntityManagerProject IsNot Nothing Then

						' The open and attach captions use the managed project entity's name
						' passed through ProperCase.
						mnuOpenParentActivity.Text = "Open " & Utilities.Strings.ProperCase(EntityManagerProject.ManagedEntity.Name)

						' determine if the selected activity is linked to the active project

						If CustomSubEntityRelations.isActivityAttachedToProject(HostApplication, Me.HostFramework, EntityDataMode, GetActivity(Me.usrGridExGeneric.GridEX.GetRow), EntityManagerProject) Then
							' make open parent project available
							mnuOpenParentActivity.Enabled = InheritableBoolean.True
						Else
							' selected activity is not linked to active entity - disable ability to open parent
							mnuOpenParentActivity.Enabled = InheritableBoolean.False
						End If

						' attach to parent activity is always active
						mnuAttachToParentActivity1.Enabled = InheritableBoolean.True

						' Attach is enabled whenever a project manager exists, whether or not the
						' activity is already linked.
						mnuAttachToParentActivity1.Text = "Attach To " & Utilities.Strings.ProperCase(EntityManagerProject.ManagedEntity.Name) & "..."
					Else
						' Without a project manager, both parent items stay disabled.
						mnuAttachToParentActivity1.Enabled = InheritableBoolean.False
						mnuOpenParentActivity.Enabled = InheritableBoolean.False
					End If
				Catch ex As Exception
					LogError.Write(ex, "mnuOpenParent.Enabled")
				End Try

				' Mapping is enabled for any record row, even if the project checks failed.
				mnuMapItActivity.Enabled = InheritableBoolean.True
			End If

			' tag mode

			If uiPanelTagMode.Visible = True Then
				' tag mode on
				mnuTagMode.Text = "Close Tag Mode"
				mnuTagMode.ToolTipText = "Turn Tag Mode OFF"
			Else
				' tag mode off
				mnuTagMode.Text = "Open Tag Mode"
				mnuTagMode.ToolTipText = "Turn Tag Mode ON"
			End If

			' set expand/collapse counts

			If Me.usrGridExGeneric.GridEX.RootTable.Groups.Count = 0 Then
				mnuExpand.Visible = InheritableBoolean.False
				mnuCollapse.Visible = InheritableBoolean.False
			Else
				mnuExpand.Visible = InheritableBoolean.True
				mnuCollapse.Visible = InheritableBoolean.True
			End If

			' update navigation pane

			UpdateNavigationBar()


		Catch ex As Exception
			LogError.Write(ex, "SetMenuConditionsActivity")
		End Try

	End Sub

	Friend Sub mnuACTScheduleSeries_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuACTScheduleSeries.Click

		' The activity menu is closed before scheduling starts. The series starts at today's date
		' with the time dropped, and the call is skipped when there is no host application.
		ContextMenuACTActivity.Close()

		If HostApplication IsNot Nothing Then HostApplication.UIActivityManager.ScheduleActivitySeries(Now.Date)

	End Sub

	Private Sub mnuACT_ScheduleMultiple_Click(ByVal sender As Object, ByVal e As CommandEventArgs)

		ContextMenuGeneric.Close()

		Try

			' Host application handlers are detached while the modal dialog is open, and the
			' Finally block restores them even if the dialog throws.
			RemoveHostAppplicationHandlers()

			Try
				' Using disposes the form when it closes.
				Using f As New frmActivitesMultiple(HostApplication, HostFramework)
					f.ShowDialog()
				End Using
			Finally
				AddHostAppplicationHandlers()
			End Try

			' The list refreshes after the dialog closes, whatever its result. If the dialog
			' throws, the outer Catch logs the error and the refresh is skipped.
			RefreshList()

		Catch ex As Exception
			LogError.Write(ex, "mnuACT_ScheduleMultiple_Click")
		End Try

	End Sub

#End Region

End Class
