' Runs the filter side panels of a generic view: a users panel and two custom picklist panels,
' each a checkable Janus grid whose checked rows narrow the main list. The user selection is kept
' in the "Rules" table of dsAvailableUsers and written back to an XML file, while picklist
' selections are stored as PreferencesEntity strings keyed by EntityName. Each change handler
' saves the new selection and then calls RefreshList, or sets NeedToRefreshAfterSelectingMultiples
' when Ctrl or Shift is held. Right-click handlers write the clicked grid's name into the Tag of
' the shared Select All, Select None and Refresh menu items before showing a context menu.
Imports Act.Framework
Imports Act.Framework.Framework
Imports Act.Framework.Entities
Imports Act.Framework.PickLists
Imports Act.Framework.Resources

Imports Act.UI.View

Imports Gallanex.Common
Imports Gallanex.Common.Classes
Imports Gallanex.Common.DocEngine.BaseEntities
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.Objects
Imports Gallanex.Common.Licensing
Imports Gallanex.Common.GridEx.GridExFunctions

Imports Janus.Windows
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports Janus.Windows.UI.Tab
Imports Janus.Windows.UI.CommandBars

Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Data
Imports System.ComponentModel

Imports System.Collections
Imports System.Collections.Generic

Imports DevExpress.XtraEditors


Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region " Toolbar / popup menu Events "

	''' <summary>
	''' The Value of the chosen item picks the rule: a Guid enables only that team's roster, 0
	''' enables every user, and any other value disables every user. The choice is saved, the
	''' dataset is written to XML, and the grid is rebound from that file.
	''' </summary>
	Private Sub cboFilterRecordManager_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
		Try
			Dim oCurrentRecordManager As ObjectNamed = CType(CType(sender, ComboBox).SelectedItem, ObjectNamed)
			' The Guid test comes first, so the numeric comparison with 0 further down only ever
			' sees values that are not Guids.
			If TypeOf (oCurrentRecordManager.Value) Is Guid Then
				' Every row is cleared first, so users who are not on the team's roster end up
				' disabled.
				For Each objRow As DataRow In dsAvailableUsers.Tables("Rules").Rows
					objRow.Item("isEnabled") = "FALSE"
				Next
				For Each objUser As Act.Framework.Users.User In HostFramework.Teams.GetTeam(DirectCast(oCurrentRecordManager.Value, Guid)).Roster
					For Each oRow As Object In dsAvailableUsers.Tables("Rules").Rows
						' Rows are matched by comparing the Key text with the user ID text. A
						' roster member who has no row is skipped.
						If oRow.Item("Key").ToString = objUser.ID.ToString Then
							oRow.Item("isEnabled") = "TRUE"
						End If
					Next
				Next
			ElseIf oCurrentRecordManager.Value = 0 Then
				For Each objRow As DataRow In dsAvailableUsers.Tables("Rules").Rows
					objRow.Item("isEnabled") = "TRUE"
				Next
			Else
				For Each objRow As DataRow In dsAvailableUsers.Tables("Rules").Rows
					objRow.Item("isEnabled") = "FALSE"
				Next
			End If
			' The value is upper-cased before it is stored, so a Guid is saved in its upper-case
			' text form.
			PreferencesEntity.SetValue(EntityName & ".Filter.CurrentAvailableUserField", oCurrentRecordManager.Value.ToString.ToUpper)
			' The write has to come before BindAvailUsers, because that method reloads
			' dsAvailableUsers using this same file name. If the write were skipped, the new
			' isEnabled flags would be replaced by the reload.
			dsAvailableUsers.WriteXml(Preferences.AvailUsersFileName(EntityName), XmlWriteMode.WriteSchema)
			BindAvailUsers(Preferences.AvailUsersFileName(EntityName))
			RefreshList()
		Catch ex As Exception
			LogError.Write(ex, "cboFilterRecordManager_SelectedIndexChanged")
		End Try
	End Sub


#Region " Panel Users Events Handlers "

	''' <summary>
	''' This handler is wired to MouseDown. It reacts only to the right button, and only over data
	''' rows, not over the record selector, the total row or a column header.
	''' </summary>
	Private Sub GridEX_AvailUsers_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _
	GridEX_AvailUsers.MouseDown
		If e.Button = MouseButtons.Right Then
			' with the mousewheel, we also have middle button available
			' for your UI you might want to use the left, middle or right button
			' for now we respond to the right button (2)


			Dim _MyCurrentArea As Janus.Windows.GridEX.GridArea = GridEX_AvailUsers.HitTest(e.X, e.Y)
			Select Case _MyCurrentArea
				Case Janus.Windows.GridEX.GridArea.RecordSelector, Janus.Windows.GridEX.GridArea.TotalRow
					Exit Sub
				Case Janus.Windows.GridEX.GridArea.ColumnHeader
					Exit Sub
			End Select
			' The Express single-user tier hides the team submenu. Every other tier shows it, and
			' disables it when no teams exist.
			If HostFramework.LicenseManager.ProductTier = Act.Shared.Licensing.ProductTier.ExpressSingleUser Then
				mnuSelectTeams.Visible = Janus.Windows.UI.InheritableBoolean.False
			Else
				mnuSelectTeams.Visible = Janus.Windows.UI.InheritableBoolean.True

				If HostFramework.Teams.Teams.Length = 0 Then
					mnuSelectTeams.Enabled = Janus.Windows.UI.InheritableBoolean.False
				Else
					mnuSelectTeams.Enabled = Janus.Windows.UI.InheritableBoolean.True
					Dim _BaseCommand As Janus.Windows.UI.CommandBars.UICommand
					' The submenu is cleared and rebuilt on every right-click, so it always lists
					' the current teams. Each new command holds the team ID in Tag and the team
					' description in TagString.
					mnuSelectTeams.Commands.Clear()
					For Each _Team As Act.Framework.Teams.Team In HostFramework.Teams.Teams
						_BaseCommand = New Janus.Windows.UI.CommandBars.UICommand(BaseTeamCommand)
						_BaseCommand.Text = _Team.Name
						_BaseCommand.TagString = _Team.Description
						_BaseCommand.Tag = _Team.ID
						mnuSelectTeams.Commands.Add(_BaseCommand)
						AddHandler _BaseCommand.Click, AddressOf BaseTeamsCommand_Click
					Next
				End If
			End If

			mnuSelectAll.Enabled = Janus.Windows.UI.InheritableBoolean.True
			mnuSelectNone.Enabled = Janus.Windows.UI.InheritableBoolean.True
			mnuSelectorRefresh.Enabled = Janus.Windows.UI.InheritableBoolean.True


			' The Tag tells the shared menu items that this right-click came from the users grid.
			mnuSelectAll.Tag = "GridEX_AvailUsers"
			mnuSelectNone.Tag = "GridEX_AvailUsers"
			mnuSelectorRefresh.Tag = "GridEX_AvailUsers"
			ContextMenuPanelUsersTeams.Show(Me)
		End If
	End Sub

	Private Sub GridEX_AvailUsers_dblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
	GridEX_AvailUsers.DoubleClick
	End Sub

	''' <summary>
	''' Counts the Enabled entries in AryUsers rather than the checked grid rows, and compares that
	''' count with RowCount. For example, 10 rows with 7 enabled returns 7 and tints the grid pale
	''' yellow, while 10 of 10 returns 10 and keeps it white. Any exception is logged and 0 is
	''' returned.
	''' </summary>
	Private Function GridEX_AvailUsersSelectedCount() As Integer
		Try
			Dim _selectCount As Integer = 0
			For Each _format As myGridEXFormatCondition In AryUsers
				If _format.Enabled Then
					_selectCount += 1
				End If
			Next
			If _selectCount <> GridEX_AvailUsers.RowCount Then
				GridEX_AvailUsers.RowFormatStyle.BackColor = Color.FromArgb(&HFF, &HFF, &HC0)
				GridEX_AvailUsers.BackColor = Color.FromArgb(&HFF, &HFF, &HC0)
			Else
				GridEX_AvailUsers.RowFormatStyle.BackColor = Color.White
				GridEX_AvailUsers.BackColor = Color.White
			End If
			Return _selectCount
		Catch ex As Exception
			LogError.Write(ex, "GridEX_AvailUsersSelectedCount")
		End Try
		Return 0
	End Function

	''' <summary>
	''' Acts only on the selector column. The current row's checked state is copied into every Rules
	''' row whose Column2 equals the grid row's Key, and the table is saved to the XML file at once.
	''' </summary>
	Private Sub GridEX_AvailUsers_CellValueChanged(ByVal sender As Object, ByVal e As ColumnActionEventArgs) Handles _
	GridEX_AvailUsers.CellValueChanged
		Try
			If e.Column.ActAsSelector Then
				Dim myNewValue As Boolean = False
				myNewValue = GridEX_AvailUsers.GetRow.IsChecked
				Dim ID As String

				ID = GridEX_AvailUsers.GetRow.DataRow.Key
				For Each datarow As DataRow In dsAvailableUsers.Tables("Rules").Rows
					If datarow.Item("Column2") = ID Then datarow.Item("isEnabled") = myNewValue
				Next
				dsAvailableUsers.WriteXml(Preferences.AvailUsersFileName(EntityName), XmlWriteMode.WriteSchema)

				' The tests compare for exact equality, so holding Ctrl or Shift alone defers the
				' refresh. Holding Ctrl and Shift together matches neither test and refreshes
				' immediately.
				If Control.ModifierKeys <> Keys.Control And Control.ModifierKeys <> Keys.Shift Then
					RefreshList()
				Else
					NeedToRefreshAfterSelectingMultiples = True
				End If
			End If
		Catch ex As Exception
			Gallanex.Common.Utilities.LogError.Write(ex, "GridEX_AvailUsers_CellValueChanged")
		End Try
	End Sub

	''' <summary>
	''' Each record row's checkbox is set from the Enabled flag of the object bound to it.
	''' </summary>
	Private Sub GridEX_AvailUsers_LoadingRow(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_AvailUsers.LoadingRow
		If e.Row.RowType = RowType.Record Then
			e.Row.IsChecked = CType(e.Row.DataRow, myGridEXFormatCondition).Enabled
		End If
	End Sub

	''' <summary>
	''' Reloads the dataset from the preferences file and builds one AryUsers entry per Rules row.
	''' When Calendar.OnlyActiveUsers is "TRUE", only users whose status is Active are included. The
	''' list is then sorted by Key, bound to the grid, and each row's checkbox is set from its
	''' Enabled flag.
	''' </summary>
	Private Sub BindAvailUsers(ByVal TypesFilename As String)
		Try

			LoadXMLFile_TaskAvailUsers(Preferences.AvailUsersFileName(EntityName))

			AryUsers = New ArrayList()
			For Each _datarow As DataRow In dsAvailableUsers.Tables("Rules").Rows
				' This is an exact text comparison with "TRUE", and the preference is read again
				' for every row.
				If Preferences.GetValue("Calendar.OnlyActiveUsers") = "TRUE" Then
					' Each Key must parse as a Guid. A malformed Key throws, which is logged, and
					' the grid is left without its new binding.
					If HostFramework.Users.GetUser(New Guid(_datarow("Key").ToString)).Status = Act.Framework.Users.Status.Active Then
						AryUsers.Add(GridExBase(GridEX_AvailUsers, _datarow, 0, "Column2", New Guid(_datarow("Key").ToString)))
					End If
				Else
					AryUsers.Add(GridExBase(GridEX_AvailUsers, _datarow, 0, "Column2", New Guid(_datarow("Key").ToString)))
				End If
			Next

			' The sort covers indexes 0 through Count-1. For an empty list that range is 0 to -1.
			SortObjectCol(AryUsers, 0, AryUsers.Count - 1, "Key")

			GridEX_AvailUsers.SetDataBinding(AryUsers, "")
			' After binding, the checkboxes are set here directly as well as through the
			' LoadingRow handler.
			For Each _row As GridEXRow In GridEX_AvailUsers.GetRows
				_row.IsChecked = CType(_row.DataRow, myGridEXFormatCondition).Enabled
			Next
		Catch ex As Exception
			LogError.Write(ex, "BindAvailUsers")
		End Try
	End Sub

	''' <summary>
	''' Receives the file path that BindAvailUsers passes in. If the load throws, dsAvailableUsers
	''' keeps its previous contents.
	''' </summary>
	Private Sub LoadXMLFile_TaskAvailUsers(ByVal TableName As String)
		Try
			dsAvailableUsers = Common.Classes.Activities.LoadCalendarAvailUsersFromXML(HostFramework, TableName)

		Catch ex As Exception
			LogError.Write(ex, "LoadXMLFile_TaskAvailUsers")
		End Try
	End Sub


#End Region

#Region " Panel Custom1 Events Handlers "

	''' <summary>
	''' Stores the picklist identifier, with "/" replaced by "_", and the display text as the field
	''' name. The field name then becomes part of the key that holds this panel's selection.
	''' </summary>
	Private Sub cboFilterPickLists1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
		Try
			PreferencesEntity.SetValue(EntityName & ".Filter.CurrentCustom1Picklist", CType(cboFilterPickLists1.SelectedItem, ObjectNamed).Value.ToString.Replace("/", "_"))
			PreferencesEntity.SetValue(EntityName & ".Filter.CurrentCustom1FieldName", CType(cboFilterPickLists1.SelectedItem, ObjectNamed).Text.ToString)
			BindPanelCustom1()
			RefreshList()
		Catch ex As Exception
			LogError.Write(ex, "cboFilterPickLists1_SelectedIndexChanged")
		End Try
	End Sub

	''' <summary>
	''' The panel counts as active whenever a picklist has been stored for it. Any exception is
	''' logged and False is returned.
	''' </summary>
	Private Function GridEX_Custom1SelectedIsActive() As Boolean
		Try
			If PreferencesEntity.GetValue(EntityName & ".Filter.CurrentCustom1Picklist") = String.Empty Then Return False
			Return True
		Catch ex As Exception
			LogError.Write(ex, "GridEX_Custom1SelectedIsActive")
		End Try
		Return False
	End Function

	''' <summary>
	''' Returns -1 for an empty grid, so that "no items" can be told apart from "nothing checked".
	''' For example, 5 rows with 5 checked returns 5 and keeps the grid white.
	''' </summary>
	Private Function GridEX_Custom1SelectedCount() As Integer
		Try
			If GridEX_Custom1.RowCount = 0 Then Return -1

			Dim _selectCount As Integer = GridEX_Custom1.GetCheckedRows.Length
			If _selectCount <> GridEX_Custom1.RowCount Then
				GridEX_Custom1.RowFormatStyle.BackColor = Color.FromArgb(&HFF, &HFF, &HC0)
				GridEX_Custom1.BackColor = Color.FromArgb(&HFF, &HFF, &HC0)
			Else
				GridEX_Custom1.RowFormatStyle.BackColor = Color.White
				GridEX_Custom1.BackColor = Color.White
			End If
			Return _selectCount
		Catch ex As Exception
			LogError.Write(ex, "GridEX_Custom1SelectedCount")
		End Try
		Return 0
	End Function

	''' <summary>
	''' Works like the users grid handler but has no team submenu, and it shows this panel's own
	''' context menu.
	''' </summary>
	Private Sub GridEX_Custom1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _
	GridEX_Custom1.MouseDown
		If e.Button = MouseButtons.Right Then
			' with the mousewheel, we also have middle button available
			' for your UI you might want to use the left, middle or right button
			' for now we respond to the right button (2)


			Dim _MyCurrentArea As Janus.Windows.GridEX.GridArea = GridEX_Custom1.HitTest(e.X, e.Y)
			Select Case _MyCurrentArea
				Case Janus.Windows.GridEX.GridArea.RecordSelector, Janus.Windows.GridEX.GridArea.TotalRow
					Exit Sub
				Case Janus.Windows.GridEX.GridArea.ColumnHeader
					Exit Sub
			End Select

			mnuSelectAll.Enabled = Janus.Windows.UI.InheritableBoolean.True
			mnuSelectNone.Enabled = Janus.Windows.UI.InheritableBoolean.True
			mnuSelectorRefresh.Enabled = Janus.Windows.UI.InheritableBoolean.True

			mnuSelectAll.Tag = "GridEX_Custom1"
			mnuSelectNone.Tag = "GridEX_Custom1"
			mnuSelectorRefresh.Tag = "GridEX_Custom1"
			ContextMenuPanelCustom1.Show(Me)
		End If
	End Sub

	''' <summary>
	''' An empty TagString leaves the stored picklist and field name as they are, but the panel is
	''' still rebound and the list refreshed.
	''' </summary>
	Private Sub CustomField1Command_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
		Try
			If e.Command.TagString <> vbNullString Then
				PreferencesEntity.SetValue(EntityName & ".Filter.CurrentCustom1Picklist", e.Command.TagString.Replace("/", "_"))
				PreferencesEntity.SetValue(EntityName & ".Filter.CurrentCustom1FieldName", e.Command.Text)
			End If
			BindPanelCustom1()
			RefreshList()
		Catch ex As Exception
			LogError.Write(ex, "CustomFieldCommand_Click")
		End Try
	End Sub

	''' <summary>
	''' Toggles column 0 of the current row, then calls the change handler directly with no
	''' arguments.
	''' </summary>
	Private Sub GridEX_Custom1_dblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX_Custom1.DoubleClick
		Try
			If GridEX_Custom1.GetValue(0) = True Then
				GridEX_Custom1.SetValue(0, False)
			Else
				GridEX_Custom1.SetValue(0, True)
			End If
			Call GridEX_Custom1_CellValueChanged(Nothing, Nothing)
		Catch ex As Exception
			LogError.Write(ex, "GridEX_Custom1_dblClick")
		End Try
	End Sub

	''' <summary>
	''' Encodes the selection under "&lt;Entity&gt;.Filter1.&lt;FieldName&gt;.Selected":
	''' "&lt;&lt;NONE&gt;&gt;" when nothing is checked, "&lt;&lt;ALL&gt;&gt;" when every row is
	''' checked, and otherwise one ":value:" token per checked item. For example, items A and B
	''' checked out of 3 gives ":A::B:". The handler does not check which column changed.
	''' </summary>
	Private Sub GridEX_Custom1_CellValueChanged(ByVal sender As Object, ByVal e As ColumnActionEventArgs) Handles GridEX_Custom1.CellValueChanged
		Dim _selectedList As String
 
		Try
			If GridEX_Custom1.GetCheckedRows.Length = 0 Then
				PreferencesEntity.SetValue(EntityName & ".Filter1." & PreferencesEntity.GetValue(EntityName & ".Filter.CurrentCustom1FieldName") & ".Selected", "<<NONE>>")
			ElseIf GridEX_Custom1.GetCheckedRows.Length = GridEX_Custom1.RowCount Then
				PreferencesEntity.SetValue(EntityName & ".Filter1." & PreferencesEntity.GetValue(EntityName & ".Filter.CurrentCustom1FieldName") & ".Selected", "<<ALL>>")
			Else
				_selectedList = String.Empty
				Dim _item As PickListItem
				For Each _row As GridEXRow In GridEX_Custom1.GetCheckedRows()
					_item = _row.DataRow
					_selectedList &= ":" & _item.Value.ToString & ":"
				Next
				PreferencesEntity.SetValue(EntityName & ".Filter1." & PreferencesEntity.GetValue(EntityName & ".Filter.CurrentCustom1FieldName") & ".Selected", _selectedList)
			End If

			If Control.ModifierKeys <> Keys.Control And Control.ModifierKeys <> Keys.Shift Then
				RefreshList()
			Else
				NeedToRefreshAfterSelectingMultiples = True
			End If

		Catch ex As Exception
			LogError.Write(ex, "GridEX_Custom1_CellValueChanged")
		End Try
	End Sub

	''' <summary>
	''' Unbinding first makes sure the grid is rebuilt from the newly chosen picklist before the
	''' stored selection is applied to it.
	''' </summary>
	Private Sub BindPanelCustom1()
		Dim SelectedList As String
		Try
			'Now we have to set the list of what has been selected to
			GridEX_Custom1.SetDataBinding(Nothing, Nothing)
			GridEX_Custom1.SetDataBinding(GetPickListArray(PreferencesEntity.GetValue(EntityName & ".Filter.CurrentCustom1Picklist")), "items")
			SelectedList = PreferencesEntity.GetValue(EntityName & ".Filter1." & PreferencesEntity.GetValue(EntityName & ".Filter.CurrentCustom1FieldName") & ".Selected")

			' An empty stored value is treated the same as "<<ALL>>", so a field with no saved
			' selection starts fully checked.
			Select Case SelectedList
				Case "<<ALL>>", ""
					GridEX_Custom1.CheckAllRecords()
				Case "<<NONE>>"
					GridEX_Custom1.UnCheckAllRecords()
				Case Else
					For Each _row As GridEXRow In GridEX_Custom1.GetRows
						' The colons on both sides keep a value such as "A" from matching inside
						' ":AB:".
						_row.IsChecked = SelectedList.Contains(":" & CType(_row.DataRow, PickListItem).Value.ToString & ":")
					Next
			End Select


		Catch ex As Exception
			LogError.Write(ex, "BindPanelCustom1")
		End Try
	End Sub

#End Region

#Region " Panel Custom2 Events Handlers "

	''' <summary>
	''' This mirrors the Custom1 picklist handler but uses the Custom2 preference keys.
	''' </summary>
	Private Sub cboFilterPickLists2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
		Try
			PreferencesEntity.SetValue(EntityName & ".Filter.CurrentCustom2Picklist", CType(cboFilterPickLists2.SelectedItem, ObjectNamed).Value.ToString.Replace("/", "_"))
			PreferencesEntity.SetValue(EntityName & ".Filter.CurrentCustom2FieldName", CType(cboFilterPickLists2.SelectedItem, ObjectNamed).Text.ToString)
			BindPanelCustom2()
			RefreshList()
		Catch ex As Exception
			LogError.Write(ex, "cboFilterPickLists2_SelectedIndexChanged")
		End Try
	End Sub

	''' <summary>
	''' The panel counts as active whenever a Custom2 picklist has been stored.
	''' </summary>
	Private Function GridEX_Custom2SelectedIsActive() As Boolean
		Try
			If PreferencesEntity.GetValue(EntityName & ".Filter.CurrentCustom2Picklist") = String.Empty Then Return False
			Return True
		Catch ex As Exception
			LogError.Write(ex, "GridEX_Custom2SelectedIsActive")
		End Try
		Return False
	End Function

	''' <summary>
	''' Returns -1 for an empty grid and the number of checked rows otherwise, tinting the grid pale
	''' yellow when only some rows are checked.
	''' </summary>
	Private Function GridEX_Custom2SelectedCount() As Integer
		Try
			If GridEX_Custom2.RowCount = 0 Then Return -1

			Dim _selectCount As Integer = GridEX_Custom2.GetCheckedRows.Length
			If _selectCount <> GridEX_Custom2.RowCount Then
				GridEX_Custom2.RowFormatStyle.BackColor = Color.FromArgb(&HFF, &HFF, &HC0)
				GridEX_Custom2.BackColor = Color.FromArgb(&HFF, &HFF, &HC0)
			Else
				GridEX_Custom2.RowFormatStyle.BackColor = Color.White
				GridEX_Custom2.BackColor = Color.White
			End If
			Return _selectCount
		Catch ex As Exception
			LogError.Write(ex, "GridEX_Custom2SelectedCount")
		End Try
		Return 0
	End Function

	''' <summary>
	''' The Tag tells the shared menu items that this right-click came from the Custom2 grid.
	''' </summary>
	Private Sub GridEX_Custom2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _
	GridEX_Custom2.MouseDown
		If e.Button = MouseButtons.Right Then
			' with the mousewheel, we also have middle button available
			' for your UI you might want to use the left, middle or right button
			' for now we respond to the right button (2)


			Dim _MyCurrentArea As Janus.Windows.GridEX.GridArea = GridEX_Custom2.HitTest(e.X, e.Y)
			Select Case _MyCurrentArea
				Case Janus.Windows.GridEX.GridArea.RecordSelector, Janus.Windows.GridEX.GridArea.TotalRow
					Exit Sub
				Case Janus.Windows.GridEX.GridArea.ColumnHeader
					Exit Sub
			End Select

			mnuSelectAll.Enabled = Janus.Windows.UI.InheritableBoolean.True
			mnuSelectNone.Enabled = Janus.Windows.UI.InheritableBoolean.True
			mnuSelectorRefresh.Enabled = Janus.Windows.UI.InheritableBoolean.True

			mnuSelectAll.Tag = "GridEX_Custom2"
			mnuSelectNone.Tag = "GridEX_Custom2"
			mnuSelectorRefresh.Tag = "GridEX_Custom2"
			ContextMenuPanelCustom2.Show(Me)
		End If
	End Sub

	''' <summary>
	''' An empty TagString keeps the current Custom2 picklist, and the panel is still rebound.
	''' </summary>
	Private Sub CustomField2Command_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
		Try
			If e.Command.TagString <> vbNullString Then
				PreferencesEntity.SetValue(EntityName & ".Filter.CurrentCustom2Picklist", e.Command.TagString.Replace("/", "_"))
				PreferencesEntity.SetValue(EntityName & ".Filter.CurrentCustom2FieldName", e.Command.Text)
			End If
			BindPanelCustom2()
			RefreshList()
		Catch ex As Exception
			LogError.Write(ex, "CustomField2Command_Click")
		End Try
	End Sub

	''' <summary>
	''' Toggles column 0 of the current row, then calls the change handler with Nothing, which that
	''' handler accepts.
	''' </summary>
	Private Sub GridEX_Custom2_dblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX_Custom2.DoubleClick
		Try
			If GridEX_Custom2.GetValue(0) = True Then
				GridEX_Custom2.SetValue(0, False)
			Else
				GridEX_Custom2.SetValue(0, True)
			End If
			Call GridEX_Custom2_CellValueChanged(Nothing, Nothing)
		Catch ex As Exception
			LogError.Write(ex, "GridEX_Custom2_dblClick")
		End Try
	End Sub

	''' <summary>
	''' Uses the same encoding as Custom1, but stores it under
	''' "&lt;Entity&gt;.Filter2.&lt;FieldName&gt;.Selected".
	''' </summary>
	Private Sub GridEX_Custom2_CellValueChanged(ByVal sender As Object, ByVal e As ColumnActionEventArgs) Handles GridEX_Custom2.CellValueChanged
		Dim _selectedList As String

		Try
			' A Nothing argument comes from the double-click path and always goes ahead. Changes
			' to cells that are not the selector column are ignored.
			If e Is Nothing OrElse e.Column.ActAsSelector Then
				If GridEX_Custom2.GetCheckedRows.Length = 0 Then
					PreferencesEntity.SetValue(EntityName & ".Filter2." & PreferencesEntity.GetValue(EntityName & ".Filter.CurrentCustom2FieldName") & ".Selected", "<<NONE>>")
				ElseIf GridEX_Custom2.GetCheckedRows.Length = GridEX_Custom2.RowCount Then
					PreferencesEntity.SetValue(EntityName & ".Filter2." & PreferencesEntity.GetValue(EntityName & ".Filter.CurrentCustom2FieldName") & ".Selected", "<<ALL>>")
				Else
					_selectedList = String.Empty
					Dim _item As PickListItem
					For Each _row As GridEXRow In GridEX_Custom2.GetCheckedRows()
						_item = _row.DataRow
						_selectedList &= ":" & _item.Value.ToString & ":"
					Next
					PreferencesEntity.SetValue(EntityName & ".Filter2." & PreferencesEntity.GetValue(EntityName & ".Filter.CurrentCustom2FieldName") & ".Selected", _selectedList)
				End If
				' As with the other panels, holding Ctrl or Shift alone defers the refresh and
				' sets NeedToRefreshAfterSelectingMultiples.
				If Control.ModifierKeys <> Keys.Control And Control.ModifierKeys <> Keys.Shift Then

					RefreshList()
				Else
					NeedToRefreshAfterSelectingMultiples = True
				End If
			End If
		Catch ex As Exception
			LogError.Write(ex, "GridEX_Custom2_CellValueChanged")
		End Try
	End Sub

#End Region

#End Region

End Class
