' Applies bulk edits to the rows selected in the grid of this user control: attaching companies or
' groups, pointing rows at a parent entity, and setting one field to a new value. Each action
' follows the same path. It checks the selection and shows a selection dialog. Then, for each
' record row in scope, it fetches the sub-entity through GetSubEntityItem, changes it, calls
' Update, and ends with RefreshList. The progress form held in oProgressBar is shared by all these
' actions and is created only when more than five rows are involved. Each Finally block restores
' the cursor, closes the progress form and disposes the dialog, so an exception in the middle of a
' loop still leaves the UI usable.
Imports Janus.Windows.GridEX
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.DataDictionary
Imports Act.Framework.Docs
Imports Act.Framework.Entities
Imports Act.Framework.Filters
Imports Act.Framework.Groups
Imports Act.Framework.Companies
Imports Act.Shared
Imports Act.Shared.License
Imports Act.Shared.Reporting
Imports Act.Shared.ServiceAreas
Imports Act.Shared.TimeSpan
Imports Act.UI
Imports Act.UI.Enums
Imports Act.UI.Dialogs
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Data
Imports Gallanex.Common.Data.CustomEntities
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Utilities
Imports Janus.Windows.CalendarCombo
Imports Act.Shared.Collections

Partial Public Class usrViewGeneric
	Inherits UserControl

#Region "   Declarations    "

#End Region

#Region "   Properties  "
	''' <summary>
	''' Manager for this sub-entity type. It gives frmReplace its field list, and it resolves the
	''' parent fields by alias when attaching to a parent.
	''' </summary>
	Private WithEvents EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)

#End Region

#Region "   Attach  "

	''' <summary>
	''' Sets or extends the company links of every selected record row. The user chooses replace or
	''' append in a combo box that is added at runtime to the company selector.
	''' </summary>
	Private Sub AttachToCompanies()
		Dim Selector As frmSelectGroupCompany = Nothing
		' Captured before anything changes, so both the success path and the Finally block can
		' restore the same cursor.
		Dim originalCursor As Cursor = Cursor.Current

		Try
			' An empty selection returns before the dialog is built. Finally still runs, but
			' Selector is Nothing, so nothing is disposed.
			If usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then
				MessageBox.Show("Please select one or more rows from the list.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
				Return
			End If

			Dim Selected_Companies As CompanyList = Nothing

			Selector = New frmSelectGroupCompany(HostFramework, Me.EntityName)
			Selector.SelectedCompanies = Selected_Companies
			Selector.SelectedEntityType = frmSelectGroupCompany.EntityType.Companies
			' Index 0 means replace and index 1 means append, and the default is 0. The combo is a
			' child of Selector, so it is disposed with the selector in Finally, and its
			' SelectedIndex must be read inside the loop before that happens.
			Dim cmbAttachMode As New ComboBox
			cmbAttachMode.DropDownStyle = ComboBoxStyle.DropDownList
			cmbAttachMode.Items.Add(String.Concat("Replace ", Preferences.GetValue("ACT.Entity.Company.Text"), " in selected rows"))
			cmbAttachMode.Items.Add(String.Concat("Append ", Preferences.GetValue("ACT.Entity.Company.Text"), " to selected rows"))
			Selector.Controls.Add(cmbAttachMode)
			cmbAttachMode.Location = New Point(95, 2)
			cmbAttachMode.Size = New Size(271, 21)
			cmbAttachMode.SelectedIndex = 0
			If Selector.ShowDialog() = Windows.Forms.DialogResult.OK Then
				' Pressing OK with an empty company list returns without touching any row.
				If Selector.SelectedCompanies.Count = 0 Then
					MessageBox.Show(String.Concat("You must select at least one ", Preferences.GetValue("ACT.Entity.Company.Text"), "."), "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
					Return
				End If
				' With 6 selected rows a progress form appears with Maximum 6; with 5 or fewer, no
				' progress form is shown. Maximum counts every selected item, including non-record
				' rows that never step the bar.
				If usrGridExGeneric.GridEX.SelectedItems.Count > 5 Then
					' Show progress so user wont think the application has locked
					oProgressBar = New frmProgressBar
					oProgressBar.Text = "Gallanex.UI.Impact.v4: Attaching"
					oProgressBar.Visible = True
					oProgressBar.ProgressBar1.Value = 0
					oProgressBar.ProgressBar1.Maximum = usrGridExGeneric.GridEX.SelectedItems.Count
					oProgressBar.Show()
					oProgressBar.Refresh()
				End If
				Cursor.Current = Cursors.WaitCursor
				Dim oRow As GridEXSelectedItem
				For Each oRow In usrGridExGeneric.GridEX.SelectedItems
					If oRow.RowType = RowType.Record Then
						' The Visible check also skips stepping when the field still holds a form
						' that an earlier run already closed.
						If Not oProgressBar Is Nothing Then
							If oProgressBar.Visible Then
								oProgressBar.ProgressBar1.PerformStep()
							End If
						End If
						If oRow.RowType = RowType.Record Then
							Dim entity As CustomSubEntityGallanex = GetSubEntityItem(oRow.GetRow)
							' Replace passes the whole list to SetCompanies in one call. Append
							' calls AddCompanyToEntity once per company, so 2 companies on 3 rows
							' make 6 calls, followed by 3 Update calls.
							If cmbAttachMode.SelectedIndex = 0 Then
								' Replace existing
								entity.SetCompanies(Selector.SelectedCompanies)
							Else
								' Append selection
								For Each oCompany As Company In Selector.SelectedCompanies
									Gallanex.Common.Classes.CustomSubEntity.AddCompanyToEntity(HostFramework, entity, oCompany)
								Next
							End If
							' Each row is saved as soon as it is processed. If an exception stops
							' the loop, the rows before it are already stored, which is why the
							' generic Catch reports a partial update and refreshes.
							entity.Update()
						End If
					End If
				Next

				If Not oProgressBar Is Nothing Then oProgressBar.Close()
				Cursor.Current = originalCursor

				' Reloads the grid so it shows the new company links.
				Me.RefreshList()
			Else
				'Cancel
			End If


		Catch ex As PermissionDeniedException
			' This Catch sits before the general Exception Catch because VB uses the first
			' matching Catch. A permission error shows its own message and does not refresh the
			' list.
			MessageBox.Show(ex.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
		Catch ex As Exception
			LogError.Write(ex, "AttachToCompanies")
			MessageBox.Show("Not all selected rows could be updated. " & ex.Message, "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Warning)
			Me.RefreshList()
		Finally
			If Not oProgressBar Is Nothing AndAlso oProgressBar.Visible Then oProgressBar.Close()
			Cursor.Current = originalCursor
			If Selector IsNot Nothing Then Selector.Dispose()
		End Try

	End Sub

	''' <summary>
	''' Works the same way as the company attach, using group lists with SetGroups for replace and
	''' AddGroupToEntity for append. A generic error is logged and the list is refreshed.
	''' </summary>
	Private Sub AttachToGroups()
		Dim Selector As frmSelectGroupCompany = Nothing
		Dim originalCursor As Cursor = Cursor.Current

		Try
			If usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then
				MessageBox.Show("Please select one or more rows from the list.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
				Return
			End If

			Dim Selected_Groups As GroupList = Nothing

			Selector = New frmSelectGroupCompany(HostFramework, Me.EntityName)
			Selector.SelectedGroups = Selected_Groups
			Selector.SelectedEntityType = frmSelectGroupCompany.EntityType.Groups
			Dim cmbAttachMode As New ComboBox
			cmbAttachMode.DropDownStyle = ComboBoxStyle.DropDownList
			cmbAttachMode.Items.Add(String.Concat("Replace ", Preferences.GetValue("ACT.Entity.Group.Text"), " in selected rows"))
			cmbAttachMode.Items.Add(String.Concat("Append ", Preferences.GetValue("ACT.Entity.Group.Text"), " to selected rows"))
			Selector.Controls.Add(cmbAttachMode)
			cmbAttachMode.Location = New Point(95, 2)
			cmbAttachMode.Size = New Size(271, 21)
			cmbAttachMode.SelectedIndex = 0
			If Selector.ShowDialog() = Windows.Forms.DialogResult.OK Then
				If Selector.SelectedGroups.Count = 0 Then
					MessageBox.Show(String.Concat("You must select at least one ", Preferences.GetValue("ACT.Entity.Group.Text"), "."), "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
					Return
				End If
				' Uses the same progress threshold as the company attach: more than five selected
				' items.
				If usrGridExGeneric.GridEX.SelectedItems.Count > 5 Then
					' Show progress so user wont think the application has locked
					oProgressBar = New frmProgressBar
					oProgressBar.Text = "Gallanex.UI.Impact.v4: Attaching"
					oProgressBar.Visible = True
					oProgressBar.ProgressBar1.Value = 0
					oProgressBar.ProgressBar1.Maximum = usrGridExGeneric.GridEX.SelectedItems.Count
					oProgressBar.Show()
					oProgressBar.Refresh()
				End If
				Cursor.Current = Cursors.WaitCursor
				Dim oRow As GridEXSelectedItem
				For Each oRow In usrGridExGeneric.GridEX.SelectedItems
					If oRow.RowType = RowType.Record Then
						If Not oProgressBar Is Nothing Then
							If oProgressBar.Visible Then
								oProgressBar.ProgressBar1.PerformStep()
							End If
						End If
						If oRow.RowType = RowType.Record Then
							Dim entity As CustomSubEntityGallanex = GetSubEntityItem(oRow.GetRow)
							' Index 0 replaces all groups in one SetGroups call. Any other index
							' adds each selected group in turn.
							If cmbAttachMode.SelectedIndex = 0 Then
								' Replace existing
								entity.SetGroups(Selector.SelectedGroups)
							Else
								' Append selection
								For Each oGroup As Group In Selector.SelectedGroups
									Gallanex.Common.Classes.CustomSubEntity.AddGroupToEntity(HostFramework, entity, oGroup)
								Next
							End If
							' The update is stored per row, so an exception leaves the earlier
							' rows already attached.
							entity.Update()
						End If
					End If
				Next

				If Not oProgressBar Is Nothing Then oProgressBar.Close()
				Cursor.Current = originalCursor

				Me.RefreshList()
			Else
				'Cancel
			End If


		Catch ex As PermissionDeniedException
			MessageBox.Show(ex.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
		Catch ex As Exception
			LogError.Write(ex, "AttachToGroups")
			Me.RefreshList()
		Finally
			If Not oProgressBar Is Nothing AndAlso oProgressBar.Visible Then oProgressBar.Close()
			Cursor.Current = originalCursor
			If Selector IsNot Nothing Then Selector.Dispose()
		End Try

	End Sub

	''' <summary>
	''' Writes the chosen parent's ID and name into two fields, found by alias, on each selected
	''' record row.
	''' </summary>
	Private Sub AttachToParent()
		Dim Selector As frmSelectEntityAndSubItem = Nothing
		Dim originalCursor As Cursor = Cursor.Current

		Try
			If usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then
				MessageBox.Show("Please select one or more rows from the list.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
				Return
			End If

			' Passes the parent entity name saved by the previous successful run to the selector.
			Selector = New frmSelectEntityAndSubItem(HostApplication, HostFramework, Preferences, Preferences.GetValue("AttachToParent.Entityname"))
			If Selector.ShowDialog() = Windows.Forms.DialogResult.OK Then
				' An empty parent name counts as no choice, and no rows are changed.
				If Selector.GetSelectedParentEntityName = String.Empty Then
					MessageBox.Show("You must select at least one.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
					Return
				End If

				' The name is saved only after a non-empty choice, so cancelling or choosing
				' nothing keeps the earlier value.
				Call Preferences.SetValue("AttachToParent.Entityname", Selector.GetSelectedParentEntityName.ToString)

				If usrGridExGeneric.GridEX.SelectedItems.Count > 5 Then
					' Show progress so user knows the application hasnt locked
					oProgressBar = New frmProgressBar
					oProgressBar.Text = "Gallanex.UI.Impact.v4: Attaching"
					oProgressBar.Visible = True
					oProgressBar.ProgressBar1.Value = 0
					oProgressBar.ProgressBar1.Maximum = usrGridExGeneric.GridEX.SelectedItems.Count
					oProgressBar.Show()
					oProgressBar.Refresh()
				End If
				Cursor.Current = Cursors.WaitCursor
				Dim oRow As GridEXSelectedItem
				For Each oRow In usrGridExGeneric.GridEX.SelectedItems
					If oRow.RowType = RowType.Record Then
						If Not oProgressBar Is Nothing Then
							If oProgressBar.Visible Then
								oProgressBar.ProgressBar1.PerformStep()
							End If
						End If
						If oRow.RowType = RowType.Record Then
							Dim entity As CustomSubEntityGallanex = GetSubEntityItem(oRow.GetRow)
							' The descriptors are looked up by alias on every row. If an alias
							' cannot be resolved, that field is left unchanged, but Update still
							' runs for the row.
							Dim FieldDescriptor_ParentEntityID As CustomEntityFieldDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager)
							If Not FieldDescriptor_ParentEntityID Is Nothing Then
								FieldDescriptor_ParentEntityID.SetValue(entity, Selector.GetSelectedParentEntityID.ToString)
							End If
							Dim FieldDescriptor_ParentEntityName As CustomEntityFieldDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager)
							If Not FieldDescriptor_ParentEntityName Is Nothing Then
								FieldDescriptor_ParentEntityName.SetValue(entity, Selector.GetSelectedParentEntityName.ToString)
							End If
							entity.Update()
						End If
					End If
				Next

				If Not oProgressBar Is Nothing Then oProgressBar.Close()
				Cursor.Current = originalCursor

				' Reloads the grid so it shows the new parent values.
				Me.RefreshList()
			Else
				'Didnt click ok, i.e. clicked cancel
			End If

		Catch ex As PermissionDeniedException
			MessageBox.Show(ex.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
		Catch ex As Exception
			LogError.Write(ex, "AttachToParent")
			Me.RefreshList()
		Finally
			If Not oProgressBar Is Nothing AndAlso oProgressBar.Visible Then oProgressBar.Close()
			Cursor.Current = originalCursor
			If Selector IsNot Nothing Then Selector.Dispose()
		End Try

	End Sub

#End Region

#Region "   Replace "

	''' <summary>
	''' Lets the user pick a field and a value in frmReplace. The value is then written to the
	''' selected rows only, or, after a confirmation, to every row in the grid.
	''' </summary>
	Private Sub FieldReplace()
		Dim frmReplace As frmReplace = Nothing
		' Stays Nothing until a field is chosen, so Finally changes the cursor back only if this
		' method changed it.
		Dim originalCursor As Cursor = Nothing
		Try
			frmReplace = New frmReplace(HostFramework, EntityManager)
			If frmReplace.ShowDialog = Windows.Forms.DialogResult.OK Then
				' Pressing OK without choosing a field does nothing and skips the refresh.
				If Not frmReplace.FieldDescriptor Is Nothing Then
					originalCursor = Cursor.Current
					Cursor.Current = Cursors.WaitCursor
					If frmReplace.chkReplaceSelectedRowsOnly.Checked = True Then
						' In selected-rows mode, the threshold counts selected items, just as the
						' attach actions do.
						If Me.usrGridExGeneric.GridEX.SelectedItems.Count > 5 Then
							' Show progress so user wont think the application has locked
							oProgressBar = New frmProgressBar
							oProgressBar.Text = "Gallanex.UI.Impact.v4: Replacing"
							oProgressBar.Visible = True
							oProgressBar.ProgressBar1.Value = 0
							oProgressBar.ProgressBar1.Maximum = Me.usrGridExGeneric.GridEX.SelectedItems.Count
							oProgressBar.Show()
							oProgressBar.Refresh()
						End If
						Dim oRow As GridEXSelectedItem
						For Each oRow In Me.usrGridExGeneric.GridEX.SelectedItems
							If oRow.RowType = RowType.Record Then
								If Not oProgressBar Is Nothing Then
									If oProgressBar.Visible Then
										oProgressBar.ProgressBar1.PerformStep()
									End If
								End If
								If oRow.RowType = RowType.Record Then
									Dim oSub As CustomSubEntityGallanex = GetSubEntityItem(oRow.GetRow)
									' Every row gets the same value. The descriptor and the value
									' both come from the closed frmReplace dialog, which is
									' disposed only in Finally.
									frmReplace.FieldDescriptor.SetValue(oSub, frmReplace.FieldReplaceValue)
									oSub.Update()
								End If
							End If
						Next
					Else
						' Answering No skips the loop, but the code still falls through to close
						' the progress form and refresh the list.
						If MessageBox.Show("Replace all rows in the current list with the new value?", "Gallanex.UI.Impact.v4", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.Yes Then
							' In all-rows mode, the threshold and Maximum use RowCount, so 8 rows
							' show a bar with Maximum 8.
							If Me.usrGridExGeneric.GridEX.RowCount > 5 Then
								' Show progress so user wont think the application has locked
								oProgressBar = New frmProgressBar
								oProgressBar.Text = "Gallanex.UI.Impact.v4: Replacing"
								oProgressBar.Visible = True
								oProgressBar.ProgressBar1.Value = 0
								oProgressBar.ProgressBar1.Maximum = Me.usrGridExGeneric.GridEX.RowCount
								oProgressBar.Show()
								oProgressBar.Refresh()
							End If
							' Rows are addressed by index from 0 to RowCount - 1, so RowCount 8
							' visits indexes 0 to 7. Non-record rows are skipped.
							For i As Integer = 0 To Me.usrGridExGeneric.GridEX.RowCount - 1
								Dim oRow As GridEXRow = Me.usrGridExGeneric.GridEX.GetRow(i)
								If oRow.RowType = RowType.Record Then
									If Not oProgressBar Is Nothing Then
										If oProgressBar.Visible Then
											oProgressBar.ProgressBar1.PerformStep()
										End If
									End If
									If oRow.RowType = RowType.Record Then
										Dim oSub As CustomSubEntityGallanex = GetSubEntityItem(Me.usrGridExGeneric.GridEX.GetRow(i))
										frmReplace.FieldDescriptor.SetValue(oSub, frmReplace.FieldReplaceValue)
										oSub.Update()
									End If
								End If
							Next
						Else
							'Cancel
						End If
					End If

					' Closed here on the normal path. Finally closes the form again only if it is
					' still visible.
					If Not oProgressBar Is Nothing Then oProgressBar.Close()
					Cursor.Current = originalCursor

					Me.RefreshList()
				End If
			Else
				'Cancel
			End If

		Catch ex As PermissionDeniedException
			MessageBox.Show(ex.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
		Catch ex As Exception
			LogError.Write(ex, "MarkSelectedOther")
		Finally
			If Not oProgressBar Is Nothing AndAlso oProgressBar.Visible Then oProgressBar.Close()
			' Restores the cursor only when it was saved, meaning a field was chosen.
			If originalCursor IsNot Nothing Then Cursor.Current = originalCursor
			If frmReplace IsNot Nothing Then frmReplace.Dispose()
		End Try
	End Sub


#End Region

End Class
